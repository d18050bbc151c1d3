// Stand-in for the CAD host's other entities (namespace Teigha.DatabaseServices): text, multiline text, block
// references with attributes, points, faces, solids, hatches, multilines, tables, viewports, surfaces.
using System;
using System.Collections;
using System.Collections.Generic;
using Teigha.Geometry;
using Teigha.Runtime;
using Exception = Teigha.Runtime.Exception;

namespace Teigha.DatabaseServices
{
    /// <summary>Single-line text. Its box is estimated: each character 0.8 of the height wide (times the width factor).</summary>
    public class DBText : Entity
    {
        internal const string DxfTypeName = "TEXT";
        Point3d position, alignment;
        public DBText() { }
        public string TextString { get; set; } = "";
        public double Height { get; set; } = 2.5;
        public double WidthFactor { get; set; } = 1;
        public double Rotation { get; set; }
        public double Oblique { get; set; }
        public double Thickness { get; set; }
        public Vector3d Normal { get; set; } = Vector3d.ZAxis;
        public TextHorizontalMode HorizontalMode { get; set; }
        public TextVerticalMode VerticalMode { get; set; }
        public ObjectId TextStyleId { get; set; }
        public string TextStyleName => TextStyleId.obj is TextStyleTableRecord r ? r.Name : "Standard";
        public bool IsDefaultAlignment => HorizontalMode == TextHorizontalMode.TextLeft && VerticalMode == TextVerticalMode.TextBase;
        public AttachmentPoint Justify
        {
            get
            {
                if (IsDefaultAlignment) return AttachmentPoint.BaseLeft;
                int h = HorizontalMode == TextHorizontalMode.TextCenter ? 1 : HorizontalMode == TextHorizontalMode.TextRight ? 2 : 0;
                switch (VerticalMode)
                {
                    case TextVerticalMode.TextTop: return (AttachmentPoint)(1 + h);
                    case TextVerticalMode.TextVerticalMid: return HorizontalMode == TextHorizontalMode.TextMid ? AttachmentPoint.MiddleMid : (AttachmentPoint)(4 + h);
                    case TextVerticalMode.TextBottom: return (AttachmentPoint)(7 + h);
                    default: return HorizontalMode == TextHorizontalMode.TextMid ? AttachmentPoint.BaseMid : HorizontalMode == TextHorizontalMode.TextAlign ? AttachmentPoint.BaseAlign : HorizontalMode == TextHorizontalMode.TextFit ? AttachmentPoint.BaseFit : (AttachmentPoint)(10 + h);
                }
            }
            set
            {
                int v = (int)value;
                if (v >= 1 && v <= 9) { VerticalMode = v <= 3 ? TextVerticalMode.TextTop : v <= 6 ? TextVerticalMode.TextVerticalMid : TextVerticalMode.TextBottom; HorizontalMode = (TextHorizontalMode)((v - 1) % 3); }
                else if (v >= 10 && v <= 12) { VerticalMode = TextVerticalMode.TextBase; HorizontalMode = (TextHorizontalMode)(v - 10); }
                else if (value == AttachmentPoint.MiddleMid) { VerticalMode = TextVerticalMode.TextVerticalMid; HorizontalMode = TextHorizontalMode.TextMid; }
                else { VerticalMode = TextVerticalMode.TextBase; HorizontalMode = TextHorizontalMode.TextLeft; }
            }
        }
        internal double TextWidth => (TextString ?? "").Length * Height * 0.8 * WidthFactor;
        /// <summary>The left end of the base line; for other justifications it follows the alignment point.</summary>
        public Point3d Position
        {
            // Unlike the host, where a justified text's Position changes only when AdjustAlignment
            // is called, this stub recomputes Position on every read. It starts from the alignment
            // point and shifts by the estimated width, so it follows Height, WidthFactor and
            // TextString at once.
            get
            {
                if (IsDefaultAlignment) return position;
                double w = TextWidth, dx, dy;
                switch (HorizontalMode) { case TextHorizontalMode.TextCenter: case TextHorizontalMode.TextMid: dx = -w / 2; break; case TextHorizontalMode.TextRight: dx = -w; break; default: dx = 0; break; }
                switch (VerticalMode) { case TextVerticalMode.TextTop: dy = -Height; break; case TextVerticalMode.TextVerticalMid: dy = -Height / 2; break; case TextVerticalMode.TextBottom: dy = Height * 0.3; break; default: dy = 0; break; }
                if (HorizontalMode == TextHorizontalMode.TextMid && VerticalMode == TextVerticalMode.TextBase) dy = -Height / 2;
                double c = Math.Cos(Rotation), s = Math.Sin(Rotation);
                return new Point3d(alignment.X + dx * c - dy * s, alignment.Y + dx * s + dy * c, alignment.Z);
            }
            set { position = value; }
        }
        public Point3d AlignmentPoint { get => IsDefaultAlignment ? position : alignment; set => alignment = value; }
        internal override void AddExtents(ref Extents3d e)
        {
            var p = Position; double c = Math.Cos(Rotation), s = Math.Sin(Rotation), w = TextWidth, h = Height;
            foreach (var (x, y) in new[] { (0.0, 0.0), (w, 0.0), (w, h), (0.0, h) }) e.AddPoint(new Point3d(p.X + x * c - y * s, p.Y + x * s + y * c, p.Z));
        }
        internal override List<Seg> IntersectSegs()
        {
            var p = Position; double c = Math.Cos(Rotation), s = Math.Sin(Rotation), w = TextWidth, h = Height;
            var pts = new List<Point3d>();
            foreach (var (x, y) in new[] { (0.0, 0.0), (w, 0.0), (w, h), (0.0, h) }) pts.Add(new Point3d(p.X + x * c - y * s, p.Y + x * s + y * c, p.Z));
            var r = new List<Seg>(); for (int i = 0; i < 4; i++) r.Add(new LineSeg(pts[i], pts[(i + 1) % 4])); return r;
        }
        public override void TransformBy(Matrix3d m)
        {
            var x = Vector3d.XAxis.TransformBy(m);
            position = position.TransformBy(m); alignment = alignment.TransformBy(m);
            Rotation += Math.Atan2(x.Y, x.X); Height *= m.ScaleFactor;
        }
        internal override IEnumerable<Point3d> GripPoints() { yield return IsDefaultAlignment ? position : alignment; }
        public override string Describe() => "\"" + TextString + "\" at " + F(Position) + (IsDefaultAlignment ? "" : " aligned " + Justify + " at " + F(AlignmentPoint)) + " height " + F(Height) + " rotation " + F(Rotation);
    }

