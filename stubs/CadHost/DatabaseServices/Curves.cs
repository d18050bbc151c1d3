// Stand-in for the CAD host's curves (namespace Teigha.DatabaseServices): Line, Arc, Circle, Ellipse, Polyline
// (with bulges), Polyline2d, Polyline3d, and the curve maths the parts call (parameters, distances, closest
// points, lengths, areas, intersections).
using System;
using System.Collections.Generic;
using Teigha.Geometry;
using Teigha.Runtime;
using Exception = Teigha.Runtime.Exception;

namespace Teigha.DatabaseServices
{
    /// <summary>A piece of a curve: a straight or a circular arc in plan (Z runs linearly along it).</summary>
    internal abstract class Seg
    {
        public abstract Point3d Start { get; }
        public abstract Point3d End { get; }
        public abstract double Length { get; }
        public abstract Point3d At(double t);
        /// <summary>t in [0,1] of the closest point (extend: along the whole line / circle).</summary>
        public abstract double Closest(Point3d p, bool extend);
        /// <summary>Signed area swept from the origin along this piece (shoelace term; arcs add their segment).</summary>
        public abstract double AreaTerm { get; }
        public abstract void AddExtents(ref Extents3d e);
    }

    internal sealed class LineSeg : Seg
    {
        public readonly Point3d A, B;
        public LineSeg(Point3d a, Point3d b) { A = a; B = b; }
        public override Point3d Start => A;
        public override Point3d End => B;
        public override double Length => A.DistanceTo(B);
        public override Point3d At(double t) => A + (B - A) * t;
        public override double Closest(Point3d p, bool extend)
        {
            double dx = B.X - A.X, dy = B.Y - A.Y, dz = B.Z - A.Z, l2 = dx * dx + dy * dy + dz * dz;
            if (l2 == 0) return 0;
            double t = ((p.X - A.X) * dx + (p.Y - A.Y) * dy + (p.Z - A.Z) * dz) / l2;
            return extend ? t : Math.Max(0, Math.Min(1, t));
        }
        public override double AreaTerm => (A.X * B.Y - B.X * A.Y) / 2;
        public override void AddExtents(ref Extents3d e) { e.AddPoint(A); e.AddPoint(B); }
    }

    internal sealed class ArcSeg : Seg
    {
        public readonly Point3d C; public readonly double R, A0, Sweep, Z0, Z1; // Sweep > 0: anticlockwise
        public ArcSeg(Point3d c, double r, double a0, double sweep, double z0, double z1) { C = c; R = r; A0 = a0; Sweep = sweep; Z0 = z0; Z1 = z1; }
        /// <summary>The arc from a to b whose bulge is tan(sweep/4).</summary>
        public static Seg FromBulge(Point3d a, Point3d b, double bulge)
        {
            if (Math.Abs(bulge) < 1e-12 || (a.X == b.X && a.Y == b.Y)) return new LineSeg(a, b);
            double dx = b.X - a.X, dy = b.Y - a.Y, k = (1 - bulge * bulge) / (4 * bulge);
            var c = new Point3d((a.X + b.X) / 2 - dy * k, (a.Y + b.Y) / 2 + dx * k, a.Z);
            double r = Math.Sqrt((a.X - c.X) * (a.X - c.X) + (a.Y - c.Y) * (a.Y - c.Y));
            return new ArcSeg(c, r, Math.Atan2(a.Y - c.Y, a.X - c.X), 4 * Math.Atan(bulge), a.Z, b.Z);
        }
        public override Point3d Start => At(0);
        public override Point3d End => At(1);
        public override double Length => R * Math.Abs(Sweep);
        public override Point3d At(double t)
        {
            double a = A0 + Sweep * t;
            return new Point3d(C.X + R * Math.Cos(a), C.Y + R * Math.Sin(a), Z0 + (Z1 - Z0) * t);
        }
        /// <summary>t of the direction angle a (may lie outside [0,1]).</summary>
        public double TOfAngle(double a)
        {
            double d = (a - A0) * Math.Sign(Sweep);
            d %= 2 * Math.PI; if (d < 0) d += 2 * Math.PI;
            double t = d / Math.Abs(Sweep);
            if (t > 1) { double back = (2 * Math.PI - d) / Math.Abs(Sweep); if (back < t - 1) return -back; }
            return t;
        }
        public override double Closest(Point3d p, bool extend)
        {
            if (p.X == C.X && p.Y == C.Y) return 0;
            double t = TOfAngle(Math.Atan2(p.Y - C.Y, p.X - C.X));
            if (extend || (t >= 0 && t <= 1)) return t;
            return At(0).DistanceTo(p) <= At(1).DistanceTo(p) ? 0 : 1;
        }
        public override double AreaTerm
        {
            get
            {
                var a = Start; var b = End;
                return (a.X * b.Y - b.X * a.Y) / 2 + R * R * (Sweep - Math.Sin(Sweep)) / 2;
            }
        }
        public override void AddExtents(ref Extents3d e)
        {
            e.AddPoint(Start); e.AddPoint(End);
            for (int q = -8; q <= 8; q++)
            {
                double t = (q * Math.PI / 2 - A0) / Sweep;
                if (t > 0 && t < 1) e.AddPoint(At(t));
            }
        }
    }

