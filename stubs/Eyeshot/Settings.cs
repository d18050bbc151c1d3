// Stands in for the settings types of the Eyeshot library (devDept.Eyeshot) that a form designer builds for a viewport.
// The stand-in viewport draws none of them but the background; it keeps the objects and what the code reads back.
using System.Drawing;
using System.Windows.Forms;
using devDept.Geometry;

namespace devDept.Eyeshot
{
    public enum edgeColorMethodType { BlackEdge }
    public enum silhouettesDrawingType { BlackSilhouettes }
    public enum shadowType { NoShadows }
    public enum realisticShadowQualityType { FourHundredFifty }
    public enum backgroundStyleType { LinearGradient }
    public enum projectionType { Perspective }
    public enum toolBarPositionType { OnTopLeft }
    public enum originSymbolStyleType { CrossOverAllGeometry }
    public enum ModifierKeys { None, Ctrl, Shift }
    public enum rotationStyleType { Turntable }
    public enum rotationCenterType { WorldOrigin }
    public enum zoomStyleType { Front }
    public enum perspectiveFitType { PreservePerspective }
    public enum displayType { Rendered }

    // Something a viewport shows or hides.
    public class ViewportItem
    {
        public bool Visible { get; set; } = true;
    }

    public class MouseButton
    {
        public MouseButtons Button;
        public ModifierKeys ModifierKey;
        public MouseButton(MouseButtons button, ModifierKeys modifierKey = ModifierKeys.None) { Button = button; ModifierKey = modifierKey; }
    }

    public class DisplayModeSettingsRendered
    {
        /// <summary>
        /// This stub drops every argument and keeps no edge, shadow or shading settings, while
        /// Eyeshot's rendered display settings keep them.
        /// </summary>
        public DisplayModeSettingsRendered(bool showEdges, edgeColorMethodType edgeColorMethod, Color edgeColor, float edgeThickness, float silhouetteThickness,
            silhouettesDrawingType silhouettesDrawingMode, bool smoothingShading, shadowType shadowMode, object environmentMap, bool useEnvironmentMap,
            bool showInternalWires, float environmentMapFactor, realisticShadowQualityType shadowQuality) { }
    }

    public class BackgroundSettings
    {
        public Color TopColor { get; set; } = Color.White;
        public Color BottomColor { get; set; } = Color.White;
        public BackgroundSettings() { }
        /// <summary>
        /// Only the bottom and top colours are kept here; the style, intermediate colour, its
        /// position and the image are ignored, whereas Eyeshot's background settings keep them.
        /// </summary>
        public BackgroundSettings(backgroundStyleType style, Color bottomColor, Color intermediateColor, Color topColor, double intermediatePosition, Image image)
        {
            BottomColor = bottomColor; TopColor = topColor;
        }
    }

    public class Camera
    {
        /// <summary>
        /// The target, distance, rotation and projection are dropped here, unlike Eyeshot's camera,
        /// which keeps them.
        /// </summary>
        public Camera(Point3D target, double distance, Quaternion rotation, projectionType projection, double fieldOfView, double zoomFactor) { }
    }

    public class ToolBarButton
    {
        public ToolBarButton(string toolTipText, ToolBarButtonStyle style, bool visible, bool enabled) { }
    }
    public class ZoomWindowToolBarButton : ToolBarButton { public ZoomWindowToolBarButton(string t, ToolBarButtonStyle s, bool v, bool e) : base(t, s, v, e) { } }
    public class ZoomToolBarButton : ToolBarButton { public ZoomToolBarButton(string t, ToolBarButtonStyle s, bool v, bool e) : base(t, s, v, e) { } }
    public class PanToolBarButton : ToolBarButton { public PanToolBarButton(string t, ToolBarButtonStyle s, bool v, bool e) : base(t, s, v, e) { } }
    public class RotateToolBarButton : ToolBarButton { public RotateToolBarButton(string t, ToolBarButtonStyle s, bool v, bool e) : base(t, s, v, e) { } }
    public class ZoomFitToolBarButton : ToolBarButton { public ZoomFitToolBarButton(string t, ToolBarButtonStyle s, bool v, bool e) : base(t, s, v, e) { } }

    public class ToolBar : ViewportItem
    {
        public ToolBar() { }
        public ToolBar(toolBarPositionType position, bool visible, ToolBarButton[] buttons) { Visible = visible; }
    }

    public class Legend : ViewportItem
    {
        public Legend(double minValue, double maxValue, string title, string subtitle, System.Drawing.Point position, Size itemSize, bool visible,
            bool isSlave, bool formatAsInteger, string formatString, Color backColor, Color titleColor, Color textColor, Font titleFont, Font textFont, Color[] colorTable)
        { Visible = visible; }
    }

    public class Grid : ViewportItem
    {
        public Grid() { }
        public Grid(Point2D min, Point2D max, double step, Plane plane, Color majorLineColor, Color minorLineColor, bool autoSize, bool visible,
            bool autoStep, bool fillCells, int maxNumberOfLines, int minPixelSpacing, int majorLinesEvery, Color borderColor) { Visible = visible; }
    }

    public class OriginSymbol : ViewportItem
    {
        public OriginSymbol() { }
        public OriginSymbol(int size, originSymbolStyleType style, Font labelFont, Color labelColor, Color arrowColorX, Color arrowColorY, Color arrowColorZ,
            string labelOrigin, string labelX, string labelY, string labelZ, bool visible) { Visible = visible; }
    }

    public class RotateSettings
    {
        public bool Enabled { get; set; } = true;
        public RotateSettings() { }
        public RotateSettings(MouseButton mouseButton, double stepAngle, bool enabled, double rotationSensitivity, rotationStyleType style, rotationCenterType center, Point3D centerPoint)
        { Enabled = enabled; }
    }

    public class ZoomSettings
    {
        /// <summary>
        /// This stub ignores every zoom argument, which Eyeshot's zoom settings keep.
        /// </summary>
        public ZoomSettings(MouseButton mouseButton, int stepFactor, bool enabled, zoomStyleType style, bool invert, double sensitivity, Color zoomWindowColor, perspectiveFitType perspectiveFit) { }
    }

    public class PanSettings
    {
        public MouseButton MouseButton { get; set; } = new MouseButton(MouseButtons.Middle);
        public PanSettings() { }
        public PanSettings(MouseButton mouseButton, int stepFactor, bool enabled) { MouseButton = mouseButton; }
    }

    // One view of a layout, as the form designer builds it.
    public class Viewport
    {
        public Legend[] Legends { get; set; }
        public Viewport(System.Drawing.Point location, Size size, BackgroundSettings background, Camera camera, ToolBar toolBar, Legend[] legends, displayType displayMode,
            bool a, bool b, bool c, bool d, Grid[] grids, OriginSymbol originSymbol, bool e, RotateSettings rotate, ZoomSettings zoom, PanSettings pan)
        { Legends = legends; }
    }
}