    public class AttributeDefinition : DBText
    {
        internal new const string DxfTypeName = "ATTDEF";
        public string Tag { get; set; } = "";
        public string Prompt { get; set; } = "";
        public bool Constant { get; set; }
        public bool Invisible { get; set; }
        public bool Preset { get; set; }
        public bool Verifiable { get; set; }
        public override string Describe() => "tag " + Tag + " " + base.Describe();
    }

    public class AttributeReference : DBText
    {
        internal new const string DxfTypeName = "ATTRIB";
        public string Tag { get; set; } = "";
        public bool Invisible { get; set; }
        public bool IsConstant { get; set; }
        /// <summary>Takes the definition's tag, text and look, placed by the block reference's transform.</summary>
        public void SetAttributeFromBlock(AttributeDefinition attDef, Matrix3d blockTransform)
        {
            Tag = attDef.Tag; TextString = attDef.TextString; Height = attDef.Height; WidthFactor = attDef.WidthFactor; Rotation = attDef.Rotation;
            Oblique = attDef.Oblique; HorizontalMode = attDef.HorizontalMode; VerticalMode = attDef.VerticalMode; TextStyleId = attDef.TextStyleId;
            Invisible = attDef.Invisible; IsConstant = attDef.Constant;
            Position = attDef.Position; AlignmentPoint = attDef.AlignmentPoint;
            CopyPropertiesFrom(attDef);
            TransformBy(blockTransform);
        }
        public override string Describe() => "tag " + Tag + " " + base.Describe();
    }