    /// <summary>A curve made of pieces; the parameter runs piece by piece (piece index + fraction) unless a subclass maps it.</summary>
    public abstract class Curve : Entity
    {
        internal abstract List<Seg> Segs();
        internal virtual double ParamOf(int seg, double t) => seg + t;
        internal virtual void SegOf(double param, out int seg, out double t)
        {
            int n = Segs().Count;
            seg = (int)Math.Floor(param); if (seg >= n) seg = n - 1; if (seg < 0) seg = 0;
            t = param - seg;
        }
        public virtual bool Closed { get => false; set { } }
        public virtual Point3d StartPoint { get { var s = Segs(); return s.Count == 0 ? Point3d.Origin : s[0].Start; } set { throw new Exception(ErrorStatus.NotApplicable); } }
        public virtual Point3d EndPoint { get { var s = Segs(); return s.Count == 0 ? Point3d.Origin : s[s.Count - 1].End; } set { throw new Exception(ErrorStatus.NotApplicable); } }
        public double StartParam => ParamOf(0, 0);
        public double EndParam { get { int n = Segs().Count; return n == 0 ? 0 : ParamOf(n - 1, 1); } }
        public virtual Vector3d Normal { get; set; } = Vector3d.ZAxis;

        double TotalLength() { double l = 0; foreach (var s in Segs()) l += s.Length; return l; }
        public virtual double Length => TotalLength();

        void CheckParam(double p)
        {
            double tol = 1e-9 * Math.Max(1, Math.Abs(EndParam));
            if (p < StartParam - tol || p > EndParam + tol) throw new Exception(ErrorStatus.InvalidInput, "parameter out of range");
        }
        public Point3d GetPointAtParameter(double value)
        {
            CheckParam(value);
            SegOf(value, out int i, out double t);
            return Segs()[i].At(t);
        }
        public double GetParameterAtPoint(Point3d point)
        {
            Nearest(point, false, out int i, out double t, out var q);
            if (q.DistanceTo(point) > 1e-6 * Math.Max(1, point.GetAsVector().Length) + 1e-8) throw new Exception(ErrorStatus.InvalidInput, "point not on curve");
            return ParamOf(i, t);
        }
        public double GetParameterAtDistance(double dist)
        {
            var s = Segs(); double d = dist;
            if (dist < -1e-9 || dist > TotalLength() + 1e-9) throw new Exception(ErrorStatus.InvalidInput, "distance out of range");
            for (int k = 0; k < s.Count; k++)
            {
                double l = s[k].Length;
                if (d <= l || k == s.Count - 1) return ParamOf(k, l == 0 ? 0 : Math.Max(0, Math.Min(1, d / l)));
                d -= l;
            }
            return StartParam;
        }
        public Point3d GetPointAtDist(double value) => GetPointAtParameter(GetParameterAtDistance(value));

        internal void Nearest(Point3d p, bool extend, out int seg, out double t, out Point3d q)
        {
            var s = Segs(); seg = 0; t = 0; q = s.Count > 0 ? s[0].Start : Point3d.Origin; double best = double.MaxValue;
            for (int k = 0; k < s.Count; k++)
            {
                bool ext = extend && ExtendsAt(k, s.Count);
                double tt = s[k].Closest(p, ext);
                if (ext && !(s[k] is ArcSeg) && s.Count > 1) tt = k == 0 ? Math.Min(tt, 1) : Math.Max(tt, 0);
                var qq = s[k].At(tt); double d = qq.DistanceTo(p);
                if (d < best) { best = d; seg = k; t = tt; q = qq; }
            }
        }
        /// <summary>Whether piece k may be extended (a single line or arc, or the open ends of a path).</summary>
        internal virtual bool ExtendsAt(int k, int n) => !Closed && (n == 1 || k == 0 || k == n - 1);
        public Point3d GetClosestPointTo(Point3d givenPoint, bool extend) { Nearest(givenPoint, extend, out _, out _, out var q); return q; }


