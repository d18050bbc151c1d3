// Stands in for Microsoft.VisualBasic.Compatibility (module VB6.Support: Format and CopyArray), not to be had here.
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    [StandardModule]
    public static class Support
    {
        // VB6 rules: a numeric string is formatted as the number it holds; the rest as VB's Format does.
        public static string Format(object Expression, string Style = "")
        {
            if (Expression is string s && !string.IsNullOrEmpty(Style) && Versioned.IsNumeric(s))
                Expression = Conversions.ToDouble(s);
            return Strings.Format(Expression, Style);
        }

        // A copy of the array, so later edits of either do not reach the other.
        public static Array CopyArray(Array SourceArray)
        {
            return SourceArray == null ? null : (Array)SourceArray.Clone();
        }
    }
}