    /// <summary>The attributes of a block reference (owned by it).</summary>
    public class AttributeCollection : IEnumerable<ObjectId>
    {
        readonly BlockReference owner;
        internal List<AttributeReference> items = new List<AttributeReference>();
        internal AttributeCollection(BlockReference owner) { this.owner = owner; }
        public int Count => items.FindAll(a => !a.IsErased).Count;
        public ObjectId AppendAttribute(AttributeReference attributeToAppend)
        {
            items.Add(attributeToAppend);
            return owner.Database != null && attributeToAppend.Database == null ? owner.Database.AddObject(attributeToAppend, owner) : attributeToAppend.ObjectId;
        }
        public ObjectId this[int index] => items.FindAll(a => !a.IsErased)[index].ObjectId;
        public IEnumerator<ObjectId> GetEnumerator() { foreach (var a in items.ToArray()) if (!a.IsErased) yield return a.ObjectId; }
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>An insert of a block definition, placed by position, rotation and scale.</summary>
    public class BlockReference : Entity
    {
        internal const string DxfTypeName = "INSERT";
        AttributeCollection atts;
        public BlockReference(Point3d position, ObjectId blockTableRecord) { Position = position; BlockTableRecord = blockTableRecord; atts = new AttributeCollection(this); }
        public Point3d Position { get; set; }
        public double Rotation { get; set; }
        public Scale3d ScaleFactors { get; set; } = new Scale3d(1);
        public Vector3d Normal { get; set; } = Vector3d.ZAxis;
        public ObjectId BlockTableRecord { get; set; }
        public string Name => BlockTableRecord.obj is BlockTableRecord b ? b.Name : "";
        public AttributeCollection AttributeCollection => atts;
        /// <summary>Block coordinates to world: scale, then turn, then move to the position (less the block's origin).</summary>
        public Matrix3d BlockTransform
        {
            get
            {
                var origin = BlockTableRecord.obj is BlockTableRecord b ? b.Origin : Point3d.Origin;
                var s = ScaleFactors;
                var scale = new Matrix3d(new double[] { s.X, 0, 0, 0, 0, s.Y, 0, 0, 0, 0, s.Z, 0, 0, 0, 0, 1 });
                return Matrix3d.Displacement(Position.GetAsVector()) * Matrix3d.Rotation(Rotation, Vector3d.ZAxis, Point3d.Origin) * scale * Matrix3d.Displacement(-origin.GetAsVector());
            }
            set
            {
                var o = value.Apply(Point3d.Origin); var x = value.ApplyVector(Vector3d.XAxis); var y = value.ApplyVector(Vector3d.YAxis); var z = value.ApplyVector(Vector3d.ZAxis);
                Position = o; Rotation = Math.Atan2(x.Y, x.X); ScaleFactors = new Scale3d(x.Length, y.Length, z.Length);
            }
        }
        internal override void OnAddedToDatabase() { foreach (var a in atts.items) if (a.Database == null) Database.AddObject(a, this); }
        public override void TransformBy(Matrix3d m)
        {
            var x = Vector3d.XAxis.TransformBy(m); double f = m.ScaleFactor;
            Position = Position.TransformBy(m); Rotation += Math.Atan2(x.Y, x.X);
            ScaleFactors = new Scale3d(ScaleFactors.X * f, ScaleFactors.Y * f, ScaleFactors.Z * f);
            foreach (var a in atts.items) a.TransformBy(m);
        }
        /// <summary>Copies of the block's entities placed as this reference places them (attribute definitions left out).</summary>
        public override void Explode(DBObjectCollection entitySet)
        {
            if (!(BlockTableRecord.obj is BlockTableRecord b)) return;
            var t = BlockTransform;
            foreach (var id in b)
            {
                if (id.obj is AttributeDefinition) continue;
                var c = (Entity)((Entity)id.obj).Clone(); c.TransformBy(t);
                if (c.Layer == "0") c.CopyPropertiesFrom(this);
                entitySet.Add(c);
            }
        }
        internal override void AddExtents(ref Extents3d e)
        {
            var set = new DBObjectCollection(); Explode(set);
            foreach (Entity x in set) x.AddExtents(ref e);
            foreach (var a in atts.items) if (!a.IsErased && !a.Invisible) a.AddExtents(ref e);
            if (!e.valid) e.AddPoint(Position);
        }
        internal override List<Seg> IntersectSegs()
        {
            var r = new List<Seg>(); var set = new DBObjectCollection(); Explode(set);
            foreach (Entity x in set) r.AddRange(x.IntersectSegs());
            return r;
        }
        protected override void DeepCopyParts()
        {
            var old = atts.items; atts = new AttributeCollection(this);
            foreach (var a in old) if (!a.IsErased) atts.items.Add((AttributeReference)a.Clone());
        }
        internal override IEnumerable<Point3d> GripPoints() { yield return Position; }
        public override string Describe()
        {
            var sb = new System.Text.StringBuilder("block " + Name + " at " + F(Position) + " rotation " + F(Rotation) + " scale " + F(ScaleFactors.X));
            foreach (var a in atts.items) if (!a.IsErased) sb.Append(" " + a.Tag + "=\"" + a.TextString + "\"");
            return sb.ToString();
        }
    }

