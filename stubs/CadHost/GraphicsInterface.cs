// Stand-in for the CAD host's graphics interface (namespace Teigha.GraphicsInterface): drawables, the world-draw
// context that keeps what is drawn through it, and the drawable overrule.
using System;
using System.Collections.Generic;
using Teigha.Geometry;

namespace Teigha.GraphicsInterface
{
    public enum FillType { FillAlways = 1, FillNever = 2 }

    /// <summary>Anything that can draw itself into a WorldDraw.</summary>
    public abstract class Drawable : Teigha.Runtime.RXObject
    {
        /// <summary>Draws the object's own geometry (overrules aside).</summary>
        protected internal virtual bool SubWorldDraw(WorldDraw wd) => true;
        protected internal virtual int SubSetAttributes(DrawableTraits traits) => 0;

        /// <summary>Draws through the registered drawable overrules, as the host does when it regenerates.</summary>
        public bool WorldDraw(WorldDraw wd)
        {
            foreach (var o in Teigha.Runtime.Overrule.For<DrawableOverrule>(this))
            {
                o.SetAttributes(this, wd.Traits);
                return o.WorldDraw(this, wd);
            }
            return SubWorldDraw(wd);
        }
    }

    public class DrawableTraits { }

    public class SubEntityTraits : DrawableTraits
    {
        public FillType FillType { get; set; } = FillType.FillNever;
        public Teigha.Colors.EntityColor TrueColor { get; set; }
        public short Color { get; set; }
    }

    /// <summary>One primitive drawn through a WorldGeometry.</summary>
    public class DrawnPrimitive
    {
        public string Kind;
        public Point3d[] Points;
        public string Text;
        public FillType Fill;
        public Teigha.Colors.EntityColor TrueColor;
        public override string ToString() => Kind + " " + string.Join(" ", Array.ConvertAll(Points ?? new Point3d[0], p => p.X + "," + p.Y + "," + p.Z)) + (Text != null ? " \"" + Text + "\"" : "");
    }

    public class WorldGeometry
    {
        readonly WorldDraw owner;
        internal WorldGeometry(WorldDraw owner) { this.owner = owner; }
        bool Keep(string kind, Point3d[] pts, string text = null)
        {
            var t = owner.SubEntityTraits;
            owner.Drawn.Add(new DrawnPrimitive { Kind = kind, Points = pts, Text = text, Fill = t.FillType, TrueColor = t.TrueColor });
            return false;
        }
        static Point3d[] Arr(Point3dCollection c) { var a = new Point3d[c.Count]; c.CopyTo(a, 0); return a; }
        public bool WorldLine(Point3d startPoint, Point3d endPoint) => Keep("line", new[] { startPoint, endPoint });
        public bool Polyline(Point3dCollection points, Vector3d normal, IntPtr subEntityMarker) => Keep("polyline", Arr(points));
        public bool Polygon(Point3dCollection points) => Keep("polygon", Arr(points));
    }

    /// <summary>The context a drawable draws into; keeps every primitive drawn through it in Drawn.</summary>
    public class WorldDraw
    {
        public List<DrawnPrimitive> Drawn { get; } = new List<DrawnPrimitive>();
        public WorldGeometry Geometry { get; }
        public SubEntityTraits SubEntityTraits { get; } = new SubEntityTraits();
        internal DrawableTraits Traits => SubEntityTraits;
        public WorldDraw() { Geometry = new WorldGeometry(this); }
    }

    public class ViewportDraw : WorldDraw { }

    /// <summary>Replaces or extends how objects of a registered class draw themselves.</summary>
    public abstract class DrawableOverrule : Teigha.Runtime.Overrule
    {
        public virtual bool WorldDraw(Drawable drawable, WorldDraw wd) => drawable.SubWorldDraw(wd);
        public virtual int SetAttributes(Drawable drawable, DrawableTraits traits) => drawable.SubSetAttributes(traits);
        public virtual int ViewportDrawLogicalFlags(Drawable drawable, ViewportDraw vd) => 0;
    }

    [Serializable] public struct FontDescriptor
    {
        public string TypeFace { get; }
        public bool Bold { get; }
        public bool Italic { get; }
        public int CharacterSet { get; }
        public int PitchAndFamily { get; }
        public FontDescriptor(string typeFace, bool bold, bool italic, int characterSet, int pitchAndFamily)
        { TypeFace = typeFace; Bold = bold; Italic = italic; CharacterSet = characterSet; PitchAndFamily = pitchAndFamily; }
    }
}