        /// <summary>The enclosed area (an open curve is taken as closed by its chord).</summary>
        public virtual double Area
        {
            get
            {
                double a = 0; var s = Segs();
                foreach (var x in s) a += x.AreaTerm;
                if (s.Count > 0) a += new LineSeg(s[s.Count - 1].End, s[0].Start).AreaTerm;
                return Math.Abs(a);
            }
        }
        internal override void AddExtents(ref Extents3d e) { foreach (var s in Segs()) s.AddExtents(ref e); }
        internal override IEnumerable<Point3d> GripPoints() { var s = Segs(); foreach (var x in s) yield return x.Start; if (s.Count > 0 && !Closed) yield return s[s.Count - 1].End; }
        public virtual void ReverseCurve() { throw new Exception(ErrorStatus.NotApplicable); }
    }

    public class Line : Curve
    {
        internal const string DxfTypeName = "LINE";
        Point3d a, b;
        public Line() { }
        public Line(Point3d pointer1, Point3d pointer2) { a = pointer1; b = pointer2; }
        public override Point3d StartPoint { get => a; set => a = value; }
        public override Point3d EndPoint { get => b; set => b = value; }
        public Vector3d Delta => b - a;
        public double Angle { get { double x = Math.Atan2(b.Y - a.Y, b.X - a.X); return x < 0 ? x + 2 * Math.PI : x; } }
        public double Thickness { get; set; }
        internal override List<Seg> Segs() => new List<Seg> { new LineSeg(a, b) };
        internal override double ParamOf(int seg, double t) => t * a.DistanceTo(b);
        internal override void SegOf(double param, out int seg, out double t) { seg = 0; double l = a.DistanceTo(b); t = l == 0 ? 0 : param / l; }
        internal override bool ExtendsAt(int k, int n) => true;
        public override void TransformBy(Matrix3d m) { a = a.TransformBy(m); b = b.TransformBy(m); }
        public override void ReverseCurve() { var t = a; a = b; b = t; }
        public override void Explode(DBObjectCollection entitySet) => entitySet.Add((Line)Clone());
        public override string Describe() => "from " + F(a) + " to " + F(b) + " length " + F(Length);
    }

    public class Circle : Curve
    {
        internal const string DxfTypeName = "CIRCLE";
        public Circle() { }
        public Circle(Point3d center, Vector3d normal, double radius) { Center = center; Normal = normal; Radius = radius; }
        public Point3d Center { get; set; }
        public double Radius { get; set; }
        public double Diameter { get => 2 * Radius; set => Radius = value / 2; }
        public double Thickness { get; set; }
        public override bool Closed { get => true; set { } }
        /// <summary>
        /// Normal is not used, so a circle always lies in a plane parallel to XY at the centre's Z.
        /// The host's Circle lies in the plane through its centre at right angles to its normal.
        /// </summary>
        internal override List<Seg> Segs() => new List<Seg> { new ArcSeg(Center, Radius, 0, 2 * Math.PI, Center.Z, Center.Z) };
        internal override double ParamOf(int seg, double t) => t * 2 * Math.PI;
        internal override void SegOf(double param, out int seg, out double t) { seg = 0; t = param / (2 * Math.PI); }
        internal override bool ExtendsAt(int k, int n) => false;
        public override double Area => Math.PI * Radius * Radius;
        /// <summary>
        /// Only the centre is moved and the radius scaled by ScaleFactor, and Normal stays as it
        /// was. The host's Circle transforms its normal too, so a rotation out of the XY plane
        /// tilts the circle there but not here.
        /// </summary>
        public override void TransformBy(Matrix3d m) { var s = m.ScaleFactor; Center = Center.TransformBy(m); Radius *= s; }
        internal override IEnumerable<Point3d> GripPoints() { yield return Center; }
        public override string Describe() => "centre " + F(Center) + " radius " + F(Radius);
    }

