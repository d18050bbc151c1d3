// Stands in for devDept.Geometry of the Eyeshot library (points, vectors, planes, triangles, helpers), not to be had here.
using System;
using System.Collections.Generic;

namespace devDept.Geometry
{
    public class Point2D
    {
        public double X, Y;
        public Point2D() { }
        public Point2D(double x, double y) { X = x; Y = y; }
        // The designer passes a third value (0) that a 2-D point does not keep.
        public Point2D(double x, double y, double z) : this(x, y) { }
    }

    public class Point3D : Point2D
    {
        public double Z;
        public Point3D() { }
        public Point3D(double x, double y) : base(x, y) { }
        public Point3D(double x, double y, double z) : base(x, y) { Z = z; }

        // 0, 1, 2 are X, Y, Z.
        public double this[int index]
        {
            get { return index == 0 ? X : index == 1 ? Y : Z; }
            set { if (index == 0) X = value; else if (index == 1) Y = value; else Z = value; }
        }

        internal Point3D Clone() { return new Point3D(X, Y, Z); }

        // Hands the point to GL as a vertex.
        public void DrawGL() { OpenGL.gl.Vertex3d(X, Y, Z); }
    }

    public class Vector3D
    {
        public double X, Y, Z;
        public Vector3D() { }
        public Vector3D(double x, double y) { X = x; Y = y; }
        public Vector3D(double x, double y, double z) { X = x; Y = y; Z = z; }

        public static Vector3D AxisZ { get { return new Vector3D(0, 0, 1); } }
        public double Length { get { return Math.Sqrt(X * X + Y * Y + Z * Z); } }

        public static Vector3D Cross(Vector3D a, Vector3D b)
        {
            return new Vector3D(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X);
        }
        public static double Dot(Vector3D a, Vector3D b) { return a.X * b.X + a.Y * b.Y + a.Z * b.Z; }
        // The vector from b to a.
        public static Vector3D Subtract(Point3D a, Point3D b) { return new Vector3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z); }
        public static Vector3D operator -(Vector3D a, Vector3D b) { return new Vector3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z); }

        internal Vector3D Unit() { double l = Length; return new Vector3D(X / l, Y / l, Z / l); }
    }

    public class Plane
    {
        public Point3D Origin;
        public Vector3D AxisZ;

        public static Plane XY { get { return new Plane(new Point3D(0, 0, 0), new Vector3D(0, 0, 1)); } }

        public Plane(Point3D origin, Vector3D normal) { Origin = origin; AxisZ = normal.Unit(); }

        // Through origin, xPoint and yPoint.
        public Plane(Point3D origin, Point3D xPoint, Point3D yPoint)
            : this(origin, Vector3D.Cross(Vector3D.Subtract(xPoint, origin), Vector3D.Subtract(yPoint, origin))) { }
    }

    public class Segment2D
    {
        public Point2D P0, P1;
        public Segment2D(Point2D p0, Point2D p1) { P0 = p0; P1 = p1; }

        // Where the infinite lines through the two segments cross; false when they are parallel.
        public static bool IntersectionLine(Segment2D a, Segment2D b, out Point2D intersection)
        {
            intersection = null;
            double dax = a.P1.X - a.P0.X, day = a.P1.Y - a.P0.Y, dbx = b.P1.X - b.P0.X, dby = b.P1.Y - b.P0.Y;
            double den = dax * dby - day * dbx;
            if (Math.Abs(den) < 1e-12) return false;
            double t = ((b.P0.X - a.P0.X) * dby - (b.P0.Y - a.P0.Y) * dbx) / den;
            intersection = new Point2D(a.P0.X + t * dax, a.P0.Y + t * day);
            return true;
        }
    }

    public class IndexTriangle
    {
        public int V1, V2, V3;
        public IndexTriangle() { }
        public IndexTriangle(int v1, int v2, int v3) { V1 = v1; V2 = v2; V3 = v3; }
    }

    public class Quaternion
    {
        public double X, Y, Z, W;
        public Quaternion(double x, double y, double z, double w) { X = x; Y = y; Z = z; W = w; }
    }

    public enum pointStatusType { Inside, Outside }

    public static class Utility
    {
        public static double DegToRad(double degrees) { return degrees * Math.PI / 180.0; }

        // True when (x, y) is inside the triangle or on its sides.
        public static bool PointInTriangle(double x, double y, double x1, double y1, double x2, double y2, double x3, double y3)
        {
            double d1 = (x - x2) * (y1 - y2) - (x1 - x2) * (y - y2);
            double d2 = (x - x3) * (y2 - y3) - (x2 - x3) * (y - y3);
            double d3 = (x - x1) * (y3 - y1) - (x3 - x1) * (y - y1);
            bool neg = d1 < 0 || d2 < 0 || d3 < 0, pos = d1 > 0 || d2 > 0 || d3 > 0;
            return !(neg && pos);
        }

        // Whether the point lies in the axis-aligned rectangle with corners c1 and c2 (sides included).
        public static pointStatusType PointInRectangle(Point2D p, Point2D c1, Point2D c2)
        {
            bool inX = p.X >= Math.Min(c1.X, c2.X) && p.X <= Math.Max(c1.X, c2.X), inY = p.Y >= Math.Min(c1.Y, c2.Y) && p.Y <= Math.Max(c1.Y, c2.Y);
            return inX && inY ? pointStatusType.Inside : pointStatusType.Outside;
        }

        // Joins points with equal coordinates (first one kept, order kept) and drops triangles
        // that lose a corner to the join.
        public static void CleanTriangles(IList<IndexTriangle> triangles, IList<Point3D> points, out List<IndexTriangle> cleanTriangles, out List<Point3D> cleanPoints)
        {
            var index = new Dictionary<Tuple<double, double, double>, int>();
            var map = new int[points.Count];
            var pts = new List<Point3D>();
            for (int i = 0; i < points.Count; i++)
            {
                var key = Tuple.Create(points[i].X, points[i].Y, points[i].Z);
                int k;
                if (!index.TryGetValue(key, out k)) { k = pts.Count; index[key] = k; pts.Add(points[i]); }
                map[i] = k;
            }
            var tris = new List<IndexTriangle>();
            foreach (var t in triangles)
            {
                int a = map[t.V1], b = map[t.V2], c = map[t.V3];
                if (a != b && b != c && a != c) tris.Add(new IndexTriangle(a, b, c));
            }
            cleanTriangles = tris;
            cleanPoints = pts;
        }
    }
}
