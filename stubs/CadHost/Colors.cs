// Stand-in for the CAD host's colour types (namespace Teigha.Colors): indexed (ACI), true and by-layer colours.
using System;

namespace Teigha.Colors
{
    public enum ColorMethod : byte { ByLayer = 192, ByBlock = 193, ByColor = 194, ByAci = 195, ByPen = 196, Foreground = 197, LayerOff = 198, LayerFrozen = 199, None = 200 }

    public sealed class Color
    {
        public ColorMethod ColorMethod { get; }
        public short ColorIndex { get; }
        public byte Red { get; }
        public byte Green { get; }
        public byte Blue { get; }
        Color(ColorMethod m, short index, byte r, byte g, byte b) { ColorMethod = m; ColorIndex = index; Red = r; Green = g; Blue = b; }

        public static Color FromColorIndex(ColorMethod method, short index)
        {
            if (method == ColorMethod.ByLayer) index = 256;
            else if (method == ColorMethod.ByBlock) index = 0;
            var c = EntityColor.LookUpRgb((byte)Math.Max(0, Math.Min(255, (int)index)));
            return new Color(method, index, (byte)(c >> 16), (byte)(c >> 8), (byte)c);
        }
        public static Color FromRgb(byte red, byte green, byte blue) => new Color(ColorMethod.ByColor, EntityColor.NearestIndex(red, green, blue), red, green, blue);
        public bool IsByLayer => ColorMethod == ColorMethod.ByLayer;
        public bool IsByBlock => ColorMethod == ColorMethod.ByBlock;
        public bool IsByAci => ColorMethod == ColorMethod.ByAci;
        public bool IsByColor => ColorMethod == ColorMethod.ByColor;
        public System.Drawing.Color ColorValue => System.Drawing.Color.FromArgb(Red, Green, Blue);
        public EntityColor EntityColor => ColorMethod == ColorMethod.ByColor ? new EntityColor(Red, Green, Blue) : new EntityColor(ColorMethod, ColorIndex);
        public override string ToString() => IsByLayer ? "BYLAYER" : IsByBlock ? "BYBLOCK" : IsByColor ? Red + "," + Green + "," + Blue : ColorIndex.ToString();
    }

    [Serializable] public struct EntityColor
    {
        public ColorMethod ColorMethod { get; }
        public short ColorIndex { get; }
        public byte Red { get; }
        public byte Green { get; }
        public byte Blue { get; }
        public EntityColor(ColorMethod method, short index) { ColorMethod = method; ColorIndex = index; int c = LookUpRgb((byte)Math.Max(0, Math.Min(255, (int)index))); Red = (byte)(c >> 16); Green = (byte)(c >> 8); Blue = (byte)c; }
        public EntityColor(byte red, byte green, byte blue) { ColorMethod = ColorMethod.ByColor; ColorIndex = NearestIndex(red, green, blue); Red = red; Green = green; Blue = blue; }

        /// <summary>The RGB value (0xRRGGBB) of an indexed colour of the standard 256-colour palette.</summary>
        public static int LookUpRgb(byte index)
        {
            switch (index)
            {
                case 0: case 7: return 0xFFFFFF;
                case 1: return 0xFF0000;
                case 2: return 0xFFFF00;
                case 3: return 0x00FF00;
                case 4: return 0x00FFFF;
                case 5: return 0x0000FF;
                case 6: return 0xFF00FF;
                case 8: return 0x808080;
                case 9: return 0xC0C0C0;
            }
            // Greys for 250 to 255 rise evenly by 41, and indices 10 to 249 are worked out from
            // hue, brightness and saturation steps. The host's LookUpRgb reads a fixed palette
            // table instead, so some entries differ (its greys are not evenly spaced), and
            // NearestIndex carries the same differences.
            if (index >= 250) { int g = 51 + (index - 250) * 41; if (index == 255) g = 255; return (g << 16) | (g << 8) | g; }
            // 10..249: 24 hues in steps of 15 degrees, each in 5 brightnesses x 2 saturations
            int hue = (index - 10) / 10, k = (index - 10) % 10;
            double v = new[] { 1.0, 1.0, 0.8, 0.8, 0.6, 0.6, 0.5, 0.5, 0.3, 0.3 }[k];
            double s = k % 2 == 0 ? 1.0 : 0.5;
            double h = hue * 15.0 / 60.0; int hi = (int)Math.Floor(h) % 6; double f = h - Math.Floor(h);
            double p = v * (1 - s), q = v * (1 - s * f), t = v * (1 - s * (1 - f));
            double r, gg, b;
            switch (hi) { case 0: r = v; gg = t; b = p; break; case 1: r = q; gg = v; b = p; break; case 2: r = p; gg = v; b = t; break; case 3: r = p; gg = q; b = v; break; case 4: r = t; gg = p; b = v; break; default: r = v; gg = p; b = q; break; }
            return ((int)Math.Round(r * 255) << 16) | ((int)Math.Round(gg * 255) << 8) | (int)Math.Round(b * 255);
        }
        internal static short NearestIndex(byte r, byte g, byte b)
        {
            short best = 1; int bd = int.MaxValue;
            for (short i = 1; i < 256; i++)
            {
                int c = LookUpRgb((byte)i); int dr = ((c >> 16) & 255) - r, dg = ((c >> 8) & 255) - g, db = (c & 255) - b;
                int d = dr * dr + dg * dg + db * db;
                if (d < bd) { bd = d; best = i; }
            }
            return best;
        }
    }

    [Serializable] public struct Transparency
    {
        public byte Alpha { get; }
        public Transparency(byte alpha) { Alpha = alpha; }
    }
}