    public class Arc : Curve
    {
        internal const string DxfTypeName = "ARC";
        double start, end;
        public Arc() { }
        public Arc(Point3d center, double radius, double startAngle, double endAngle) { Center = center; Radius = radius; StartAngle = startAngle; EndAngle = endAngle; }
        public Arc(Point3d center, Vector3d normal, double radius, double startAngle, double endAngle) : this(center, radius, startAngle, endAngle) { Normal = normal; }
        public Point3d Center { get; set; }
        public double Radius { get; set; }
        static double Norm(double a) { a %= 2 * Math.PI; return a < 0 ? a + 2 * Math.PI : a; }
        public double StartAngle { get => start; set => start = Norm(value); }
        public double EndAngle { get => end; set => end = Norm(value); }
        /// <summary>The anticlockwise sweep from start to end angle, in (0, 2 pi].</summary>
        public double TotalAngle { get { double s = end - start; if (s <= 0) s += 2 * Math.PI; return s; } }
        public double Thickness { get; set; }
        public override Point3d StartPoint { get => new Point3d(Center.X + Radius * Math.Cos(start), Center.Y + Radius * Math.Sin(start), Center.Z); set { } }
        public override Point3d EndPoint { get => new Point3d(Center.X + Radius * Math.Cos(end), Center.Y + Radius * Math.Sin(end), Center.Z); set { } }
        /// <summary>
        /// As with Circle, Normal is ignored: the angles are measured in plan around the centre,
        /// not in the plane of the arc's normal as in the host.
        /// </summary>
        internal override List<Seg> Segs() => new List<Seg> { new ArcSeg(Center, Radius, start, TotalAngle, Center.Z, Center.Z) };
        internal override double ParamOf(int seg, double t) => start + t * TotalAngle;
        internal override void SegOf(double param, out int seg, out double t) { seg = 0; t = (param - start) / TotalAngle; }
        internal override bool ExtendsAt(int k, int n) => true;
        public override void TransformBy(Matrix3d m)
        {
            var s = m.ScaleFactor;
            bool mirrored = (Vector3d.XAxis.TransformBy(m).CrossProduct(Vector3d.YAxis.TransformBy(m))).Z < 0;
            var sp = StartPoint.TransformBy(m); var ep = EndPoint.TransformBy(m);
            Center = Center.TransformBy(m); Radius *= s;
            if (mirrored) { var t = sp; sp = ep; ep = t; }
            StartAngle = Math.Atan2(sp.Y - Center.Y, sp.X - Center.X);
            EndAngle = Math.Atan2(ep.Y - Center.Y, ep.X - Center.X);
        }
        public override void Explode(DBObjectCollection entitySet) => entitySet.Add((Arc)Clone());
        internal override IEnumerable<Point3d> GripPoints() { yield return StartPoint; yield return GetPointAtParameter(start + TotalAngle / 2); yield return EndPoint; }
        public override string Describe() => "centre " + F(Center) + " radius " + F(Radius) + " angles " + F(start) + " to " + F(end);
    }

    public class Ellipse : Curve
    {
        internal const string DxfTypeName = "ELLIPSE";
        public Ellipse() { }
        public Ellipse(Point3d center, Vector3d unitNormal, Vector3d majorAxis, double radiusRatio, double startAngle, double endAngle)
        { Center = center; Normal = unitNormal; MajorAxis = majorAxis; RadiusRatio = radiusRatio; StartAngle = startAngle; EndAngle = endAngle; }
        public Point3d Center { get; set; }
        public Vector3d MajorAxis { get; set; } = Vector3d.XAxis;
        public Vector3d MinorAxis => Normal.CrossProduct(MajorAxis).GetNormal() * (MajorAxis.Length * RadiusRatio);
        public double RadiusRatio { get; set; } = 1;
        public double MajorRadius => MajorAxis.Length;
        public double MinorRadius => MajorAxis.Length * RadiusRatio;
        public double StartAngle { get; set; }
        public double EndAngle { get; set; } = 2 * Math.PI;
        double Sweep { get { double s = EndAngle - StartAngle; while (s <= 0) s += 2 * Math.PI; while (s > 2 * Math.PI + 1e-12) s -= 2 * Math.PI; return s; } }
        public override bool Closed { get => Math.Abs(Sweep - 2 * Math.PI) < 1e-9; set { } }
        Point3d At(double a) => Center + MajorAxis * Math.Cos(a) + MinorAxis * Math.Sin(a);
        const int N = 128; // the ellipse is measured as N chords
        /// <summary>
        /// StartAngle and EndAngle serve directly as the parameter of At, and the curve is replaced
        /// by N chords. So points between chord ends, lengths, areas and closest points are only
        /// approximate. The host's Ellipse keeps its start and end angles apart from its start and
        /// end parameters and works on the exact curve.
        /// </summary>
        internal override List<Seg> Segs()
        {
            var r = new List<Seg>(); double sw = Sweep;
            for (int i = 0; i < N; i++) r.Add(new LineSeg(At(StartAngle + sw * i / N), At(StartAngle + sw * (i + 1) / N)));
            return r;
        }
        /// <summary>
        /// A parameter p maps to chord (p - StartAngle) / Sweep * N. For a full ellipse starting at
        /// 0, p = pi gives u = 64, so SegOf picks chord 64 at t = 0 and the point is exactly
        /// At(pi). Any p between two chord ends instead gives a point on the chord, just inside the
        /// true ellipse.
        /// </summary>
        internal override double ParamOf(int seg, double t) => StartAngle + Sweep * (seg + t) / N;
        internal override void SegOf(double param, out int seg, out double t) { double u = (param - StartAngle) / Sweep * N; seg = Math.Max(0, Math.Min(N - 1, (int)Math.Floor(u))); t = u - seg; }
        public override void TransformBy(Matrix3d m) { Center = Center.TransformBy(m); MajorAxis = MajorAxis.TransformBy(m); Normal = Normal.TransformBy(m).GetNormal(); }
        public override string Describe() => "centre " + F(Center) + " major " + F(MajorRadius) + " minor " + F(MinorRadius);
    }

