// Stand-in for the CAD host's drawing files (Database.SaveAs / ReadDwgFile): the stand-in keeps a drawing in a
// file of its own (the object graph of the drawing, field by field), not in the host's format.
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization;

namespace Teigha.DatabaseServices
{
    internal static class DrawingFile
    {
        const string Magic = "CadHost drawing 1";
        const BindingFlags All = BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.DeclaredOnly;

        /// <summary>The fields kept: all but events and the transaction machinery (rebuilt on reading).</summary>
        static List<FieldInfo> Fields(Type t)
        {
            var r = new List<FieldInfo>();
            for (; t != null && t != typeof(object) && t != typeof(ValueType); t = t.BaseType)
                foreach (var f in t.GetFields(All))
                    if (!typeof(Delegate).IsAssignableFrom(f.FieldType) && f.FieldType != typeof(TransactionManager) && f.FieldType != typeof(Transaction))
                        r.Add(f);
            return r;
        }
        static bool Simple(Type t) => t.IsPrimitive || t.IsEnum || t == typeof(string) || t == typeof(decimal) || t == typeof(DateTime);

        sealed class Ref : IEqualityComparer<object>
        {
            public new bool Equals(object a, object b) => ReferenceEquals(a, b);
            public int GetHashCode(object o) => RuntimeHelpers.GetHashCode(o);
        }

        internal static void Save(Database db, string fileName)
        {
            var ids = new Dictionary<object, int>(new Ref());
            // Unlike Database.SaveAs, which writes DWG that the host and other CAD programs can
            // open, the file written here can be read back only by Load in this stub.
            using (var w = new BinaryWriter(File.Create(fileName)))
            {
                w.Write(Magic);
                void Write(object o)
                {
                    if (o == null || o is Delegate) { w.Write((byte)0); return; }
                    var t = o.GetType();
                    if (Simple(t)) { w.Write((byte)1); w.Write(t.AssemblyQualifiedName); w.Write(Convert.ToString(t.IsEnum ? Convert.ChangeType(o, Enum.GetUnderlyingType(t)) : o, System.Globalization.CultureInfo.InvariantCulture)); return; }
                    if (!t.IsValueType && ids.TryGetValue(o, out int id)) { w.Write((byte)3); w.Write(id); return; }
                    if (!t.IsValueType) ids[o] = ids.Count;
                    w.Write((byte)(t.IsValueType ? 2 : 4)); w.Write(t.AssemblyQualifiedName);
                    if (o is Array a)
                    {
                        w.Write(a.Rank); for (int d = 0; d < a.Rank; d++) w.Write(a.GetLength(d));
                        foreach (var x in a) Write(x);
                    }
                    else foreach (var f in Fields(t)) Write(f.GetValue(o));
                }
                Write(db);
            }
        }

        /// <summary>Reads a saved drawing into db (replacing what it held).</summary>
        internal static void Load(Database db, string fileName)
        {
            var objs = new List<object>();
            using (var r = new BinaryReader(File.OpenRead(fileName)))
            {
                try { if (r.ReadString() != Magic) throw new InvalidDataException(); }
                catch (System.Exception) { throw new Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotApplicable, fileName + " is not a drawing saved by the stand-in"); }
                object Read()
                {
                    byte tag = r.ReadByte();
                    if (tag == 0) return null;
                    if (tag == 3) return objs[r.ReadInt32()];
                    var t = Type.GetType(r.ReadString(), true);
                    if (tag == 1)
                    {
                        var s = r.ReadString();
                        if (t.IsEnum) return Enum.ToObject(t, Convert.ChangeType(s, Enum.GetUnderlyingType(t), System.Globalization.CultureInfo.InvariantCulture));
                        return Convert.ChangeType(s, t, System.Globalization.CultureInfo.InvariantCulture);
                    }
                    if (t.IsArray)
                    {
                        var lengths = new int[r.ReadInt32()]; for (int d = 0; d < lengths.Length; d++) lengths[d] = r.ReadInt32();
                        var a = Array.CreateInstance(t.GetElementType(), lengths); objs.Add(a);
                        var idx = new int[lengths.Length];
                        for (int n = 0; n < a.Length; n++)
                        {
                            for (int d = lengths.Length - 1, k = n; d >= 0; d--) { idx[d] = k % lengths[d]; k /= lengths[d]; }
                            a.SetValue(Read(), idx);
                        }
                        return a;
                    }
                    var o = FormatterServices.GetUninitializedObject(t);
                    if (tag == 4) objs.Add(o);
                    foreach (var f in Fields(t)) f.SetValue(o, Read());
                    return o;
                }
                var read = (Database)Read();
                foreach (var f in Fields(typeof(Database))) f.SetValue(db, f.GetValue(read));
            }
            foreach (var o in db.byHandle.Values) o.Adopt(db);
        }
    }
}