    /// <summary>Multi-line text; Contents may hold format codes, Text is the plain text.</summary>
    public class MText : Entity
    {
        internal const string DxfTypeName = "MTEXT";
        public MText() { }
        public Point3d Location { get; set; }
        public string Contents { get; set; } = "";
        public double TextHeight { get; set; } = 2.5;
        public double Width { get; set; }
        public double Height { get; set; }
        public double Rotation { get; set; }
        public Vector3d Normal { get; set; } = Vector3d.ZAxis;
        public Vector3d Direction => new Vector3d(Math.Cos(Rotation), Math.Sin(Rotation), 0);
        public AttachmentPoint Attachment { get; set; } = AttachmentPoint.TopLeft;
        public ObjectId TextStyleId { get; set; }
        public double LineSpacingFactor { get; set; } = 1;
        public bool BackgroundFill { get; set; }
        public double BackgroundScaleFactor { get; set; } = 1.5;
        /// <summary>
        /// This stub stores the RTF string unchanged as Contents. The host's SetContentsRtf
        /// converts RTF into MText format codes instead.
        /// </summary>
        public void SetContentsRtf(string rtfString) { Contents = rtfString; }
        /// <summary>Contents without format codes (\P is a new line; braces and \X...; codes are dropped).</summary>
        public string Text
        {
            get
            {
                var s = System.Text.RegularExpressions.Regex.Replace(Contents ?? "", @"\\P", "\n");
                s = System.Text.RegularExpressions.Regex.Replace(s, @"\\[A-Za-z][^;\\{}]*;", "");
                s = System.Text.RegularExpressions.Regex.Replace(s, @"\\[LlOoKk]", "");
                return s.Replace("{", "").Replace("}", "");
            }
        }
        string[] Lines => Text.Split('\n');
        /// <summary>
        /// The host measures ActualHeight and ActualWidth from the font. This stub estimates them:
        /// each line is TextHeight tall, each gap 0.667 × TextHeight × LineSpacingFactor, and each
        /// character 0.8 × TextHeight wide. For example, two lines at height 2.5 with spacing 1
        /// give 2.5 × (2 + 0.667) ≈ 6.67.
        /// </summary>
        public double ActualHeight => TextHeight * (Lines.Length + (Lines.Length - 1) * 0.667 * LineSpacingFactor);
        public double ActualWidth { get { double w = 0; foreach (var l in Lines) w = Math.Max(w, l.Length * TextHeight * 0.8); return Width > 0 ? Math.Min(w, Width) : w; } }
        internal override void AddExtents(ref Extents3d e)
        {
            int a = (int)Attachment; double w = Width > 0 ? Width : ActualWidth, h = ActualHeight;
            double dx = ((a - 1) % 3) * -w / 2, dy = a <= 3 ? 0 : a <= 6 ? h / 2 : h;
            double c = Math.Cos(Rotation), s = Math.Sin(Rotation);
            foreach (var (x, y) in new[] { (0.0, 0.0), (w, 0.0), (w, -h), (0.0, -h) })
            { double px = x + dx, py = y + dy; e.AddPoint(new Point3d(Location.X + px * c - py * s, Location.Y + px * s + py * c, Location.Z)); }
        }
        public override void TransformBy(Matrix3d m)
        {
            var x = Vector3d.XAxis.TransformBy(m);
            Location = Location.TransformBy(m); Rotation += Math.Atan2(x.Y, x.X); TextHeight *= m.ScaleFactor; Width *= m.ScaleFactor;
        }
        internal override IEnumerable<Point3d> GripPoints() { yield return Location; }
        public override string Describe() => "\"" + Text.Replace("\n", "\\n") + "\" at " + F(Location) + " height " + F(TextHeight) + " rotation " + F(Rotation);
    }

    public class DBPoint : Entity
    {
        internal const string DxfTypeName = "POINT";
        public DBPoint() { }
        public DBPoint(Point3d position) { Position = position; }
        public Point3d Position { get; set; }
        public Vector3d Normal { get; set; } = Vector3d.ZAxis;
        public double Thickness { get; set; }
        internal override void AddExtents(ref Extents3d e) => e.AddPoint(Position);
        public override void TransformBy(Matrix3d m) { Position = Position.TransformBy(m); }
        internal override IEnumerable<Point3d> GripPoints() { yield return Position; }
        public override string Describe() => "at " + F(Position);
    }