    /// <summary>A lightweight polyline: 2-D vertices with bulges and widths at one elevation.</summary>
    public class Polyline : Curve
    {
        internal const string DxfTypeName = "LWPOLYLINE";
        [Serializable] internal struct V { public Point2d P; public double Bulge, Sw, Ew; }
        internal List<V> vs = new List<V>();
        bool closed;
        public Polyline() { }
        public Polyline(int vertices) { }
        public override bool Closed { get => closed; set => closed = value; }
        public double Elevation { get; set; }
        public double Thickness { get; set; }
        public bool Plinegen { get; set; }
        public double ConstantWidth
        {
            get => vs.Count == 0 ? 0 : vs[0].Sw;
            set { for (int i = 0; i < vs.Count; i++) { var v = vs[i]; v.Sw = v.Ew = value; vs[i] = v; } }
        }
        public int NumberOfVertices => vs.Count;
        void Check(int index) { if (index < 0 || index >= vs.Count) throw new Exception(ErrorStatus.InvalidIndex, "vertex " + index); }
        public void AddVertexAt(int index, Point2d pt, double bulge, double startWidth, double endWidth)
        {
            if (index < 0 || index > vs.Count) throw new Exception(ErrorStatus.InvalidIndex, "vertex " + index);
            vs.Insert(index, new V { P = pt, Bulge = bulge, Sw = startWidth, Ew = endWidth });
        }
        public Point2d GetPoint2dAt(int index) { Check(index); return vs[index].P; }
        public Point3d GetPoint3dAt(int index) { Check(index); return new Point3d(vs[index].P.X, vs[index].P.Y, Elevation); }
        public void SetPointAt(int index, Point2d pt) { Check(index); var v = vs[index]; v.P = pt; vs[index] = v; }
        public double GetBulgeAt(int index) { Check(index); return vs[index].Bulge; }
        public void SetBulgeAt(int index, double bulge) { Check(index); var v = vs[index]; v.Bulge = bulge; vs[index] = v; }
        public void SetStartWidthAt(int index, double startWidth) { Check(index); var v = vs[index]; v.Sw = startWidth; vs[index] = v; }
        public void SetEndWidthAt(int index, double endWidth) { Check(index); var v = vs[index]; v.Ew = endWidth; vs[index] = v; }
        public double GetStartWidthAt(int index) { Check(index); return vs[index].Sw; }
        public double GetEndWidthAt(int index) { Check(index); return vs[index].Ew; }
        /// <summary>Keeps the first numVerts vertices (all of them when reuse is false: none).</summary>
        public void Reset(bool reuse, int vertices) { if (!reuse) vs.Clear(); else if (vertices < vs.Count) vs.RemoveRange(vertices, vs.Count - vertices); }
        /// <summary>
        /// Vertices are placed at (X, Y, Elevation) in world coordinates without consulting Normal.
        /// The host's Polyline holds its vertices and elevation in the coordinate system of its
        /// normal, so the two agree only while the normal is the Z axis.
        /// </summary>
        internal override List<Seg> Segs()
        {
            var r = new List<Seg>(); int n = vs.Count;
            for (int i = 0; i < (closed ? n : n - 1); i++)
            {
                var a = vs[i]; var b = vs[(i + 1) % n];
                r.Add(ArcSeg.FromBulge(new Point3d(a.P.X, a.P.Y, Elevation), new Point3d(b.P.X, b.P.Y, Elevation), a.Bulge));
            }
            return r;
        }
        public override Point3d StartPoint { get => vs.Count == 0 ? Point3d.Origin : GetPoint3dAt(0); set { } }
        public override Point3d EndPoint { get => vs.Count == 0 ? Point3d.Origin : closed ? GetPoint3dAt(0) : GetPoint3dAt(vs.Count - 1); set { } }
        public override void TransformBy(Matrix3d m)
        {
            bool mirrored = (Vector3d.XAxis.TransformBy(m).CrossProduct(Vector3d.YAxis.TransformBy(m))).Z < 0;
            double z = Elevation;
            for (int i = 0; i < vs.Count; i++)
            {
                var v = vs[i]; var p = new Point3d(v.P.X, v.P.Y, Elevation).TransformBy(m);
                v.P = new Point2d(p.X, p.Y); if (mirrored) v.Bulge = -v.Bulge; z = p.Z; vs[i] = v;
            }
            Elevation = z;
        }
        public override void ReverseCurve()
        {
            int n = vs.Count; if (n < 2) return;
            var old = new List<V>(vs); vs.Clear();
            for (int i = n - 1; i >= 0; i--)
            {
                var v = old[i];
                int prev = (i - 1 + n) % n;
                v.Bulge = (i > 0 || closed) ? -old[prev].Bulge : 0;
                double sw = (i > 0 || closed) ? old[prev].Ew : 0, ew = (i > 0 || closed) ? old[prev].Sw : 0;
                v.Sw = sw; v.Ew = ew; vs.Add(v);
            }
        }
        public override void Explode(DBObjectCollection entitySet)
        {
            foreach (var s in Segs())
            {
                Entity e;
                if (s is ArcSeg a)
                {
                    double st = a.Sweep > 0 ? a.A0 : a.A0 + a.Sweep, en = a.Sweep > 0 ? a.A0 + a.Sweep : a.A0;
                    e = new Arc(a.C, a.R, st, en);
                }
                else e = new Line(s.Start, s.End);
                e.CopyPropertiesFrom(this); entitySet.Add(e);
            }
        }
        internal override void SubMoveGripPointsAt(GripDataCollection grips, Vector3d offset)
        {
            foreach (var g in grips)
                for (int i = 0; i < vs.Count; i++)
                    if (GetPoint3dAt(i).DistanceTo(g.GripPoint) < 1e-9) { var v = vs[i]; v.P = new Point2d(v.P.X + offset.X, v.P.Y + offset.Y); vs[i] = v; }
        }
        protected override void DeepCopyParts() { vs = new List<V>(vs); }
        public override string Describe()
        {
            var sb = new System.Text.StringBuilder((closed ? "closed" : "open") + " elevation " + F(Elevation) + " vertices");
            foreach (var v in vs) sb.Append(" " + F(v.P.X) + "," + F(v.P.Y) + (v.Bulge != 0 ? "(b" + F(v.Bulge) + ")" : ""));
            return sb.Append(" length " + F(Length)).ToString();
        }
    }

