// Stand-in for the CAD host's colour dialog (Bricscad.Windows.ColorDialog), plot information
// (Bricscad.PlottingServices.PlotInfo) and its focus helper (Bricscad.Internal.Utils).
using System.Windows.Forms;

namespace Bricscad.Windows
{
    /// <summary>Picks a colour (the standard colour dialog; the answer is a true colour).</summary>
    public class ColorDialog
    {
        public Teigha.Colors.Color Color { get; set; } = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, 7);
        public bool IncludeByBlockByLayer { get; set; }
        public DialogResult ShowDialog()
        {
            using (var d = new System.Windows.Forms.ColorDialog { Color = Color.ColorValue })
            {
                var r = d.ShowDialog();
                if (r == DialogResult.OK) Color = Teigha.Colors.Color.FromRgb(d.Color.R, d.Color.G, d.Color.B);
                return r;
            }
        }
    }
}

namespace Bricscad.PlottingServices
{
    /// <summary>What to plot: a layout with settings that override its own.</summary>
    public class PlotInfo
    {
        public Teigha.DatabaseServices.ObjectId Layout { get; set; }
        public Teigha.DatabaseServices.PlotSettings OverrideSettings { get; set; }
    }
}

namespace Bricscad.Internal
{
    public static class Utils
    {
        /// <summary>Gives the drawing view the focus (the stand-in has no drawing view).</summary>
        public static void SetFocusToDwgView() { }
    }
}
