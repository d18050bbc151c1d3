// Stands in for devDept.Eyeshot.Entities of the Eyeshot library: the entities a viewport keeps, with real geometry.
using System;
using System.Collections.Generic;
using System.Drawing;
using devDept.Geometry;

namespace devDept.Eyeshot.Entities
{
    // The values follow the callers, which cast 4 (bottom centre) and 10 (top centre).
    public enum textAlignment { BaselineLeft = 0, BaselineCenter = 1, BottomLeft = 3, BottomCenter = 4, MiddleCenter = 7, CenterRight = 8, TopLeft = 9, TopCenter = 10 }
    public enum regenType { None, CompileOnly, RegenAndCompile }
    // The callers cast 0 for a colour of the entity's own.
    public enum colorMethodType { byEntity = 0, byLayer = 1 }

    public class Entity
    {
        public Point3D[] Vertices;
        public Color Color = Color.Black;
        public colorMethodType ColorMethod = colorMethodType.byLayer;
        public float LineWeight = 1;
        public colorMethodType LineWeightMethod = colorMethodType.byLayer;
        public regenType RegenMode = regenType.RegenAndCompile;
        public bool Visible = true;
        public bool Selectable = true;
        public int LayerIndex;
        // Whatever the program attaches to the entity.
        public object EntityData;
        // Name of the display list this entity compiles into.
        protected uint drawList;

        protected Entity(params Point3D[] vertices) { Vertices = vertices; }

        // Corners of the box round the vertices.
        public Point3D BoxMin { get { return Corner(Math.Min); } }
        public Point3D BoxMax { get { return Corner(Math.Max); } }
        Point3D Corner(Func<double, double, double> pick)
        {
            var c = Vertices[0].Clone();
            foreach (var v in Vertices) { c.X = pick(c.X, v.X); c.Y = pick(c.Y, v.Y); c.Z = pick(c.Z, v.Z); }
            return c;
        }

        public void Translate(Vector3D delta) { Translate(delta.X, delta.Y, delta.Z); }
        public void Translate(double dx, double dy, double dz)
        {
            foreach (var v in Vertices) { v.X += dx; v.Y += dy; v.Z += dz; }
        }

        // Turns the entity by angle (radians) about the axis through center.
        public void Rotate(double angle, Vector3D axis, Point3D center)
        {
            Vector3D k = axis.Unit();
            double c = Math.Cos(angle), s = Math.Sin(angle);
            foreach (var p in Vertices)
            {
                var v = Vector3D.Subtract(p, center);
                var kxv = Vector3D.Cross(k, v);
                double kv = Vector3D.Dot(k, v) * (1 - c);
                p.X = center.X + v.X * c + kxv.X * s + k.X * kv;
                p.Y = center.Y + v.Y * c + kxv.Y * s + k.Y * kv;
                p.Z = center.Z + v.Z * c + kxv.Z * s + k.Z * kv;
            }
        }

        // Scales about basePoint by the factors along X, Y and Z.
        public void Scale(Point3D basePoint, double sx, double sy, double sz)
        {
            foreach (var p in Vertices)
            {
                p.X = basePoint.X + (p.X - basePoint.X) * sx;
                p.Y = basePoint.Y + (p.Y - basePoint.Y) * sy;
                p.Z = basePoint.Z + (p.Z - basePoint.Z) * sz;
            }
        }

        // Builds the entity's display list; the stand-in viewport keeps none, so only overrides do anything.
        public virtual void Compile(float[] pattern, float patternLen, LayerList layers, Dictionary<string, Block> blocks) { }

        internal virtual void Regen(Font font) { }
    }

    public class Line : Entity
    {
        public Line(double x1, double y1, double x2, double y2) : base(new Point3D(x1, y1), new Point3D(x2, y2)) { }
        public Line(Point3D start, Point3D end) : base(start, end) { }
        public Point3D StartPoint { get { return Vertices[0]; } }
        public Point3D EndPoint { get { return Vertices[1]; } }
    }