    /// <summary>A 3-D face of three or four corners.</summary>
    public class Face : Entity
    {
        internal const string DxfTypeName = "3DFACE";
        Point3d[] v = new Point3d[4];
        bool[] visible = { true, true, true, true };
        public Face() { }
        public Face(Point3d pt0, Point3d pt1, Point3d pt2, Point3d pt3, bool edge1visibility, bool edge2visibility, bool edge3visibility, bool edge4visibility)
        { v = new[] { pt0, pt1, pt2, pt3 }; visible = new[] { edge1visibility, edge2visibility, edge3visibility, edge4visibility }; }
        /// <summary>A triangle: the fourth corner is the third.</summary>
        public Face(Point3d pt0, Point3d pt1, Point3d pt2, bool edge1visibility, bool edge2visibility, bool edge3visibility, bool edge4visibility)
            : this(pt0, pt1, pt2, pt2, edge1visibility, edge2visibility, edge3visibility, edge4visibility) { }
        public Point3d GetVertexAt(short vertexIndex) { if (vertexIndex < 0 || vertexIndex > 3) throw new Exception(ErrorStatus.InvalidIndex); return v[vertexIndex]; }
        public void SetVertexAt(short vertexIndex, Point3d point) { if (vertexIndex < 0 || vertexIndex > 3) throw new Exception(ErrorStatus.InvalidIndex); v[vertexIndex] = point; }
        internal override void AddExtents(ref Extents3d e) { foreach (var p in v) e.AddPoint(p); }
        internal override List<Seg> IntersectSegs() { var r = new List<Seg>(); for (int i = 0; i < 4; i++) if (v[i] != v[(i + 1) % 4]) r.Add(new LineSeg(v[i], v[(i + 1) % 4])); return r; }
        public override void TransformBy(Matrix3d m) { for (int i = 0; i < 4; i++) v[i] = v[i].TransformBy(m); }
        protected override void DeepCopyParts() { v = (Point3d[])v.Clone(); visible = (bool[])visible.Clone(); }
        internal override IEnumerable<Point3d> GripPoints() => v;
        public override string Describe() => "corners " + string.Join(" ", Array.ConvertAll(v, F));
    }

    /// <summary>A filled 2-D solid of three or four corners.</summary>
    public class Solid : Entity
    {
        internal const string DxfTypeName = "SOLID";
        Point3d[] v = new Point3d[4];
        public Solid() { }
        public Solid(Point3d pointer1, Point3d pointer2, Point3d pointer3) { v = new[] { pointer1, pointer2, pointer3, pointer3 }; }
        public Solid(Point3d pointer1, Point3d pointer2, Point3d pointer3, Point3d pointer4) { v = new[] { pointer1, pointer2, pointer3, pointer4 }; }
        public void SetPointAt(short index, Point3d value) => v[index] = value;
        public Vector3d Normal { get; set; } = Vector3d.ZAxis;
        public double Thickness { get; set; }
        internal override void AddExtents(ref Extents3d e) { foreach (var p in v) e.AddPoint(p); }
        internal override List<Seg> IntersectSegs() { var o = new[] { v[0], v[1], v[3], v[2] }; var r = new List<Seg>(); for (int i = 0; i < 4; i++) if (o[i] != o[(i + 1) % 4]) r.Add(new LineSeg(o[i], o[(i + 1) % 4])); return r; }
        public override void TransformBy(Matrix3d m) { for (int i = 0; i < 4; i++) v[i] = v[i].TransformBy(m); }
        protected override void DeepCopyParts() { v = (Point3d[])v.Clone(); }
        internal override IEnumerable<Point3d> GripPoints() => v;
        public override string Describe() => "corners " + string.Join(" ", Array.ConvertAll(v, F));
    }

    /// <summary>A hatch: loops of boundary curves filled with a pattern.</summary>
    public class Hatch : Entity
    {
        internal const string DxfTypeName = "HATCH";
        internal List<List<Seg>> loops = new List<List<Seg>>();
        internal List<HatchLoopTypes> loopTypes = new List<HatchLoopTypes>();
        public Hatch() { }
        public HatchObjectType HatchObjectType { get; set; }
        public HatchPatternType PatternType { get; private set; }
        public string PatternName { get; private set; } = "";
        public double PatternScale { get; set; } = 1;
        public double PatternAngle { get; set; }
        public bool Associative { get; set; }
        public double Elevation { get; set; }
        public Vector3d Normal { get; set; } = Vector3d.ZAxis;
        public void SetHatchPattern(HatchPatternType patType, string patName) { PatternType = patType; PatternName = patName; }
        /// <summary>Adds a loop made of the given boundary curves (read now; the hatch keeps their shape).</summary>
        public void AppendLoop(HatchLoopTypes loopType, ObjectIdCollection dbObjIds)
        {
            var segs = new List<Seg>();
            foreach (var id in dbObjIds) if (id.obj is Entity e) segs.AddRange(e.IntersectSegs());
            loops.Add(segs); loopTypes.Add(loopType);
        }
        /// <summary>
        /// This stub computes nothing here and ignores the argument, unlike the host, which builds
        /// the hatch's pattern lines. Area and the extents come only from the stored loop segments.
        /// </summary>
        public void EvaluateHatch(bool underEstimateNumLines) { }
        /// <summary>Outer loops less inner ones (by the even-odd rule: loops after the first subtract).</summary>
        public double Area
        {
            get
            {
                double total = 0;
                for (int i = 0; i < loops.Count; i++)
                {
                    double a = 0; foreach (var s in loops[i]) a += s.AreaTerm;
                    if (loops[i].Count > 0) a += new LineSeg(loops[i][loops[i].Count - 1].End, loops[i][0].Start).AreaTerm;
                    total += i == 0 ? Math.Abs(a) : -Math.Abs(a);
                }
                return Math.Abs(total);
            }
        }
        internal override void AddExtents(ref Extents3d e) { foreach (var l in loops) foreach (var s in l) s.AddExtents(ref e); }
        internal override List<Seg> IntersectSegs() { var r = new List<Seg>(); foreach (var l in loops) r.AddRange(l); return r; }
        protected override void DeepCopyParts() { loops = new List<List<Seg>>(loops); loopTypes = new List<HatchLoopTypes>(loopTypes); }
        public override string Describe() => "pattern " + PatternName + " loops " + loops.Count + " area " + F(Area);
    }

