// Stand-in for the CAD host's COM-style API (namespace BricscadDb): the drawing objects and entities. Each is a view
// over an object of the .NET stand-in's drawing; points are arrays of doubles, angles radians.
using System;
using System.Collections.Generic;
using System.Linq;
using CadHostCom;
using Teigha.DatabaseServices;
using Teigha.Geometry;

namespace BricscadDb
{
    /// <summary>Any object of a drawing.</summary>
    public class AcadObject
    {
        internal readonly DBObject obj;
        internal AcadObject(DBObject o) { obj = o; }

        public string Handle => Com.Hex(obj.Handle);
        public long ObjectID => obj.ObjectId.OldId;
        public object Application => BricscadApp.AcadApplication.Instance;

        public string ObjectName
        {
            get
            {
                switch (obj)
                {
                    case Polyline2d _: return "AcDb2dPolyline";
                    case Polyline3d _: return "AcDb3dPolyline";
                    case AttributeDefinition _: return "AcDbAttributeDefinition";
                    case AttributeReference _: return "AcDbAttribute";
                    case DBText _: return "AcDbText";
                    case DBPoint _: return "AcDbPoint";
                    case BlockTableRecord _: return "AcDbBlockTableRecord";
                    case LayerTableRecord _: return "AcDbLayerTableRecord";
                    case TextStyleTableRecord _: return "AcDbTextStyleTableRecord";
                    case LinetypeTableRecord _: return "AcDbLinetypeTableRecord";
                    default: return "AcDb" + obj.GetType().Name;
                }
            }
        }

        /// <summary>Erases the object (a layer or block that is in use can't be erased).</summary>
        public void Delete()
        {
            if (obj is LayerTableRecord l && (l.Name == "0" || InUse(e => e.Layer.Equals(l.Name, StringComparison.OrdinalIgnoreCase))))
                throw Com.Error("Object is referenced: layer " + l.Name);
            if (obj is BlockTableRecord b && InUse(e => e is BlockReference r && r.BlockTableRecord == b.ObjectId))
                throw Com.Error("Object is referenced: block " + b.Name);
            obj.Erase();
        }

        bool InUse(Func<Entity, bool> uses)
        {
            foreach (var o in obj.Database.AllObjects) if (o is Entity e && !e.IsErased && uses(e)) return true;
            return false;
        }

        /// <summary>Sets the extended data of the application named by the first (1001) item.</summary>
        public void SetXData(object XDataType, object XDataValue)
        {
            var types = Com.Doubles(XDataType);
            var values = (Array)XDataValue;
            if (types.Length != values.Length) throw Com.Error("Invalid argument: type and value arrays differ in length");
            var items = new List<TypedValue>();
            int lo = values.GetLowerBound(0);
            for (int i = 0; i < types.Length; i++)
            {
                int code = (int)types[i];
                object v = values.GetValue(lo + i);
                if (code >= 1010 && code <= 1013) v = Com.Pt(v);
                else if (code == 1040 || code == 1041 || code == 1042) v = Convert.ToDouble(v);
                else if (code == 1070) v = Convert.ToInt16(v);
                else if (code == 1071) v = Convert.ToInt32(v);
                else if (code == 1000 || code == 1001 || code == 1003 || code == 1005) v = Convert.ToString(v);
                items.Add(new TypedValue(code, v));
            }
            // the host registers an application it hasn't seen
            if (items.Count > 0 && obj.Database != null && obj.Database.RegAppTableId.GetObject(OpenMode.ForRead) is RegAppTable rat)
                foreach (var tv in items)
                    if (tv.TypeCode == 1001 && !rat.Has((string)tv.Value)) rat.Add(new RegAppTableRecord { Name = (string)tv.Value });
            obj.XData = new ResultBuffer(items.ToArray());
            Com.Changed(obj);
        }

        /// <summary>The extended data of one application (all with ""): codes and values, or Nothing for both when there is none.</summary>
        public void GetXData(string AppName, out object XDataType, out object XDataValue)
        {
            var rb = string.IsNullOrEmpty(AppName) ? obj.XData : obj.GetXDataForApplication(AppName);
            XDataType = null; XDataValue = null;
            if (rb == null) return;
            var a = rb.AsArray();
            var t = new short[a.Length]; var v = new object[a.Length];
            for (int i = 0; i < a.Length; i++) { t[i] = a[i].TypeCode; v[i] = a[i].Value is Point3d p ? Com.Arr(p) : a[i].Value; }
            XDataType = t; XDataValue = v;
        }

