// Stand-in for the CAD host's run-time layer (namespace Teigha.Runtime): commands, extension applications,
// the host's exception, run-time classes and overrules.
using System;
using System.Collections.Generic;

namespace Teigha.Runtime
{
    /// <summary>Marks a method as a command; the host runs it when its name is typed.</summary>
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public sealed class CommandMethodAttribute : Attribute
    {
        public string GlobalName { get; }
        public CommandMethodAttribute(string globalName) { GlobalName = globalName; }
    }

    /// <summary>The start class of a plug-in: the host calls Initialize on load and Terminate on unload.</summary>
    public interface IExtensionApplication
    {
        void Initialize();
        void Terminate();
    }

    public enum ErrorStatus
    {
        OK = 0, NotImplementedYet = 3, InvalidInput = 5, KeyNotFound = 43, DuplicateKey = 44, InvalidIndex = 45,
        WasErased = 84, NotOpenForWrite = 82, NotInDatabase = 86, NullObjectId = 91, AlreadyInDb = 102,
        DuplicateRecordName = 146, UserBreak = 172, FileNotFound = 233, NotApplicable = 62,
        BadDxfSequence = 36, InvalidDxfCode = 35, NoActiveTransactions = 345, LockViolation = 382, RegappIdNotFound = 138, InvalidExtents = 75
    }

    /// <summary>The exception the host throws for its error statuses.</summary>
    public class Exception : System.Exception
    {
        public ErrorStatus ErrorStatus { get; }
        public Exception() : base("eNotApplicable") { ErrorStatus = ErrorStatus.NotApplicable; }
        public Exception(ErrorStatus status) : base("e" + status) { ErrorStatus = status; }
        public Exception(ErrorStatus status, string message) : base("e" + status + ": " + message) { ErrorStatus = status; }
    }

    public class DisposableWrapper : IDisposable
    {
        public bool IsDisposed { get; private set; }
        public void Dispose() { Dispose(true); }
        protected virtual void Dispose(bool disposing) { IsDisposed = true; }
    }

    public class RXObject : DisposableWrapper
    {
        /// <summary>The run-time class of a managed wrapper type.</summary>
        public static RXClass GetClass(Type type) => RXClass.Of(type);
    }

    /// <summary>Run-time class information: the managed type and its drawing-file (DXF) name.</summary>
    public class RXClass : RXObject
    {
        static readonly Dictionary<Type, RXClass> classes = new Dictionary<Type, RXClass>();
        public Type ManagedType { get; }
        public string Name { get; }
        public string DxfName { get; }
        RXClass(Type t, string dxfName) { ManagedType = t; Name = "AcDb" + t.Name; DxfName = dxfName; }
        internal static RXClass Of(Type t)
        {
            lock (classes)
            {
                if (!classes.TryGetValue(t, out var c))
                {
                    string dxf = "";
                    var f = t.GetField("DxfTypeName", System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public);
                    if (f != null) dxf = (string)f.GetValue(null);
                    classes[t] = c = new RXClass(t, dxf);
                }
                return c;
            }
        }
    }

    /// <summary>Base of the overrules: registered per run-time class, consulted while Overruling is on.</summary>
    public abstract class Overrule : RXObject
    {
        static readonly List<KeyValuePair<RXClass, Overrule>> registered = new List<KeyValuePair<RXClass, Overrule>>();
        public static bool Overruling { get; set; }
        string xdataFilter;
        /// <summary>The overrule applies only to objects carrying extended data of this application.</summary>
        public void SetXDataFilter(string appName) { xdataFilter = appName; }
        public static void AddOverrule(RXClass targetClass, Overrule overrule, bool addAtLast)
        {
            var e = new KeyValuePair<RXClass, Overrule>(targetClass, overrule);
            if (addAtLast) registered.Add(e); else registered.Insert(0, e);
        }
        public static void RemoveOverrule(RXClass targetClass, Overrule overrule)
        {
            registered.RemoveAll(e => e.Key == targetClass && e.Value == overrule);
        }
        /// <summary>The registered overrules of type T that apply to the object (its class and the overrule's filter).</summary>
        public static IEnumerable<T> For<T>(object subject) where T : Overrule
        {
            if (!Overruling) yield break;
            foreach (var e in registered.ToArray())
                if (e.Value is T o && e.Key.ManagedType.IsInstanceOfType(subject)
                    && (o.xdataFilter == null || (subject is Teigha.DatabaseServices.DBObject d && d.GetXDataForApplication(o.xdataFilter) != null)))
                    yield return o;
        }
    }

    /// <summary>A progress bar on the host's status line; here it reports to the console.</summary>
    public class ProgressMeter : DisposableWrapper
    {
        int limit, pos;
        public void Start(string message) { pos = 0; Console.WriteLine(message); }
        public void SetLimit(int max) { limit = max; }
        public void MeterProgress() { pos++; }
        public void Stop() { }
    }
}
