// Stand-in for the CAD host's geometry library (namespace Teigha.Geometry): points, vectors, matrices, planes, extents.
using System;
using System.Collections.ObjectModel;

namespace Teigha.Geometry
{
    /// <summary>
    /// Points, vectors and plain value types for 2-D and 3-D geometry, with affine transforms held
    /// as row-major arrays (4x4 for 3-D, 3x3 for 2-D) that act on column vectors. Points and
    /// vectors transform by handing themselves to the matrix's Apply or ApplyVector. A matrix whose
    /// array is still null reads as the identity, so the struct's default value is the identity.
    /// Rotation about a centre is built as displacement, rotation, then the reverse displacement.
    /// Inverse uses Gauss-Jordan elimination with row pivoting and throws the host's InvalidInput
    /// exception for a singular matrix.
    /// </summary>
    public static class Tolerance
    {
        /// <summary>
        /// Here Global is a plain double constant. In the library, Tolerance is a struct and Global
        /// is a Tolerance value carrying separate EqualPoint and EqualVector tolerances, so code
        /// that reads those members will not compile against this stub.
        /// </summary>
        public const double Global = 1e-10;
    }

    [Serializable] public struct Point2d
    {
        public double X, Y;
        public Point2d(double x, double y) { X = x; Y = y; }
        public Point2d(double[] xy) { X = xy[0]; Y = xy[1]; }
        public static Point2d Origin => new Point2d(0, 0);
        public double this[int i] => i == 0 ? X : Y;
        public Point2d TransformBy(Matrix2d m) => m.Apply(this);
        public Vector2d GetVectorTo(Point2d p) => new Vector2d(p.X - X, p.Y - Y);
        public Vector2d GetAsVector() => new Vector2d(X, Y);
        public double[] ToArray() => new[] { X, Y };
        public static Point2d operator +(Point2d p, Vector2d v) => new Point2d(p.X + v.X, p.Y + v.Y);
        public static Point2d operator -(Point2d p, Vector2d v) => new Point2d(p.X - v.X, p.Y - v.Y);
        public static Vector2d operator -(Point2d a, Point2d b) => new Vector2d(a.X - b.X, a.Y - b.Y);
        /// <summary>
        /// This compares X and Y exactly. The library's operator compares within the global
        /// tolerance, so points that differ only by rounding are equal there but unequal here.
        /// </summary>
        public static bool operator ==(Point2d a, Point2d b) => a.X == b.X && a.Y == b.Y;
        public static bool operator !=(Point2d a, Point2d b) => !(a == b);
        public override bool Equals(object o) => o is Point2d p && p == this;
        public override int GetHashCode() => X.GetHashCode() ^ (Y.GetHashCode() * 31);
        public override string ToString() => "(" + X + "," + Y + ")";
    }

    [Serializable] public struct Vector2d
    {
        public double X, Y;
        public Vector2d(double x, double y) { X = x; Y = y; }
        public static Vector2d XAxis => new Vector2d(1, 0);
        public static Vector2d YAxis => new Vector2d(0, 1);
        public double Length => Math.Sqrt(X * X + Y * Y);
        public double Angle { get { double a = Math.Atan2(Y, X); return a < 0 ? a + 2 * Math.PI : a; } }
        public Vector2d GetNormal() { double l = Length; return new Vector2d(X / l, Y / l); }
        public double DotProduct(Vector2d v) => X * v.X + Y * v.Y;
        public Vector2d TransformBy(Matrix2d m) => m.ApplyVector(this);
        public static Vector2d operator *(double s, Vector2d v) => new Vector2d(s * v.X, s * v.Y);
        public static Vector2d operator *(Vector2d v, double s) => new Vector2d(s * v.X, s * v.Y);
        public static Vector2d operator +(Vector2d a, Vector2d b) => new Vector2d(a.X + b.X, a.Y + b.Y);
        public static Vector2d operator -(Vector2d a, Vector2d b) => new Vector2d(a.X - b.X, a.Y - b.Y);
        public static Vector2d operator -(Vector2d a) => new Vector2d(-a.X, -a.Y);
        public override string ToString() => "(" + X + "," + Y + ")";
    }