        // ---- properties several kinds of object have; an object without one fails as the host's late binding does ----

        public virtual string Name
        {
            get
            {
                switch (obj)
                {
                    case SymbolTableRecord r: return r.Name;
                    case BlockReference b: return b.Name;
                    case Group g: return g.Name;
                    case Layout l: return l.LayoutName;
                    case TableStyle t: return t.Name;
                    default: return obj.OwnerId.GetObject(OpenMode.ForRead) is DBDictionary d ? d.NameAt(obj.ObjectId) : throw NoSuch("Name");
                }
            }
            set
            {
                switch (obj)
                {
                    case SymbolTableRecord r: r.Name = value; break;
                    case BlockReference b: b.BlockTableRecord = ((BlockTable)b.Database.BlockTableId.GetObject(OpenMode.ForRead))[value]; break;
                    default: throw NoSuch("Name");
                }
                Com.Changed(obj);
            }
        }

        public string Layer
        {
            get => AsEntity("Layer").Layer;
            set { var e = AsEntity("Layer"); try { e.Layer = value; } catch (System.Exception ex) { throw Com.Error(ex.Message); } Com.Changed(e); }
        }

        /// <summary>Vertices as one flat array: x,y pairs for a light-weight polyline, x,y,z triples for others.</summary>
        public object Coordinates
        {
            get
            {
                switch (obj)
                {
                    case Polyline p:
                        var r = new double[p.NumberOfVertices * 2];
                        for (int i = 0; i < p.NumberOfVertices; i++) { var q = p.GetPoint2dAt(i); r[2 * i] = q.X; r[2 * i + 1] = q.Y; }
                        return r;
                    case VertexPolyline vp:
                        return vp.Cast<ObjectId>().SelectMany(id => Com.Arr(VertexPos(id.GetObject(OpenMode.ForRead), vp))).ToArray();
                    case DBPoint pt: return Com.Arr(pt.Position);
                    default: throw NoSuch("Coordinates");
                }
            }
            set
            {
                switch (obj)
                {
                    case Polyline p:
                        var pts = Com.Points(value, 2);
                        var bulges = Enumerable.Range(0, p.NumberOfVertices).Select(p.GetBulgeAt).ToList();
                        p.Reset(false, 0);
                        for (int i = 0; i < pts.Count; i++) p.AddVertexAt(i, new Point2d(pts[i].X, pts[i].Y), i < bulges.Count ? bulges[i] : 0, 0, 0);
                        break;
                    case Polyline3d p3:
                        var old = p3.Cast<ObjectId>().ToList();
                        var np = Com.Points(value, 3);
                        for (int i = 0; i < Math.Min(old.Count, np.Count); i++) ((PolylineVertex3d)old[i].GetObject(OpenMode.ForWrite)).Position = np[i];
                        for (int i = np.Count; i < old.Count; i++) old[i].GetObject(OpenMode.ForWrite).Erase();
                        for (int i = old.Count; i < np.Count; i++) p3.AppendVertex(new PolylineVertex3d(np[i]));
                        break;
                    case DBPoint pt: pt.Position = Com.Pt(value); break;
                    default: throw NoSuch("Coordinates");
                }
                Com.Changed(obj);
            }
        }

        static Point3d VertexPos(DBObject v, VertexPolyline owner) =>
            v is Vertex2d v2 ? new Point3d(v2.Position.X, v2.Position.Y, ((Polyline2d)owner).Elevation) : ((PolylineVertex3d)v).Position;

        public bool Closed
        {
            get => obj is Curve c ? c.Closed : throw NoSuch("Closed");
            set { if (obj is Curve c) c.Closed = value; else throw NoSuch("Closed"); Com.Changed(obj); }
        }

        /// <summary>The attribute references of a block reference (the constant ones left out).</summary>
        public object GetAttributes()
        {
            var b = obj as BlockReference ?? throw NoSuch("GetAttributes");
            return b.AttributeCollection.Cast<ObjectId>().Select(id => (AttributeReference)id.GetObject(OpenMode.ForRead))
                    .Where(a => !a.IsConstant).Select(a => (object)Com.Wrap(a)).ToArray();
        }

