// Stand-in for the CAD host's .NET API: lets the COM-style stand-in (CadHostCom) and the host runner use this assembly's internals.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CadHostCom")]
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("HostRunner")]
