// Stand-in for the CAD host's drawing files (Database.SaveAs / ReadDwgFile): the stand-in keeps a drawing in a
// file of its own (the whole object graph, written with the binary formatter), not in the host's format.
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;

namespace Teigha.DatabaseServices
{
    internal static class DrawingFile
    {
        const BindingFlags All = BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.DeclaredOnly;

        /// <summary>Writes and reads every field of the stand-in's own types, leaving out events and open transactions.</summary>
        sealed class FieldSurrogate : ISerializationSurrogate, ISurrogateSelector
        {
            ISurrogateSelector next;
            static IEnumerable<FieldInfo> Fields(Type t)
            {
                for (; t != null && t != typeof(object) && t != typeof(ValueType); t = t.BaseType)
                    foreach (var f in t.GetFields(All))
                        if (!typeof(Delegate).IsAssignableFrom(f.FieldType) && f.FieldType != typeof(TransactionManager) && f.FieldType != typeof(Transaction))
                            yield return f;
            }
            static string Key(FieldInfo f) => f.DeclaringType.FullName + "." + f.Name;
            public void GetObjectData(object obj, SerializationInfo info, StreamingContext context)
            {
                foreach (var f in Fields(obj.GetType())) info.AddValue(Key(f), f.GetValue(obj), f.FieldType);
            }
            public object SetObjectData(object obj, SerializationInfo info, StreamingContext context, ISurrogateSelector selector)
            {
                foreach (var f in Fields(obj.GetType())) f.SetValue(obj, info.GetValue(Key(f), f.FieldType));
                return obj;
            }
            public void ChainSelector(ISurrogateSelector selector) { next = selector; }
            public ISurrogateSelector GetNextSelector() => next;
            public ISerializationSurrogate GetSurrogate(Type type, StreamingContext context, out ISurrogateSelector selector)
            {
                selector = this;
                if (type.Assembly == typeof(DrawingFile).Assembly && !type.IsEnum && !type.IsSerializable) return this;
                selector = null; return null;
            }
        }

        static BinaryFormatter Formatter() => new BinaryFormatter { SurrogateSelector = new FieldSurrogate() };

        internal static void Save(Database db, string fileName)
        {
            using (var s = File.Create(fileName)) Formatter().Serialize(s, db);
        }

        /// <summary>Reads a saved drawing into db (replacing what it held).</summary>
        internal static void Load(Database db, string fileName)
        {
            Database read;
            using (var s = File.OpenRead(fileName))
            {
                try { read = (Database)Formatter().Deserialize(s); }
                catch (SerializationException) { throw new Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotApplicable, fileName + " is not a drawing saved by the stand-in"); }
            }
            for (var t = typeof(Database); t != typeof(object); t = t.BaseType)
                foreach (var f in t.GetFields(All))
                    if (!typeof(Delegate).IsAssignableFrom(f.FieldType) && f.FieldType != typeof(TransactionManager)) f.SetValue(db, f.GetValue(read));
            foreach (var o in db.byHandle.Values) o.Adopt(db);
        }
    }
}