        public object InsertionPoint
        {
            get
            {
                switch (obj)
                {
                    case DBText t: return Com.Arr(t.Position);
                    case BlockReference b: return Com.Arr(b.Position);
                    case MText m: return Com.Arr(m.Location);
                    default: throw NoSuch("InsertionPoint");
                }
            }
            set
            {
                var p = Com.Pt(value);
                switch (obj)
                {
                    case DBText t: if (t.IsDefaultAlignment) t.Position = p; else t.AlignmentPoint += p - t.Position; break;
                    case BlockReference b:
                        var d = p - b.Position; b.Position = p;
                        foreach (ObjectId id in b.AttributeCollection) ((Entity)id.GetObject(OpenMode.ForWrite)).TransformBy(Matrix3d.Displacement(d));
                        break;
                    case MText m: m.Location = p; break;
                    default: throw NoSuch("InsertionPoint");
                }
                Com.Changed(obj);
            }
        }

        public double Height
        {
            get
            {
                switch (obj)
                {
                    case DBText t: return t.Height;
                    case MText m: return m.TextHeight;
                    case TextStyleTableRecord s: return s.TextSize;
                    default: throw NoSuch("Height");
                }
            }
            set
            {
                switch (obj)
                {
                    case DBText t: t.Height = value; break;
                    case MText m: m.TextHeight = value; break;
                    case TextStyleTableRecord s: s.TextSize = value; break;
                    default: throw NoSuch("Height");
                }
                Com.Changed(obj);
            }
        }

        public double Rotation
        {
            get
            {
                switch (obj)
                {
                    case DBText t: return t.Rotation;
                    case BlockReference b: return b.Rotation;
                    case MText m: return m.Rotation;
                    default: throw NoSuch("Rotation");
                }
            }
            set
            {
                switch (obj)
                {
                    case DBText t: t.Rotation = value; break;
                    case BlockReference b:
                        var turn = Matrix3d.Rotation(value - b.Rotation, Vector3d.ZAxis, b.Position);
                        b.Rotation = value;
                        foreach (ObjectId id in b.AttributeCollection) ((Entity)id.GetObject(OpenMode.ForWrite)).TransformBy(turn);
                        break;
                    case MText m: m.Rotation = value; break;
                    default: throw NoSuch("Rotation");
                }
                Com.Changed(obj);
            }
        }

        public string TextString
        {
            get
            {
                switch (obj)
                {
                    case DBText t: return t.TextString;
                    case MText m: return m.Contents;
                    default: throw NoSuch("TextString");
                }
            }
            set
            {
                switch (obj)
                {
                    case DBText t: t.TextString = value; break;
                    case MText m: m.Contents = value; break;
                    default: throw NoSuch("TextString");
                }
                Com.Changed(obj);
            }
        }

        internal Entity AsEntity(string member) => obj as Entity ?? throw NoSuch(member);
        internal System.Exception NoSuch(string member) => Com.Error(ObjectName + " has no member " + member);
    }

    /// <summary>Any entity.</summary>
    public class AcadEntity : AcadObject
    {
        internal AcadEntity(DBObject o) : base(o) { }
        internal Entity ent => (Entity)obj;

        public ACAD_COLOR color
        {
            get => (ACAD_COLOR)ent.ColorIndex;
            set { ent.ColorIndex = (int)value; Com.Changed(obj); }
        }

        public AcadAcCmColor TrueColor
        {
            get => AcadAcCmColor.From(ent.Color);
            set { ent.Color = value.ToColor(); Com.Changed(obj); }
        }

        public string Linetype
        {
            get => ent.Linetype;
            set { ent.Linetype = value; Com.Changed(obj); }
        }

        public double LinetypeScale
        {
            get => ent.LinetypeScale;
            set { ent.LinetypeScale = value; Com.Changed(obj); }
        }

        public ACAD_LWEIGHT Lineweight
        {
            get => (ACAD_LWEIGHT)(int)ent.LineWeight;
            set { ent.LineWeight = (LineWeight)(int)value; Com.Changed(obj); }
        }

        public bool Visible
        {
            get => ent.Visible;
            set { ent.Visible = value; Com.Changed(obj); }
        }

        /// <summary>Redraws the entity (nothing to do without a screen).</summary>
        public void Update() { }

        /// <summary>Moves the entity by the vector from the one point to the other.</summary>
        public void Move(object FromPoint, object ToPoint)
        {
            ent.TransformBy(Matrix3d.Displacement(Com.Pt(ToPoint) - Com.Pt(FromPoint)));
            Com.Changed(obj);
        }

        /// <summary>Scales the entity about the base point.</summary>
        public void ScaleEntity(object BasePoint, double ScaleFactor)
        {
            ent.TransformBy(Matrix3d.Scaling(ScaleFactor, Com.Pt(BasePoint)));
            Com.Changed(obj);
        }