    /// <summary>A multiline: a run of vertices drawn with a multiline style.</summary>
    public class Mline : Entity
    {
        internal const string DxfTypeName = "MLINE";
        List<Point3d> vs = new List<Point3d>();
        public Mline() { }
        public ObjectId Style { get; set; }
        public MlineJustification Justification { get; set; }
        public double Scale { get; set; } = 1;
        public Vector3d Normal { get; set; } = Vector3d.ZAxis;
        public bool IsClosed { get; set; }
        public int NumberOfVertices => vs.Count;
        public void AppendSegment(Point3d newVertex) => vs.Add(newVertex);
        public void MoveVertexAt(int index, Point3d newPosition) => vs[index] = newPosition;
        internal override void AddExtents(ref Extents3d e) { foreach (var p in vs) e.AddPoint(p); }
        internal override List<Seg> IntersectSegs() { var r = new List<Seg>(); for (int i = 0; i + 1 < vs.Count; i++) r.Add(new LineSeg(vs[i], vs[i + 1])); return r; }
        /// <summary>Draws its centre line.</summary>
        protected internal override bool SubWorldDraw(Teigha.GraphicsInterface.WorldDraw wd) { for (int i = 0; i + 1 < vs.Count; i++) wd.Geometry.WorldLine(vs[i], vs[i + 1]); return true; }
        public override void TransformBy(Matrix3d m) { for (int i = 0; i < vs.Count; i++) vs[i] = vs[i].TransformBy(m); }
        protected override void DeepCopyParts() { vs = new List<Point3d>(vs); }
        internal override IEnumerable<Point3d> GripPoints() => vs;
        public override string Describe() => "vertices " + string.Join(" ", vs.ConvertAll(F));
    }

    /// <summary>A paper space viewport onto the model.</summary>
    public class Viewport : Entity
    {
        internal const string DxfTypeName = "VIEWPORT";
        public Viewport() { }
        public Point3d CenterPoint { get; set; }
        public double Width { get; set; } = 297;
        public double Height { get; set; } = 210;
        public Point2d ViewCenter { get; set; }
        public double ViewHeight { get; set; } = 210;
        public Point3d ViewTarget { get; set; }
        public Vector3d ViewDirection { get; set; } = Vector3d.ZAxis;
        public double TwistAngle { get; set; }
        public double CustomScale { get => ViewHeight == 0 ? 1 : Height / ViewHeight; set => ViewHeight = Height / value; }
        public bool Locked { get; set; }
        public bool On { get; set; } = true;
        public int Number { get; internal set; }
        public AnnotationScale AnnotationScale { get; set; }
        internal override void AddExtents(ref Extents3d e)
        {
            e.AddPoint(new Point3d(CenterPoint.X - Width / 2, CenterPoint.Y - Height / 2, CenterPoint.Z));
            e.AddPoint(new Point3d(CenterPoint.X + Width / 2, CenterPoint.Y + Height / 2, CenterPoint.Z));
        }
        public override void TransformBy(Matrix3d m) { CenterPoint = CenterPoint.TransformBy(m); Width *= m.ScaleFactor; Height *= m.ScaleFactor; }
        List<ObjectId> frozen = new List<ObjectId>();
        /// <summary>Freezes the layers (ids of layer records) in this viewport only.</summary>
        public void FreezeLayersInViewport(IEnumerator layerIds)
        {
            while (layerIds.MoveNext()) if (!frozen.Contains((ObjectId)layerIds.Current)) frozen.Add((ObjectId)layerIds.Current);
        }
        protected override void DeepCopyParts() { frozen = new List<ObjectId>(frozen); }
        public override string Describe() => "centre " + F(CenterPoint) + " size " + F(Width) + "x" + F(Height) + " view centre " + F(ViewCenter.X) + "," + F(ViewCenter.Y) + " view height " + F(ViewHeight) + " target " + F(ViewTarget) + " twist " + F(TwistAngle)
            + (frozen.Count == 0 ? "" : " frozen layers " + string.Join(",", frozen.ConvertAll(id => ((LayerTableRecord)id.GetObject(OpenMode.ForRead)).Name)));
    }

