// Part of the stand-in for the CAD host's COM-style API: what the COM objects share. They are views over the
// drawings of the .NET stand-in (CadHost): each COM object holds the drawing object it shows, so what is made or
// changed through one API is seen through the other. Points travel as arrays of doubles, as COM variants do, and
// failures are COM errors.
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Bricscad.ApplicationServices;
using BricscadDb;
using Teigha.DatabaseServices;
using Teigha.Geometry;

namespace CadHostCom
{
    internal static class Com
    {
        static readonly ConditionalWeakTable<DBObject, AcadObject> wrappers = new ConditionalWeakTable<DBObject, AcadObject>();

        // The COM object over a drawing object: one per object, of the class its type calls for.
        public static AcadObject Wrap(DBObject o)
        {
            if (o == null) return null;
            return wrappers.GetValue(o, Make);
        }

        static AcadObject Make(DBObject o)
        {
            switch (o)
            {
                case Polyline _: return new AcadLWPolyline(o);
                case Polyline2d _: return new AcadPolyline(o);
                case Polyline3d _: return new Acad3DPolyline(o);
                case Line _: return new AcadLine(o);
                case Arc _: return new AcadArc(o);
                case Circle _: return new AcadCircle(o);
                case Ellipse _: return new AcadEllipse(o);
                case Table _: return new AcadTable(o);
                case BlockReference _: return new AcadBlockReference(o);
                case AttributeDefinition _: return new AcadAttribute(o);
                case AttributeReference _: return new AcadAttributeReference(o);
                case DBText _: return new AcadText(o);
                case MText _: return new AcadMText(o);
                case DBPoint _: return new AcadPoint(o);
                case Face _: return new Acad3DFace(o);
                case Solid _: return new AcadSolid(o);
                case Hatch _: return new AcadHatch(o);
                case Viewport _: return new AcadPViewport(o);
                case Leader _: return new AcadLeader(o);
                case Entity _: return new AcadEntity(o);
                case BlockTableRecord b:
                    if (b.Name.Equals(BlockTableRecord.ModelSpace, StringComparison.OrdinalIgnoreCase)) return new AcadModelSpace(o);
                    if (b.Name.StartsWith(BlockTableRecord.PaperSpace, StringComparison.OrdinalIgnoreCase)) return new AcadPaperSpace(o);
                    return new AcadBlock(o);
                case LayerTableRecord _: return new AcadLayer(o);
                case TextStyleTableRecord _: return new AcadTextStyle(o);
                case LinetypeTableRecord _: return new AcadLineType(o);
                case DBDictionary _: return new AcadDictionary(o);
                case Group _: return new AcadGroup(o);
                case Layout _: return new AcadLayout(o);
                case TableStyle _: return new AcadTableStyle(o);
                default: return new AcadObject(o);
            }
        }

        // The COM error the host raises (the code catches it as any exception).
        public static COMException Error(string message) => new COMException(message, unchecked((int)0x80004005));

        // A point given as a COM variant: an array of two or three numbers.
        public static Point3d Pt(object v)
        {
            if (v is Point3d p) return p;
            if (v is Array a && a.Length >= 2)
            {
                int lo = a.GetLowerBound(0);
                double z = a.Length >= 3 ? Convert.ToDouble(a.GetValue(lo + 2)) : 0;
                return new Point3d(Convert.ToDouble(a.GetValue(lo)), Convert.ToDouble(a.GetValue(lo + 1)), z);
            }
            throw Error("Invalid argument: a point is an array of 2 or 3 numbers");
        }

        public static double[] Arr(Point3d p) => new[] { p.X, p.Y, p.Z };

        // A flat array of numbers (coordinates, or any variant array of numbers).
        public static double[] Doubles(object v)
        {
            if (!(v is Array a)) throw Error("Invalid argument: an array of numbers was expected");
            var r = new double[a.Length]; int i = 0;
            foreach (var x in a) r[i++] = Convert.ToDouble(x);
            return r;
        }

        // Points from a flat list of coordinates, dim numbers (2 or 3) to a point.
        public static List<Point3d> Points(object v, int dim)
        {
            var d = Doubles(v);
            if (d.Length % dim != 0 || d.Length < dim) throw Error("Invalid argument: coordinates come in groups of " + dim);
            var r = new List<Point3d>();
            for (int i = 0; i < d.Length; i += dim) r.Add(new Point3d(d[i], d[i + 1], dim == 3 ? d[i + 2] : 0));
            return r;
        }

        // The objects an array variant holds (COM objects or their .NET objects).
        public static IEnumerable<DBObject> Objects(object v)
        {
            if (v is AcadObject one) { yield return one.obj; yield break; }
            if (!(v is Array a)) throw Error("Invalid argument: an array of objects was expected");
            foreach (var x in a)
            {
                if (x is AcadObject c) yield return c.obj;
                else if (x is DBObject d) yield return d;
                else if (x != null) throw Error("Invalid argument: not a drawing object");
            }
        }

        // The document a drawing belongs to (the active one when it isn't open as a document).
        public static Document DocOf(Database db)
        {
            var dm = Application.DocumentManager;
            return (db == null ? null : dm.GetDocument(db)) ?? dm.MdiActiveDocument;
        }

        // Tells the drawing that a COM call changed the object, as the host does (at once, or when the transaction
        // that has it open ends).
        public static void Changed(DBObject o)
        {
            if (o.Database == null) return;
            var tr = o.Database.TransactionManager.TopTransaction;
            if (tr != null) tr.NoteWritten(o); else o.Database.RaiseModified(o);
        }

        public static string Hex(Handle h) => h.ToString();
    }
}