        public void Highlight(bool HighlightFlag) { if (HighlightFlag) ent.Highlight(); else ent.Unhighlight(); }

        /// <summary>The corners of the box round the entity.</summary>
        public void GetBoundingBox(out object MinPoint, out object MaxPoint)
        {
            var e = ent.Bounds ?? throw Com.Error("The entity has no extents");
            MinPoint = Com.Arr(e.MinPoint); MaxPoint = Com.Arr(e.MaxPoint);
        }

        /// <summary>A copy in the same space, with the same properties and extended data.</summary>
        public AcadEntity Copy()
        {
            var c = (Entity)ent.Clone();
            ((BlockTableRecord)ent.OwnerId.GetObject(OpenMode.ForWrite)).AppendEntity(c);
            return (AcadEntity)Com.Wrap(c);
        }

        /// <summary>The points where this entity and another cross, as one flat x,y,z array.</summary>
        public object IntersectWith(object IntersectObject, AcExtendOption option)
        {
            var other = ((AcadObject)IntersectObject).obj as Entity ?? throw Com.Error("Invalid argument: not an entity");
            var pts = new Point3dCollection();
            ent.IntersectWith(other, (Intersect)(int)option, pts, IntPtr.Zero, IntPtr.Zero);
            return pts.Cast<Point3d>().SelectMany(Com.Arr).ToArray();
        }

        /// <summary>Offset curves at the distance (positive to the right of the direction of travel; for a circle or arc
        /// outward), added beside this one; an array of the new entities.</summary>
        public object Offset(double Distance)
        {
            if (Distance == 0) throw Com.Error("Invalid argument: offset distance 0");
            var made = new List<Entity>();
            switch (obj)
            {
                case Polyline p:
                    foreach (var q in Plane(p).Offset(Distance))
                    {
                        var n = new Polyline();
                        for (int i = 0; i < q.X.Count; i++) n.AddVertexAt(i, new Point2d(q.X[i], q.Y[i]), q.B[i], 0, 0);
                        n.Closed = q.Closed; n.Elevation = p.Elevation; n.Normal = p.Normal;
                        made.Add(n);
                    }
                    break;
                case Polyline2d p2:
                    foreach (var q in Plane(p2).Offset(Distance))
                        made.Add(new Polyline2d(Poly2dType.SimplePoly, new Point3dCollection(q.X.Select((x, i) => new Point3d(x, q.Y[i], p2.Elevation)).ToArray()),
                                                p2.Elevation, q.Closed, 0, 0, new DoubleCollection(q.B.ToArray())));
                    break;
                case Line l:
                    var v = (l.EndPoint - l.StartPoint).GetNormal();
                    var side = new Vector3d(v.Y, -v.X, 0) * Distance;
                    made.Add(new Line(l.StartPoint + side, l.EndPoint + side));
                    break;
                case Arc a:
                    if (a.Radius + Distance <= 0) throw Com.Error("The offset would make an arc of no size");
                    made.Add(new Arc(a.Center, a.Radius + Distance, a.StartAngle, a.EndAngle));
                    break;
                case Circle c:
                    if (c.Radius + Distance <= 0) throw Com.Error("The offset would make a circle of no size");
                    made.Add(new Circle(c.Center, c.Normal, c.Radius + Distance));
                    break;
                default: throw NoSuch("Offset");
            }
            if (made.Count == 0) throw Com.Error("The offset makes no curve at that distance");
            var owner = (BlockTableRecord)ent.OwnerId.GetObject(OpenMode.ForWrite);
            var r = new object[made.Count];
            for (int i = 0; i < made.Count; i++)
            {
                made[i].CopyPropertiesFrom(ent);
                owner.AppendEntity(made[i]);
                r[i] = Com.Wrap(made[i]);
            }
            return r;
        }

        internal static Poly2 Plane(Curve c)
        {
            var q = new Poly2 { Closed = c.Closed };
            if (c is Polyline p)
                for (int i = 0; i < p.NumberOfVertices; i++) { var v = p.GetPoint2dAt(i); q.X.Add(v.X); q.Y.Add(v.Y); q.B.Add(p.GetBulgeAt(i)); }
            else
                foreach (ObjectId id in (VertexPolyline)c)
                {
                    var v = (Vertex2d)id.GetObject(OpenMode.ForRead);
                    q.X.Add(v.Position.X); q.Y.Add(v.Position.Y); q.B.Add(v.Bulge);
                }
            return q;
        }