    /// <summary>A table: a grid of text cells at a position.</summary>
    public class Table : BlockReference
    {
        internal new const string DxfTypeName = "ACAD_TABLE";
        string[,] cells = new string[0, 0];
        double[] rowHeights = new double[0], colWidths = new double[0];
        public Table() : base(Point3d.Origin, ObjectId.Null) { }
        public ObjectId TableStyle { get; set; }
        public int NumRows { get => cells.GetLength(0); set => SetSize(value, NumColumns); }
        public int NumColumns { get => cells.GetLength(1); set => SetSize(NumRows, value); }
        public bool IsTitleSuppressed { get; set; }
        public bool IsHeaderSuppressed { get; set; }
        public void SetSize(int rows, int columns)
        {
            var n = new string[rows, columns];
            for (int r = 0; r < Math.Min(rows, NumRows); r++) for (int c = 0; c < Math.Min(columns, NumColumns); c++) n[r, c] = cells[r, c];
            cells = n; Array.Resize(ref rowHeights, rows); Array.Resize(ref colWidths, columns);
        }
        public void InsertRows(int row, double height, int rows)
        {
            var n = new string[NumRows + rows, NumColumns];
            for (int r = 0; r < NumRows; r++) for (int c = 0; c < NumColumns; c++) n[r < row ? r : r + rows, c] = cells[r, c];
            cells = n; var h = new List<double>(rowHeights); for (int i = 0; i < rows; i++) h.Insert(Math.Min(row, h.Count), height); rowHeights = h.ToArray();
        }
        public void SetTextString(int row, int column, string value) => cells[row, column] = value;
        public string TextString(int row, int column) => cells[row, column] ?? "";
        public void SetRowHeight(int row, double height) => rowHeights[row] = height;
        public double RowHeight(int row) => rowHeights[row];
        public void SetRowHeight(double height) { for (int i = 0; i < rowHeights.Length; i++) rowHeights[i] = height; }
        public void SetColumnWidth(int col, double width) => colWidths[col] = width;
        public void SetColumnWidth(double width) { for (int i = 0; i < colWidths.Length; i++) colWidths[i] = width; }
        /// <summary>Per-cell look (text height, rotation, alignment, background), kept by cell.</summary>
        internal Dictionary<(int, int), (double Height, RotationAngle Rotation, CellAlignment Alignment, Teigha.Colors.Color Background)> formats = new Dictionary<(int, int), (double, RotationAngle, CellAlignment, Teigha.Colors.Color)>();
        (double Height, RotationAngle Rotation, CellAlignment Alignment, Teigha.Colors.Color Background) Fmt(int r, int c)
        {
            if (r < 0 || r >= NumRows || c < 0 || c >= NumColumns) throw new Exception(ErrorStatus.InvalidIndex, "cell " + r + "," + c);
            return formats.TryGetValue((r, c), out var f) ? f : (0.18, RotationAngle.Degrees000, CellAlignment.TopLeft, null);
        }
        public void SetTextHeight(int row, int column, double height) { var f = Fmt(row, column); f.Height = height; formats[(row, column)] = f; }
        /// <summary>
        /// The content index is ignored in this stub, so the height always goes to the cell's
        /// single format entry. The host sets the height of that one content in the cell.
        /// </summary>
        public void SetTextHeight(int row, int column, int content, double height) => SetTextHeight(row, column, height);
        public double TextHeight(int row, int column) => Fmt(row, column).Height;
        public void SetTextRotation(int row, int column, RotationAngle rotation) { var f = Fmt(row, column); f.Rotation = rotation; formats[(row, column)] = f; }
        public void SetAlignment(int row, int column, CellAlignment alignment) { var f = Fmt(row, column); f.Alignment = alignment; formats[(row, column)] = f; }
        public void SetBackgroundColor(int row, int column, Teigha.Colors.Color color) { var f = Fmt(row, column); f.Background = color; formats[(row, column)] = f; }
        /// <summary>
        /// Both calls do nothing in this stub. The host regenerates the table's block graphics
        /// here. Extents use only Position, Width and Height, which are the sums of the row heights
        /// and column widths.
        /// </summary>
        public void RecomputeTableBlock(bool forceUpdate) { }
        public void GenerateLayout() { }
        public double Width { get { double w = 0; foreach (var c in colWidths) w += c; return w; } }
        public double Height { get { double h = 0; foreach (var r in rowHeights) h += r; return h; } }
        internal override void AddExtents(ref Extents3d e) { e.AddPoint(Position); e.AddPoint(new Point3d(Position.X + Width, Position.Y - Height, Position.Z)); }
        protected override void DeepCopyParts() { formats = new Dictionary<(int, int), (double, RotationAngle, CellAlignment, Teigha.Colors.Color)>(formats); cells = (string[,])cells.Clone(); rowHeights = (double[])rowHeights.Clone(); colWidths = (double[])colWidths.Clone(); }
        public override string Describe()
        {
            var sb = new System.Text.StringBuilder("at " + F(Position) + " " + NumRows + "x" + NumColumns);
            for (int r = 0; r < NumRows; r++) { sb.Append(" |"); for (int c = 0; c < NumColumns; c++) sb.Append(TextString(r, c) + "|"); }
            return sb.ToString();
        }
    }
    public enum CellAlignment { TopLeft = 1, TopCenter = 2, TopRight = 3, MiddleLeft = 4, MiddleCenter = 5, MiddleRight = 6, BottomLeft = 7, BottomCenter = 8, BottomRight = 9 }
    public enum RotationAngle { Degrees000 = 0, Degrees090 = 1, Degrees180 = 2, Degrees270 = 3 }
    [Flags] public enum RowType { Unknown = 0, DataRow = 1, TitleRow = 2, HeaderRow = 4 }