    public class Vertex2d : Entity
    {
        internal const string DxfTypeName = "VERTEX";
        public Vertex2d() { }
        /// <summary>
        /// The tangent argument is dropped and there is no Tangent property, unlike the host's
        /// Vertex2d, which stores the tangent it is given.
        /// </summary>
        public Vertex2d(Point3d position, double bulge, double startWidth, double endWidth, double tangent) { Position = position; Bulge = bulge; StartWidth = startWidth; EndWidth = endWidth; }
        public Point3d Position { get; set; }
        public double Bulge { get; set; }
        public double StartWidth { get; set; }
        public double EndWidth { get; set; }
        public override void TransformBy(Matrix3d m) { Position = Position.TransformBy(m); }
    }

    public class PolylineVertex3d : Entity
    {
        internal const string DxfTypeName = "VERTEX";
        public PolylineVertex3d() { }
        public PolylineVertex3d(Point3d position) { Position = position; }
        public Point3d Position { get; set; }
        public override void TransformBy(Matrix3d m) { Position = Position.TransformBy(m); }
    }

    /// <summary>Base of the polylines whose vertices are objects of their own (owned by the polyline).</summary>
    public abstract class VertexPolyline : Curve, IEnumerable<ObjectId>
    {
        internal List<Entity> verts = new List<Entity>();
        bool closed;
        public override bool Closed { get => closed; set => closed = value; }
        internal abstract Point3d Pos(Entity v);
        internal virtual double BulgeOf(Entity v) => 0;
        internal override List<Seg> Segs()
        {
            var r = new List<Seg>(); int n = verts.Count;
            for (int i = 0; i < (closed ? n : n - 1); i++) r.Add(ArcSeg.FromBulge(Pos(verts[i]), Pos(verts[(i + 1) % n]), BulgeOf(verts[i])));
            return r;
        }
        internal ObjectId AppendVertexCore(Entity v)
        {
            verts.Add(v);
            return Database != null ? Database.AddObject(v, this) : ObjectId.Null;
        }
        /// <summary>On joining a drawing the vertices join too (owned by the polyline).</summary>
        internal void AdoptVertices() { foreach (var v in verts) if (v.Database == null) Database.AddObject(v, this); }
        public IEnumerator<ObjectId> GetEnumerator() { foreach (var v in verts) if (!v.IsErased) yield return v.ObjectId; }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();
        public override void TransformBy(Matrix3d m) { foreach (var v in verts) v.TransformBy(m); }
        public override void ReverseCurve() { verts.Reverse(); }
        protected override void DeepCopyParts() { var old = verts; verts = new List<Entity>(); foreach (var v in old) verts.Add((Entity)v.Clone()); }
        public override void Explode(DBObjectCollection entitySet)
        {
            foreach (var s in Segs())
            {
                Entity e = s is ArcSeg a ? (Entity)new Arc(a.C, a.R, a.Sweep > 0 ? a.A0 : a.A0 + a.Sweep, a.Sweep > 0 ? a.A0 + a.Sweep : a.A0) : new Line(s.Start, s.End);
                e.CopyPropertiesFrom(this); entitySet.Add(e);
            }
        }
        public override string Describe()
        {
            var sb = new System.Text.StringBuilder((closed ? "closed" : "open") + " vertices");
            foreach (var v in verts) sb.Append(" " + F(Pos(v)));
            return sb.Append(" length " + F(Length)).ToString();
        }
    }