    public class Point : Entity
    {
        public Point(double x, double y, double z, float size) : base(new Point3D(x, y, z)) { LineWeight = size; }
        public Point3D StartPoint { get { return Vertices[0]; } }
    }

    public class LinearPath : Entity
    {
        public LinearPath(Point3D[] points) : base(points) { }
        // A copy with its own vertices.
        public LinearPath(LinearPath another) : base(Array.ConvertAll(another.Vertices, v => v.Clone()))
        {
            Color = another.Color; ColorMethod = another.ColorMethod; LineWeight = another.LineWeight;
            LineWeightMethod = another.LineWeightMethod; Visible = another.Visible; LayerIndex = another.LayerIndex;
        }
    }

    public class Quad : Entity
    {
        public Quad(double x1, double y1, double z1, double x2, double y2, double z2, double x3, double y3, double z3, double x4, double y4, double z4)
            : base(new Point3D(x1, y1, z1), new Point3D(x2, y2, z2), new Point3D(x3, y3, z3), new Point3D(x4, y4, z4)) { }
    }

    public class Triangle : Entity
    {
        public Triangle(Point3D p1, Point3D p2, Point3D p3) : base(p1, p2, p3) { }
        public Triangle(double x1, double y1, double z1, double x2, double y2, double z2, double x3, double y3, double z3)
            : base(new Point3D(x1, y1, z1), new Point3D(x2, y2, z2), new Point3D(x3, y3, z3)) { }
    }

    public class Mesh : Entity
    {
        public IndexTriangle[] Triangles;
        public Mesh(IList<Point3D> vertices, IList<IndexTriangle> triangles) : base(new List<Point3D>(vertices).ToArray())
        {
            Triangles = new List<IndexTriangle>(triangles).ToArray();
        }
    }

    // Full ellipse in the XY plane.
    public class Ellipse : Entity
    {
        public double RadiusX, RadiusY;
        public Ellipse(double x, double y, double z, double radiusX, double radiusY) : base(new Point3D(x, y, z)) { RadiusX = radiusX; RadiusY = radiusY; }
        public Point3D Center { get { return Vertices[0]; } }
    }

    // Circular arc in the XY plane, angles in radians.
    public class Arc : Entity
    {
        public double Radius, StartAngle, EndAngle;
        public Arc(double x, double y, double z, double radius, double startAngle, double endAngle) : base(new Point3D(x, y, z))
        {
            Radius = radius; StartAngle = startAngle; EndAngle = endAngle;
        }
        public Point3D Center { get { return Vertices[0]; } }
    }

    public class Text : Entity
    {
        public Plane Plane;
        public string TextString;
        public double Height;
        public textAlignment Alignment;
        Font font = new Font(FontFamily.GenericSansSerif, 8);

        public Text(Plane plane, Point3D insertionPoint, string text, double height, textAlignment alignment) : base(insertionPoint)
        {
            Plane = plane; TextString = text; Height = height; Alignment = alignment;
        }

        // Text in the XY plane.
        public Text(Point3D insertionPoint, string text, double height) : this(Plane.XY, insertionPoint, text, height, textAlignment.BaselineLeft) { }

        public Point3D InsertionPoint { get { return Vertices[0]; } set { Vertices[0] = value; } }

        // Width (X) and height (Y) of the text in world units: the font's shape scaled to Height.
        public Point2D BoxSize
        {
            get
            {
                using (var f = new Font(font.FontFamily, 100, font.Style, GraphicsUnit.Pixel))
                using (var bmp = new Bitmap(1, 1))
                using (var g = System.Drawing.Graphics.FromImage(bmp))
                {
                    var size = g.MeasureString(TextString ?? "", f, PointF.Empty, StringFormat.GenericTypographic);
                    return new Point2D(size.Width * Height / 100, Height);
                }
            }
        }

        internal override void Regen(Font listFont) { font = listFont; }
    }
}