    [Serializable] public struct Point3d
    {
        public double X, Y, Z;
        public Point3d(double x, double y, double z) { X = x; Y = y; Z = z; }
        public Point3d(double[] xyz) { X = xyz[0]; Y = xyz[1]; Z = xyz.Length > 2 ? xyz[2] : 0; }
        public static Point3d Origin => new Point3d(0, 0, 0);
        public double this[int i] => i == 0 ? X : i == 1 ? Y : Z;
        /// <summary>The i-th coordinate (0 = X, 1 = Y, 2 = Z).</summary>
        public double Coordinate(int i) => this[i];
        public Point3d TransformBy(Matrix3d m) => m.Apply(this);
        public Vector3d GetVectorTo(Point3d p) => new Vector3d(p.X - X, p.Y - Y, p.Z - Z);
        public Vector3d GetAsVector() => new Vector3d(X, Y, Z);
        public double DistanceTo(Point3d p) => GetVectorTo(p).Length;
        public Point3d Add(Vector3d v) => this + v;
        public Point3d Subtract(Vector3d v) => this - v;
        public double[] ToArray() => new[] { X, Y, Z };
        public static Point3d operator +(Point3d p, Vector3d v) => new Point3d(p.X + v.X, p.Y + v.Y, p.Z + v.Z);
        public static Point3d operator -(Point3d p, Vector3d v) => new Point3d(p.X - v.X, p.Y - v.Y, p.Z - v.Z);
        public static Vector3d operator -(Point3d a, Point3d b) => new Vector3d(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        /// <summary>
        /// This compares all three coordinates exactly. The library's operator compares within the
        /// global tolerance, so a point computed through a transform and back may equal the
        /// original there but not here.
        /// </summary>
        public static bool operator ==(Point3d a, Point3d b) => a.X == b.X && a.Y == b.Y && a.Z == b.Z;
        public static bool operator !=(Point3d a, Point3d b) => !(a == b);
        public override bool Equals(object o) => o is Point3d p && p == this;
        public override int GetHashCode() => X.GetHashCode() ^ (Y.GetHashCode() * 31) ^ (Z.GetHashCode() * 17);
        public override string ToString() => "(" + X + "," + Y + "," + Z + ")";
    }

    [Serializable] public struct Vector3d
    {
        public double X, Y, Z;
        public Vector3d(double x, double y, double z) { X = x; Y = y; Z = z; }
        public Vector3d(double[] xyz) { X = xyz[0]; Y = xyz[1]; Z = xyz[2]; }
        public static Vector3d XAxis => new Vector3d(1, 0, 0);
        public static Vector3d YAxis => new Vector3d(0, 1, 0);
        public static Vector3d ZAxis => new Vector3d(0, 0, 1);
        public double this[int i] => i == 0 ? X : i == 1 ? Y : Z;
        public double Length => Math.Sqrt(X * X + Y * Y + Z * Z);
        public Vector3d GetNormal() { double l = Length; return l == 0 ? this : new Vector3d(X / l, Y / l, Z / l); }
        public double DotProduct(Vector3d v) => X * v.X + Y * v.Y + Z * v.Z;
        public Vector3d CrossProduct(Vector3d v) => new Vector3d(Y * v.Z - Z * v.Y, Z * v.X - X * v.Z, X * v.Y - Y * v.X);
        /// <summary>A unit vector at right angles to this one (by the arbitrary-axis rule).</summary>
        public Vector3d GetPerpendicularVector()
        {
            var n = GetNormal();
            var w = (Math.Abs(n.X) < 1.0 / 64 && Math.Abs(n.Y) < 1.0 / 64) ? YAxis.CrossProduct(n) : ZAxis.CrossProduct(n);
            return w.GetNormal();
        }
        public Vector3d MultiplyBy(double s) => this * s;
        public Vector3d TransformBy(Matrix3d m) => m.ApplyVector(this);
        public static Vector3d operator *(double s, Vector3d v) => new Vector3d(s * v.X, s * v.Y, s * v.Z);
        public static Vector3d operator *(Vector3d v, double s) => new Vector3d(s * v.X, s * v.Y, s * v.Z);
        public static Vector3d operator /(Vector3d v, double s) => new Vector3d(v.X / s, v.Y / s, v.Z / s);
        public static Vector3d operator +(Vector3d a, Vector3d b) => new Vector3d(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
        public static Vector3d operator -(Vector3d a, Vector3d b) => new Vector3d(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public static Vector3d operator -(Vector3d a) => new Vector3d(-a.X, -a.Y, -a.Z);
        public override string ToString() => "(" + X + "," + Y + "," + Z + ")";
    }

    [Serializable] public struct Scale3d
    {
        public double X, Y, Z;
        public Scale3d(double s) { X = Y = Z = s; }
        public Scale3d(double x, double y, double z) { X = x; Y = y; Z = z; }
    }

    [Serializable] public struct CoordinateSystem3d
    {
        public Point3d Origin;
        public Vector3d Xaxis, Yaxis, Zaxis;
        public CoordinateSystem3d(Point3d origin, Vector3d xAxis, Vector3d yAxis)
        {
            Origin = origin; Xaxis = xAxis; Yaxis = yAxis; Zaxis = xAxis.CrossProduct(yAxis).GetNormal();
        }
    }

    /// <summary>An affine 3-D transform as a 4x4 matrix acting on column vectors.</summary>
    [Serializable] public struct Matrix3d
    {
        double[] m; // row-major, 16 values; null means identity
        double[] M => m ?? (m = Id());
        static double[] Id() => new double[] { 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1 };
        public Matrix3d(double[] values) { m = (double[])values.Clone(); }
        public static Matrix3d Identity => new Matrix3d(Id());
        public double this[int row, int col] => M[row * 4 + col];
        public double[] ToArray() => (double[])M.Clone();

        internal Point3d Apply(Point3d p)
        {
            var a = M;
            return new Point3d(a[0] * p.X + a[1] * p.Y + a[2] * p.Z + a[3],
                               a[4] * p.X + a[5] * p.Y + a[6] * p.Z + a[7],
                               a[8] * p.X + a[9] * p.Y + a[10] * p.Z + a[11]);
        }
        internal Vector3d ApplyVector(Vector3d v)
        {
            var a = M;
            return new Vector3d(a[0] * v.X + a[1] * v.Y + a[2] * v.Z,
                                a[4] * v.X + a[5] * v.Y + a[6] * v.Z,
                                a[8] * v.X + a[9] * v.Y + a[10] * v.Z);
        }
        /// <summary>The factor by which lengths scale (uniform scale assumed).</summary>
        internal double ScaleFactor => ApplyVector(Vector3d.XAxis).Length;

        public static Matrix3d operator *(Matrix3d a, Matrix3d b)
        {
            var r = new double[16]; var x = a.M; var y = b.M;
            for (int i = 0; i < 4; i++)
                for (int j = 0; j < 4; j++)
                {
                    double s = 0;
                    for (int k = 0; k < 4; k++) s += x[i * 4 + k] * y[k * 4 + j];
                    r[i * 4 + j] = s;
                }
            return new Matrix3d(r);
        }
        public Matrix3d PreMultiplyBy(Matrix3d left) => left * this;

        public static Matrix3d Displacement(Vector3d v)
        {
            var r = Id(); r[3] = v.X; r[7] = v.Y; r[11] = v.Z; return new Matrix3d(r);
        }
        public static Matrix3d Scaling(double s, Point3d center)
        {
            return new Matrix3d(new double[] { s, 0, 0, center.X * (1 - s), 0, s, 0, center.Y * (1 - s), 0, 0, s, center.Z * (1 - s), 0, 0, 0, 1 });
        }
        /// <summary>Rotation by angle (radians, right-handed) about the axis through center.</summary>
        public static Matrix3d Rotation(double angle, Vector3d axis, Point3d center)
        {
            var u = axis.GetNormal(); double c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c;
            var r = new double[16];
            r[0] = t * u.X * u.X + c; r[1] = t * u.X * u.Y - s * u.Z; r[2] = t * u.X * u.Z + s * u.Y;
            r[4] = t * u.X * u.Y + s * u.Z; r[5] = t * u.Y * u.Y + c; r[6] = t * u.Y * u.Z - s * u.X;
            r[8] = t * u.X * u.Z - s * u.Y; r[9] = t * u.Y * u.Z + s * u.X; r[10] = t * u.Z * u.Z + c;
            r[15] = 1;
            return Displacement(center.GetAsVector()) * new Matrix3d(r) * Displacement(-center.GetAsVector());
        }
        static Matrix3d FromAxes(Point3d o, Vector3d x, Vector3d y, Vector3d z) =>
            new Matrix3d(new double[] { x.X, y.X, z.X, o.X, x.Y, y.Y, z.Y, o.Y, x.Z, y.Z, z.Z, o.Z, 0, 0, 0, 1 });
        /// <summary>Maps the coordinate system (fromOrigin, fromX..fromZ) onto (toOrigin, toX..toZ).</summary>
        public static Matrix3d AlignCoordinateSystem(Point3d fromOrigin, Vector3d fromXAxis, Vector3d fromYAxis, Vector3d fromZAxis,
                                                     Point3d toOrigin, Vector3d toXAxis, Vector3d toYAxis, Vector3d toZAxis)
        {
            return FromAxes(toOrigin, toXAxis, toYAxis, toZAxis) * FromAxes(fromOrigin, fromXAxis, fromYAxis, fromZAxis).Inverse();
        }
        /// <summary>From the plane's own coordinates (its axes by the arbitrary-axis rule) to world coordinates.</summary>
        public static Matrix3d PlaneToWorld(Vector3d normal) => PlaneToWorld(new Plane(Point3d.Origin, normal));
        public static Matrix3d PlaneToWorld(Plane plane)
        {
            var z = plane.Normal.GetNormal(); var x = plane.XAxis; var y = z.CrossProduct(x);
            return FromAxes(plane.PointOnPlane, x, y, z);
        }

        public CoordinateSystem3d CoordinateSystem3d =>
            new CoordinateSystem3d(Apply(Point3d.Origin), ApplyVector(Vector3d.XAxis), ApplyVector(Vector3d.YAxis))
            { Zaxis = ApplyVector(Vector3d.ZAxis) };

        public Matrix3d Inverse()
        {
            var a = (double[])M.Clone(); var inv = Id();
            for (int c = 0; c < 4; c++)
            {
                int p = c;
                for (int r = c + 1; r < 4; r++) if (Math.Abs(a[r * 4 + c]) > Math.Abs(a[p * 4 + c])) p = r;
                if (Math.Abs(a[p * 4 + c]) < 1e-300) throw new Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "singular matrix");
                for (int k = 0; k < 4; k++)
                {
                    double t = a[c * 4 + k]; a[c * 4 + k] = a[p * 4 + k]; a[p * 4 + k] = t;
                    t = inv[c * 4 + k]; inv[c * 4 + k] = inv[p * 4 + k]; inv[p * 4 + k] = t;
                }
                double d = a[c * 4 + c];
                for (int k = 0; k < 4; k++) { a[c * 4 + k] /= d; inv[c * 4 + k] /= d; }
                for (int r = 0; r < 4; r++)
                {
                    if (r == c) continue;
                    double f = a[r * 4 + c];
                    if (f == 0) continue;
                    for (int k = 0; k < 4; k++) { a[r * 4 + k] -= f * a[c * 4 + k]; inv[r * 4 + k] -= f * inv[c * 4 + k]; }
                }
            }
            return new Matrix3d(inv);
        }
    }

    /// <summary>An affine 2-D transform as a 3x3 matrix acting on column vectors.</summary>
    [Serializable] public struct Matrix2d
    {
        double[] m;
        double[] M => m ?? (m = new double[] { 1, 0, 0, 0, 1, 0, 0, 0, 1 });
        public Matrix2d(double[] values) { m = (double[])values.Clone(); }
        public static Matrix2d Identity => new Matrix2d(new double[] { 1, 0, 0, 0, 1, 0, 0, 0, 1 });
        internal Point2d Apply(Point2d p) { var a = M; return new Point2d(a[0] * p.X + a[1] * p.Y + a[2], a[3] * p.X + a[4] * p.Y + a[5]); }
        internal Vector2d ApplyVector(Vector2d v) { var a = M; return new Vector2d(a[0] * v.X + a[1] * v.Y, a[3] * v.X + a[4] * v.Y); }
        public static Matrix2d operator *(Matrix2d a, Matrix2d b)
        {
            var r = new double[9]; var x = a.M; var y = b.M;
            for (int i = 0; i < 3; i++)
                for (int j = 0; j < 3; j++)
                    r[i * 3 + j] = x[i * 3] * y[j] + x[i * 3 + 1] * y[3 + j] + x[i * 3 + 2] * y[6 + j];
            return new Matrix2d(r);
        }
        public Matrix2d PreMultiplyBy(Matrix2d left) => left * this;
        public static Matrix2d Displacement(Vector2d v) => new Matrix2d(new double[] { 1, 0, v.X, 0, 1, v.Y, 0, 0, 1 });
        public static Matrix2d Rotation(double angle, Point2d center)
        {
            double c = Math.Cos(angle), s = Math.Sin(angle);
            return new Matrix2d(new double[] { c, -s, center.X - c * center.X + s * center.Y, s, c, center.Y - s * center.X - c * center.Y, 0, 0, 1 });
        }
        public static Matrix2d Scaling(double s, Point2d center) =>
            new Matrix2d(new double[] { s, 0, center.X * (1 - s), 0, s, center.Y * (1 - s), 0, 0, 1 });
        public Matrix2d Inverse()
        {
            var a = M;
            double det = a[0] * a[4] - a[1] * a[3];
            if (Math.Abs(det) < 1e-300) throw new Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "singular matrix");
            double i0 = a[4] / det, i1 = -a[1] / det, i3 = -a[3] / det, i4 = a[0] / det;
            return new Matrix2d(new double[] { i0, i1, -(i0 * a[2] + i1 * a[5]), i3, i4, -(i3 * a[2] + i4 * a[5]), 0, 0, 1 });
        }
    }

    public class Plane
    {
        public Point3d PointOnPlane { get; }
        public Vector3d Normal { get; }
        public Plane() : this(Point3d.Origin, Vector3d.ZAxis) { }
        public Plane(Point3d origin, Vector3d normal) { PointOnPlane = origin; Normal = normal.GetNormal(); }
        /// <summary>The plane's X axis by the arbitrary-axis rule.</summary>
        internal Vector3d XAxis
        {
            get
            {
                var n = Normal;
                var x = (Math.Abs(n.X) < 1.0 / 64 && Math.Abs(n.Y) < 1.0 / 64) ? Vector3d.YAxis.CrossProduct(n) : Vector3d.ZAxis.CrossProduct(n);
                return x.GetNormal();
            }
        }
    }

    public class Point3dCollection : Collection<Point3d>
    {
        public Point3dCollection() { }
        public Point3dCollection(Point3d[] points) { foreach (var p in points) Add(p); }
    }

    public class IntegerCollection : Collection<int>
    {
        public IntegerCollection() { }
        public IntegerCollection(int[] values) { foreach (var v in values) Add(v); }
    }

    public class DoubleCollection : Collection<double>
    {
        public DoubleCollection() { }
        public DoubleCollection(double[] values) { foreach (var v in values) Add(v); }
    }
}