        /// <summary>The enclosed area (an open curve closed by its chord).</summary>
        public double Area
        {
            get
            {
                switch (obj)
                {
                    case Curve c: return c.Area;
                    case Hatch h: return h.Area;
                    default: throw NoSuch("Area");
                }
            }
        }

        public double GetBulge(int Index) => obj is Polyline p ? p.GetBulgeAt(Index) : obj is Polyline2d p2 ? ((Vertex2d)Vertex(p2, Index)).Bulge : throw NoSuch("GetBulge");

        public void SetBulge(int Index, double bulge)
        {
            if (obj is Polyline p) p.SetBulgeAt(Index, bulge);
            else if (obj is Polyline2d p2) ((Vertex2d)Vertex(p2, Index)).Bulge = bulge;
            else throw NoSuch("SetBulge");
            Com.Changed(obj);
        }

        static DBObject Vertex(VertexPolyline p, int i) => p.Cast<ObjectId>().ElementAt(i).GetObject(OpenMode.ForWrite);

        public object StartPoint
        {
            get => obj is Curve c ? Com.Arr(c.StartPoint) : throw NoSuch("StartPoint");
            set { if (obj is Line l) l.StartPoint = Com.Pt(value); else throw NoSuch("StartPoint"); Com.Changed(obj); }
        }

        public object EndPoint
        {
            get => obj is Curve c ? Com.Arr(c.EndPoint) : throw NoSuch("EndPoint");
            set { if (obj is Line l) l.EndPoint = Com.Pt(value); else throw NoSuch("EndPoint"); Com.Changed(obj); }
        }
    }

    public class AcadLWPolyline : AcadEntity
    {
        internal AcadLWPolyline(DBObject o) : base(o) { }
        Polyline pl => (Polyline)obj;

        public double Length => pl.Length;
        public double Elevation
        {
            get => pl.Elevation;
            set { pl.Elevation = value; Com.Changed(obj); }
        }
        public object Normal
        {
            get => Com.Arr(new Point3d(pl.Normal.X, pl.Normal.Y, pl.Normal.Z));
            set { var n = Com.Pt(value); pl.Normal = new Vector3d(n.X, n.Y, n.Z); Com.Changed(obj); }
        }
        public void GetWidth(int Index, out double StartWidth, out double EndWidth) { StartWidth = pl.GetStartWidthAt(Index); EndWidth = pl.GetEndWidthAt(Index); }
        public void SetWidth(int Index, double StartWidth, double EndWidth) { pl.SetStartWidthAt(Index, StartWidth); pl.SetEndWidthAt(Index, EndWidth); Com.Changed(obj); }
        public bool LinetypeGeneration
        {
            get => pl.Plinegen;
            set { pl.Plinegen = value; Com.Changed(obj); }
        }

        /// <summary>Puts a vertex (x,y) in before the vertex at Index.</summary>
        public void AddVertex(int Index, object Point)
        {
            var p = Com.Pt(Point);
            pl.AddVertexAt(Index, new Point2d(p.X, p.Y), 0, 0, 0);
            Com.Changed(obj);
        }
    }

    /// <summary>A polyline whose vertices are objects of their own (2-D, with an elevation).</summary>
    public class AcadPolyline : AcadEntity
    {
        internal AcadPolyline(DBObject o) : base(o) { }
        public object Normal { get { var n = ((Polyline2d)obj).Normal; return new[] { n.X, n.Y, n.Z }; } }
    }

    public class Acad3DPolyline : AcadEntity
    {
        internal Acad3DPolyline(DBObject o) : base(o) { }
    }

    public class AcadLine : AcadEntity
    {
        internal AcadLine(DBObject o) : base(o) { }
    }

    public class AcadCircle : AcadEntity
    {
        internal AcadCircle(DBObject o) : base(o) { }
        Circle c => (Circle)obj;
        public object Center
        {
            get => Com.Arr(c.Center);
            set { c.Center = Com.Pt(value); Com.Changed(obj); }
        }
        public double Radius
        {
            get => c.Radius;
            set { c.Radius = value; Com.Changed(obj); }
        }
    }

    public class AcadArc : AcadEntity
    {
        internal AcadArc(DBObject o) : base(o) { }
        Arc a => (Arc)obj;
        public double ArcLength => a.Length;
        public double TotalAngle => a.TotalAngle;
        public double Radius
        {
            get => a.Radius;
            set { a.Radius = value; Com.Changed(obj); }
        }
    }

    public class AcadEllipse : AcadEntity
    {
        internal AcadEllipse(DBObject o) : base(o) { }
    }