    /// <summary>A surface made from a planar entity (kept as that entity's corners).</summary>
    public class Surface : Entity
    {
        internal const string DxfTypeName = "SURFACE";
        internal List<Point3d> corners = new List<Point3d>();
        public Surface() { }
        public static Surface CreateFrom(Entity fromEntity)
        {
            var s = new Surface();
            // The host builds a real surface from the entity's shape. This stub keeps the four
            // corners only for a Face; any other entity becomes just the minimum and maximum
            // corners of its box, and nothing at all if it has no extents.
            if (fromEntity is Face f) for (short i = 0; i < 4; i++) s.corners.Add(f.GetVertexAt(i));
            else { var e = new Extents3d(); fromEntity.AddExtents(ref e); if (e.valid) { s.corners.Add(e.MinPoint); s.corners.Add(e.MaxPoint); } }
            return s;
        }
        internal override void AddExtents(ref Extents3d e) { foreach (var p in corners) e.AddPoint(p); }
        public override void TransformBy(Matrix3d m) { for (int i = 0; i < corners.Count; i++) corners[i] = corners[i].TransformBy(m); }
        protected override void DeepCopyParts() { corners = new List<Point3d>(corners); }
    }

    /// <summary>A leader: a run of vertices with an optional arrow head at the first, pointing at its annotation.</summary>
    public class Leader : Curve
    {
        internal const string DxfTypeName = "LEADER";
        List<Point3d> vs = new List<Point3d>();
        public Leader() { }
        public int NumVertices => vs.Count;
        public bool AppendVertex(Point3d vertex) { vs.Add(vertex); return true; }
        public Point3d VertexAt(int index) => vs[index];
        public void SetVertexAt(int index, Point3d point) => vs[index] = point;
        public bool HasArrowHead { get; set; } = true;
        public ObjectId Annotation { get; set; }
        public double Dimasz { get; set; } = 2.5;
        public double Dimscale { get; set; } = 1;
        public int Dimtad { get; set; }
        internal override List<Seg> Segs() { var r = new List<Seg>(); for (int i = 0; i + 1 < vs.Count; i++) r.Add(new LineSeg(vs[i], vs[i + 1])); return r; }
        public override void TransformBy(Matrix3d m) { for (int i = 0; i < vs.Count; i++) vs[i] = vs[i].TransformBy(m); }
        protected override void DeepCopyParts() { vs = new List<Point3d>(vs); }
        public override string Describe() => "vertices " + string.Join(" ", vs.ConvertAll(F)) + (HasArrowHead ? " arrow" : "");
    }

    /// <summary>A table style: the text heights of its data, title and header rows.</summary>
    public class TableStyle : DBObject
    {
        readonly Dictionary<RowType, double> heights = new Dictionary<RowType, double> { { RowType.DataRow, 0.18 }, { RowType.TitleRow, 0.25 }, { RowType.HeaderRow, 0.18 } };
        public string Name { get; set; } = "";
        public double TextHeight(RowType rowType) => heights.TryGetValue(rowType, out var h) ? h : 0.18;
    }

    public class Solid3d : Entity
    {
        internal const string DxfTypeName = "3DSOLID";
        public Solid3d() { }
        /// <summary>
        /// The host moves, turns and scales the solid here. Transforms leave this stub unchanged,
        /// since it keeps no geometry.
        /// </summary>
        public override void TransformBy(Matrix3d m) { }
        // The stand-in keeps no solid geometry: shaping a solid from bounding surfaces leaves it as it is.
        public void CreateSculptedSolid(Entity[] limitingBodies, IntegerCollection limitingFlags) { }
    }
}