    public class Polyline3d : VertexPolyline
    {
        internal const string DxfTypeName = "POLYLINE";
        public Polyline3d() { }
        public Polyline3d(Poly3dType type, Point3dCollection vertices, bool closed)
        {
            PolyType = type; Closed = closed;
            foreach (var p in vertices) verts.Add(new PolylineVertex3d(p));
        }
        public Poly3dType PolyType { get; set; }
        internal override Point3d Pos(Entity v) => ((PolylineVertex3d)v).Position;
        public ObjectId AppendVertex(PolylineVertex3d vertexToAppend) => AppendVertexCore(vertexToAppend);
        internal override void OnAddedToDatabase() => AdoptVertices();
    }

    public class Polyline2d : VertexPolyline
    {
        internal const string DxfTypeName = "POLYLINE";
        public Polyline2d() { }
        public Polyline2d(Poly2dType type, Point3dCollection vertices, double elevation, bool closed, double startWidth, double endWidth, DoubleCollection bulges)
        {
            PolyType = type; Closed = closed; Elevation = elevation;
            for (int i = 0; i < vertices.Count; i++)
                verts.Add(new Vertex2d(new Point3d(vertices[i].X, vertices[i].Y, elevation), bulges != null && i < bulges.Count ? bulges[i] : 0, startWidth, endWidth, 0));
        }
        public Poly2dType PolyType { get; set; }
        public double Elevation { get; set; }
        internal override Point3d Pos(Entity v) { var p = ((Vertex2d)v).Position; return new Point3d(p.X, p.Y, Elevation); }
        internal override double BulgeOf(Entity v) => ((Vertex2d)v).Bulge;
        public ObjectId AppendVertex(Vertex2d vertexToAppend) => AppendVertexCore(vertexToAppend);
        internal override void OnAddedToDatabase() => AdoptVertices();
    }

