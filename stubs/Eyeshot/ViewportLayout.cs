// Stands in for the viewport control of the Eyeshot library (devDept.Eyeshot): a plain control that keeps the
// entities, layers and blocks it is given and maps screen to world through a top-view camera (pan and zoom).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using devDept.Eyeshot.Entities;
using devDept.Geometry;

namespace devDept.Eyeshot
{
    public enum actionType { None }
    public enum waitCursorType { None = 0 }
    // The callers cast 4 for the top view.
    public enum viewType { Top = 4 }

    // A named group of entities; the callers only hand the viewport's blocks on to Entity.Compile.
    public class Block { }

    // Layer names, handed on to Entity.Compile.
    public class LayerList : List<string> { }

    public class EntityList : List<Entity>
    {
        readonly ViewportLayout owner;
        public Font Font = new Font("Tahoma", 8.25f);
        internal EntityList(ViewportLayout owner) { this.owner = owner; }

        public void Add(Entity entity, int layerIndex)
        {
            entity.LayerIndex = layerIndex;
            Add(entity);
            entity.Regen(Font);
        }

        public void Add(Entity entity, int layerIndex, Color color)
        {
            entity.Color = color;
            entity.ColorMethod = colorMethodType.byEntity;
            Add(entity, layerIndex);
        }

        // Rebuilds and compiles every entity as its RegenMode asks.
        public void Regen()
        {
            foreach (var e in this)
            {
                if (e.RegenMode == regenType.None) continue;
                if (e.RegenMode == regenType.RegenAndCompile) e.Regen(Font);
                e.Compile(null, 0, owner.Layers, owner.Blocks);
                e.RegenMode = regenType.None;
            }
        }
    }

    public class ViewportLayout : UserControl, ISupportInitialize
    {
        static uint lastListName;
        // Top view: the world point at the control's centre, and pixels per world unit.
        double centerX, centerY, scale = 1;
        internal readonly LayerList Layers = new LayerList();
        internal readonly Dictionary<string, Block> Blocks = new Dictionary<string, Block>();

        public ViewportLayout()
        {
            Entities = new EntityList(this);
            DoubleBuffered = true;
        }

        public EntityList Entities { get; }
        public List<Viewport> Viewports { get; } = new List<Viewport>();

        public actionType ActionMode { get; set; }
        public waitCursorType WaitCursorMode { get; set; }
        public bool AskForHardwareAcceleration { get; set; }
        public DisplayModeSettingsRendered Rendered { get; set; }
        public RotateSettings Rotate { get; } = new RotateSettings();
        public PanSettings Pan { get; } = new PanSettings();
        public Grid Grid { get; } = new Grid();
        public OriginSymbol OriginSymbol { get; } = new OriginSymbol();
        public ToolBar ToolBar { get; } = new ToolBar();
        public BackgroundSettings Background { get; } = new BackgroundSettings();
        public ViewportItem CoordinateSystemIcon { get; } = new ViewportItem();
        public ViewportItem ViewCubeIcon { get; } = new ViewportItem();

        // The library's licence key; the stand-in has nothing to unlock.
        public void Unlock(string key) { }

        public void BeginInit() { }
        public void EndInit() { }

        public static void GenListName(ref uint listName) { listName = ++lastListName; }

        // The camera always looks down on the XY plane, the only view the callers set.
        public void SetView(viewType view) { }

        // Where the line of sight through the pixel meets the plane; false when it runs along it.
        public bool ScreenToWorld(System.Drawing.Point mousePosition, Plane plane, out Point3D intersection)
        {
            double x = centerX + (mousePosition.X - Width / 2.0) / scale;
            double y = centerY + (Height / 2.0 - mousePosition.Y) / scale;
            Vector3D n = plane.AxisZ;
            intersection = null;
            if (Math.Abs(n.Z) < 1e-12) return false;
            double z = plane.Origin.Z - (n.X * (x - plane.Origin.X) + n.Y * (y - plane.Origin.Y)) / n.Z;
            intersection = new Point3D(x, y, z);
            return true;
        }

        // Screen position of a world point, Y counted up from the bottom edge.
        public Point2D WorldToScreen(Point3D p) { return WorldToScreen(p.X, p.Y, p.Z); }
        public Point2D WorldToScreen(double x, double y, double z)
        {
            return new Point2D((x - centerX) * scale + Width / 2.0, (y - centerY) * scale + Height / 2.0);
        }

        // Fits the visible entities into the control.
        public void ZoomFit()
        {
            double xmin = double.MaxValue, ymin = double.MaxValue, xmax = double.MinValue, ymax = double.MinValue;
            foreach (var e in Entities)
            {
                if (!e.Visible || e.Vertices == null || e.Vertices.Length == 0) continue;
                Point3D lo = e.BoxMin, hi = e.BoxMax;
                xmin = Math.Min(xmin, lo.X); ymin = Math.Min(ymin, lo.Y); xmax = Math.Max(xmax, hi.X); ymax = Math.Max(ymax, hi.Y);
            }
            if (xmin > xmax) return;
            Fit(xmin, ymin, xmax, ymax);
            Invalidate();
        }

        // Fits the window between two pixels (Y counted down from the top edge).
        public void ZoomWindow(System.Drawing.Point p1, System.Drawing.Point p2)
        {
            Point3D a, b;
            ScreenToWorld(p1, Plane.XY, out a);
            ScreenToWorld(p2, Plane.XY, out b);
            Fit(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y));
            Invalidate();
        }

        void Fit(double xmin, double ymin, double xmax, double ymax)
        {
            centerX = (xmin + xmax) / 2;
            centerY = (ymin + ymax) / 2;
            double sx = xmax > xmin ? Width / (xmax - xmin) : double.MaxValue;
            double sy = ymax > ymin ? Height / (ymax - ymin) : double.MaxValue;
            double s = Math.Min(sx, sy);
            if (s < double.MaxValue && s > 0) scale = s;
        }

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            if (Width <= 0 || Height <= 0) return;
            using (var brush = new LinearGradientBrush(ClientRectangle, Background.TopColor, Background.BottomColor, LinearGradientMode.Vertical))
                e.Graphics.FillRectangle(brush, ClientRectangle);
        }
    }

    public class SingleViewportLayout : ViewportLayout { }
}

namespace OpenGL
{
    // Eyeshot's OpenGL binding. The stand-in viewport has no GL surface, so display-list calls draw nothing.
    public static class gl
    {
        public static void NewList(uint list, uint mode) { }
        public static void Begin(uint mode) { }
        public static void Vertex3d(double x, double y, double z) { }
        public static void End() { }
        public static void EndList() { }
    }
}