    public class AcadPoint : AcadEntity
    {
        internal AcadPoint(DBObject o) : base(o) { }
    }

    public class Acad3DFace : AcadEntity
    {
        internal Acad3DFace(DBObject o) : base(o) { }
    }

    public class AcadSolid : AcadEntity
    {
        internal AcadSolid(DBObject o) : base(o) { }
    }

    public class AcadText : AcadEntity
    {
        internal AcadText(DBObject o) : base(o) { }
        DBText t => (DBText)obj;

        static readonly (TextHorizontalMode h, TextVerticalMode v)[] modes =
        {
            (TextHorizontalMode.TextLeft, TextVerticalMode.TextBase), (TextHorizontalMode.TextCenter, TextVerticalMode.TextBase),
            (TextHorizontalMode.TextRight, TextVerticalMode.TextBase), (TextHorizontalMode.TextAlign, TextVerticalMode.TextBase),
            (TextHorizontalMode.TextMid, TextVerticalMode.TextBase), (TextHorizontalMode.TextFit, TextVerticalMode.TextBase),
            (TextHorizontalMode.TextLeft, TextVerticalMode.TextTop), (TextHorizontalMode.TextCenter, TextVerticalMode.TextTop),
            (TextHorizontalMode.TextRight, TextVerticalMode.TextTop), (TextHorizontalMode.TextLeft, TextVerticalMode.TextVerticalMid),
            (TextHorizontalMode.TextCenter, TextVerticalMode.TextVerticalMid), (TextHorizontalMode.TextRight, TextVerticalMode.TextVerticalMid),
            (TextHorizontalMode.TextLeft, TextVerticalMode.TextBottom), (TextHorizontalMode.TextCenter, TextVerticalMode.TextBottom),
            (TextHorizontalMode.TextRight, TextVerticalMode.TextBottom)
        };

        /// <summary>The justification; the text stays where it was until its alignment point is set.</summary>
        public AcAlignment Alignment
        {
            get => (AcAlignment)Math.Max(0, Array.IndexOf(modes, (t.HorizontalMode, t.VerticalMode)));
            set
            {
                var at = t.Position;
                bool wasLeft = t.IsDefaultAlignment;
                t.HorizontalMode = modes[(int)value].h; t.VerticalMode = modes[(int)value].v;
                if (wasLeft && !t.IsDefaultAlignment) t.AlignmentPoint = at;
                else if (t.IsDefaultAlignment) t.Position = at;
                Com.Changed(obj);
            }
        }

        public object TextAlignmentPoint
        {
            get => Com.Arr(t.IsDefaultAlignment ? Point3d.Origin : t.AlignmentPoint);
            set { t.AlignmentPoint = Com.Pt(value); Com.Changed(obj); }
        }

        public string StyleName
        {
            get => t.TextStyleName;
            set { t.TextStyleId = TextStyleId(t.Database, value); Com.Changed(obj); }
        }

        internal static ObjectId TextStyleId(Database db, string name)
        {
            var st = (TextStyleTable)db.TextStyleTableId.GetObject(OpenMode.ForRead);
            if (!st.Has(name)) throw Com.Error("Key not found: text style " + name);
            return st[name];
        }
    }

    /// <summary>An attribute definition of a block.</summary>
    public class AcadAttribute : AcadText
    {
        internal AcadAttribute(DBObject o) : base(o) { }
        AttributeDefinition d => (AttributeDefinition)obj;
        public string TagString
        {
            get => d.Tag;
            set { d.Tag = value; Com.Changed(obj); }
        }
        public string PromptString
        {
            get => d.Prompt;
            set { d.Prompt = value; Com.Changed(obj); }
        }
        public bool Invisible
        {
            get => d.Invisible;
            set { d.Invisible = value; Com.Changed(obj); }
        }
    }

    /// <summary>An attribute of a block reference.</summary>
    public class AcadAttributeReference : AcadText
    {
        internal AcadAttributeReference(DBObject o) : base(o) { }
        AttributeReference r => (AttributeReference)obj;
        public string TagString
        {
            get => r.Tag;
            set { r.Tag = value; Com.Changed(obj); }
        }
        public bool Invisible
        {
            get => r.Invisible;
            set { r.Invisible = value; Com.Changed(obj); }
        }
    }