    /// <summary>Where two entities cross, in plan; Z taken from the first entity.</summary>
    internal static class Intersections
    {
        internal static void Find(Entity a, Entity b, Intersect how, Point3dCollection points)
        {
            bool extA = how == Intersect.ExtendThis || how == Intersect.ExtendBoth;
            bool extB = how == Intersect.ExtendArgument || how == Intersect.ExtendBoth;
            var sa = a.IntersectSegs(); var sb = b.IntersectSegs();
            var found = new List<Point3d>();
            for (int i = 0; i < sa.Count; i++)
                for (int j = 0; j < sb.Count; j++)
                {
                    bool ea = extA && a is Curve ca && ca.ExtendsAt(i, sa.Count);
                    bool eb = extB && b is Curve cb && cb.ExtendsAt(j, sb.Count);
                    foreach (var p in Cross(sa[i], sb[j], ea, eb))
                        if (!found.Exists(q => Math.Abs(q.X - p.X) < 1e-9 && Math.Abs(q.Y - p.Y) < 1e-9)) found.Add(p);
                }
            foreach (var p in found) points.Add(p);
        }

        static bool InRange(double t, bool ext) => ext || (t >= -1e-9 && t <= 1 + 1e-9);

        static IEnumerable<Point3d> Cross(Seg s, Seg t, bool es, bool et)
        {
            if (s is LineSeg l1 && t is LineSeg l2)
            {
                double dx1 = l1.B.X - l1.A.X, dy1 = l1.B.Y - l1.A.Y, dx2 = l2.B.X - l2.A.X, dy2 = l2.B.Y - l2.A.Y;
                double den = dx1 * dy2 - dy1 * dx2;
                if (Math.Abs(den) < 1e-14 * Math.Max(1, Math.Abs(dx1 * dy2) + Math.Abs(dy1 * dx2))) yield break;
                double u = ((l2.A.X - l1.A.X) * dy2 - (l2.A.Y - l1.A.Y) * dx2) / den;
                double v = ((l2.A.X - l1.A.X) * dy1 - (l2.A.Y - l1.A.Y) * dx1) / den;
                if (InRange(u, es) && InRange(v, et)) yield return l1.At(u);
            }
            else if (s is LineSeg l && t is ArcSeg a)
            {
                foreach (var p in LineArc(l, a, es, et, true)) yield return p;
            }
            else if (s is ArcSeg a2 && t is LineSeg l3)
            {
                foreach (var p in LineArc(l3, a2, et, es, false)) yield return p;
            }
            else
            {
                var c1 = (ArcSeg)s; var c2 = (ArcSeg)t;
                double dx = c2.C.X - c1.C.X, dy = c2.C.Y - c1.C.Y, d = Math.Sqrt(dx * dx + dy * dy);
                if (d < 1e-12 || d > c1.R + c2.R + 1e-9 || d < Math.Abs(c1.R - c2.R) - 1e-9) yield break;
                double x = (d * d + c1.R * c1.R - c2.R * c2.R) / (2 * d), h2 = c1.R * c1.R - x * x, h = h2 > 0 ? Math.Sqrt(h2) : 0;
                foreach (var sg in h == 0 ? new[] { 0.0 } : new[] { 1.0, -1.0 })
                {
                    double px = c1.C.X + x * dx / d - sg * h * dy / d, py = c1.C.Y + x * dy / d + sg * h * dx / d;
                    double t1 = c1.TOfAngle(Math.Atan2(py - c1.C.Y, px - c1.C.X)), t2 = c2.TOfAngle(Math.Atan2(py - c2.C.Y, px - c2.C.X));
                    if (InRange(t1, es) && InRange(t2, et)) yield return new Point3d(px, py, c1.Z0 + (c1.Z1 - c1.Z0) * Math.Max(0, Math.Min(1, t1)));
                }
            }
        }

        static IEnumerable<Point3d> LineArc(LineSeg l, ArcSeg a, bool el, bool ea, bool zFromLine)
        {
            double dx = l.B.X - l.A.X, dy = l.B.Y - l.A.Y, fx = l.A.X - a.C.X, fy = l.A.Y - a.C.Y;
            double A = dx * dx + dy * dy, B = 2 * (fx * dx + fy * dy), C = fx * fx + fy * fy - a.R * a.R;
            if (A == 0) yield break;
            double disc = B * B - 4 * A * C;
            if (disc < -1e-9 * A * a.R * a.R) yield break;
            disc = Math.Max(0, disc);
            var ts = disc == 0 ? new[] { -B / (2 * A) } : new[] { (-B - Math.Sqrt(disc)) / (2 * A), (-B + Math.Sqrt(disc)) / (2 * A) };
            foreach (var u in ts)
            {
                var p = l.At(u);
                double ta = a.TOfAngle(Math.Atan2(p.Y - a.C.Y, p.X - a.C.X));
                if (InRange(u, el) && InRange(ta, ea)) yield return zFromLine ? p : a.At(Math.Max(0, Math.Min(1, ta)));
            }
        }
    }
}
