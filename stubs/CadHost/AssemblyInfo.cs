// Stand-in for the CAD host's .NET API: lets the COM-style stand-in (CadHostCom) use this assembly's internals.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CadHostCom")]