    public class AcadMText : AcadEntity
    {
        internal AcadMText(DBObject o) : base(o) { }
        MText m => (MText)obj;
        public AcAttachmentPoint AttachmentPoint
        {
            get => (AcAttachmentPoint)(int)m.Attachment;
            set { m.Attachment = (AttachmentPoint)(int)value; Com.Changed(obj); }
        }
        public string StyleName
        {
            get => m.TextStyleId.IsNull ? "Standard" : ((TextStyleTableRecord)m.TextStyleId.GetObject(OpenMode.ForRead)).Name;
            set { m.TextStyleId = AcadText.TextStyleId(m.Database, value); Com.Changed(obj); }
        }
    }

    public class AcadBlockReference : AcadEntity
    {
        internal AcadBlockReference(DBObject o) : base(o) { }
        /// <summary>A reference not yet in any drawing (the parts make one only to replace it with an inserted one).</summary>
        public AcadBlockReference() : base(null) { }
        BlockReference b => (BlockReference)obj;

        public double XScaleFactor
        {
            get => b.ScaleFactors.X;
            set { Scale(new Scale3d(value, b.ScaleFactors.Y, b.ScaleFactors.Z)); }
        }
        public double YScaleFactor
        {
            get => b.ScaleFactors.Y;
            set { Scale(new Scale3d(b.ScaleFactors.X, value, b.ScaleFactors.Z)); }
        }
        public double ZScaleFactor
        {
            get => b.ScaleFactors.Z;
            set { Scale(new Scale3d(b.ScaleFactors.X, b.ScaleFactors.Y, value)); }
        }

        void Scale(Scale3d s)
        {
            var old = b.BlockTransform;
            b.ScaleFactors = s;
            var move = b.BlockTransform * old.Inverse();
            foreach (ObjectId id in b.AttributeCollection) ((Entity)id.GetObject(OpenMode.ForWrite)).TransformBy(move);
            Com.Changed(obj);
        }

        /// <summary>Adds the block's entities, placed as this reference places them, to this reference's space; returns them.</summary>
        public object Explode()
        {
            var set = new DBObjectCollection();
            b.Explode(set);
            var owner = (BlockTableRecord)b.OwnerId.GetObject(OpenMode.ForWrite);
            var r = new List<object>();
            foreach (Entity e in set) { owner.AppendEntity(e); r.Add(Com.Wrap(e)); }
            return r.ToArray();
        }
    }

    public class AcadTable : AcadBlockReference
    {
        internal AcadTable(DBObject o) : base(o) { }
        Table tb => (Table)obj;
        public void SetText(int row, int col, string pStr) { tb.SetTextString(row, col, pStr); Com.Changed(obj); }
        /// <summary>
        /// This stub writes the value into the cell as invariant-culture text, unlike the host's
        /// table, which keeps it as a typed cell value.
        /// </summary>
        public void SetCellValue(int row, int col, object val) { tb.SetTextString(row, col, Convert.ToString(val, System.Globalization.CultureInfo.InvariantCulture)); Com.Changed(obj); }
        public void SetColumnWidth(int col, double Width) { tb.SetColumnWidth(col, Width); Com.Changed(obj); }
        public void SetRowHeight(int row, double Height) { tb.SetRowHeight(row, Height); Com.Changed(obj); }
        public double GetRowHeight(int row) => tb.RowHeight(row);
        public void InsertRows(int row, double Height, int Rows) { tb.InsertRows(row, Height, Rows); Com.Changed(obj); }
        public void SetCellTextHeight(int row, int col, double TextHeight) { tb.SetTextHeight(row, col, TextHeight); }
        /// <summary>
        /// The empty body leaves the cell's alignment as it was in this stub, unlike the host's
        /// table, which sets it.
        /// </summary>
        public void SetCellAlignment(int row, int col, AcCellAlignment CellAlignment) { }
        /// <summary>
        /// The empty body ignores the type in this stub, unlike the host's table, which makes the
        /// cell a text or block cell.
        /// </summary>
        public void SetCellType(int row, int col, AcCellType CellType) { }
        /// <summary>
        /// The empty body ignores the scale in this stub, unlike the host's table, which sets the
        /// scale of the block shown in the cell.
        /// </summary>
        public void SetBlockScale(int row, int col, double blockScale) { }
        /// <summary>Puts a block in a cell (the stand-in's table shows the block's name there).</summary>
        public void SetBlockTableRecordId(int row, int col, long blkId, bool bAutoFit)
        {
            var btr = new ObjectId(new IntPtr(blkId)).GetObject(OpenMode.ForRead) as BlockTableRecord ?? throw Com.Error("Invalid argument: not a block");
            tb.SetTextString(row, col, btr.Name);
            Com.Changed(obj);
        }
        /// <summary>Sets every row to the height.</summary>
        public double RowHeight
        {
            get => tb.NumRows == 0 ? 0 : tb.Height / tb.NumRows;
            set { tb.SetRowHeight(value); Com.Changed(obj); }
        }
        public bool TitleSuppressed
        {
            get => tb.IsTitleSuppressed;
            set { tb.IsTitleSuppressed = value; Com.Changed(obj); }
        }
    }

    public class AcadHatch : AcadEntity
    {
        internal AcadHatch(DBObject o) : base(o) { }
        Hatch h => (Hatch)obj;
        public double PatternScale
        {
            get => h.PatternScale;
            set { h.PatternScale = value; Com.Changed(obj); }
        }
        public double PatternAngle
        {
            get => h.PatternAngle;
            set { h.PatternAngle = value; Com.Changed(obj); }
        }
        public void AppendOuterLoop(object ObjectArray) => Loop(ObjectArray, HatchLoopTypes.Outermost);
        public void AppendInnerLoop(object ObjectArray) => Loop(ObjectArray, HatchLoopTypes.Default);
        void Loop(object objects, HatchLoopTypes type)
        {
            h.AppendLoop(type, new ObjectIdCollection(Com.Objects(objects).Select(o => o.ObjectId).ToArray()));
            Com.Changed(obj);
        }
    }

    public class AcadLeader : AcadEntity
    {
        internal AcadLeader(DBObject o) : base(o) { }
        Leader l => (Leader)obj;
        public double ArrowheadSize
        {
            get => l.Dimasz;
            set { l.Dimasz = value; Com.Changed(obj); }
        }
        public double ScaleFactor
        {
            get => l.Dimscale;
            set { l.Dimscale = value; Com.Changed(obj); }
        }
        public AcDimVerticalJustification VerticalTextPosition
        {
            get => (AcDimVerticalJustification)l.Dimtad;
            set { l.Dimtad = (int)value; Com.Changed(obj); }
        }
    }

    public class AcadPViewport : AcadEntity
    {
        internal AcadPViewport(DBObject o) : base(o) { }
        Viewport v => (Viewport)obj;
        public double TwistAngle
        {
            get => v.TwistAngle;
            set { v.TwistAngle = value; Com.Changed(obj); }
        }
        public double CustomScale
        {
            get => v.CustomScale;
            set { v.CustomScale = value; Com.Changed(obj); }
        }
        public void Display(bool bStatus) { v.On = bStatus; Com.Changed(obj); }
    }

    /// <summary>A colour: by layer, by block, an index colour or red, green and blue.</summary>
    public class AcadAcCmColor
    {
        public AcColorMethod ColorMethod { get; set; } = AcColorMethod.acColorMethodByLayer;
        int index = 256, rgb;
        public AcadAcCmColor() { }

        public int ColorIndex
        {
            get => ColorMethod == AcColorMethod.acColorMethodByLayer ? 256 : ColorMethod == AcColorMethod.acColorMethodByBlock ? 0 : index;
            set
            {
                index = value;
                ColorMethod = value == 256 ? AcColorMethod.acColorMethodByLayer : value == 0 ? AcColorMethod.acColorMethodByBlock : AcColorMethod.acColorMethodByACI;
            }
        }

        public void SetRGB(int Red, int Green, int Blue)
        {
            rgb = (Red << 16) | (Green << 8) | Blue;
            ColorMethod = AcColorMethod.acColorMethodByRGB;
        }

        /// <summary>The colour's red, green and blue (an index colour's from the palette).</summary>
        public int Red => ToColor().Red;
        public int Green => ToColor().Green;
        public int Blue => ToColor().Blue;

        internal Teigha.Colors.Color ToColor()
        {
            switch (ColorMethod)
            {
                case AcColorMethod.acColorMethodByRGB: return Teigha.Colors.Color.FromRgb((byte)(rgb >> 16), (byte)(rgb >> 8), (byte)rgb);
                case AcColorMethod.acColorMethodByBlock: return Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByBlock, 0);
                case AcColorMethod.acColorMethodByLayer: return Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByLayer, 256);
                default: return Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, (short)index);
            }
        }

        internal static AcadAcCmColor From(Teigha.Colors.Color c)
        {
            var r = new AcadAcCmColor();
            if (c.ColorMethod == Teigha.Colors.ColorMethod.ByColor) r.SetRGB(c.Red, c.Green, c.Blue);
            else r.ColorIndex = c.ColorIndex;
            return r;
        }
    }
}
