// Stands in for the polygonTools library (polygonTools.Common.Vertices and PolygonManipulation.YuPengClipper),
// not to be had here. The boolean operations are computed with NetTopologySuite.
using System;
using System.Collections.Generic;
using Microsoft.Xna.Framework;
using NetTopologySuite.Geometries;

namespace polygonTools.Common
{
    // A polygon as its corners in order; the last corner joins back to the first.
    public class Vertices : List<Vector2> { }
}

namespace polygonTools.Common.PolygonManipulation
{
    public enum PolyClipError { None, NonSimpleInput }

    public static class YuPengClipper
    {
        public static List<Vertices> Intersect(Vertices subject, Vertices clip, out PolyClipError error) { return Execute(subject, clip, (a, b) => a.Intersection(b), out error); }
        public static List<Vertices> Union(Vertices subject, Vertices clip, out PolyClipError error) { return Execute(subject, clip, (a, b) => a.Union(b), out error); }
        public static List<Vertices> Difference(Vertices subject, Vertices clip, out PolyClipError error) { return Execute(subject, clip, (a, b) => a.Difference(b), out error); }

        // The outlines of the polygons in the result; an input that is no simple polygon gives none.
        static List<Vertices> Execute(Vertices subject, Vertices clip, Func<Geometry, Geometry, Geometry> operation, out PolyClipError error)
        {
            var result = new List<Vertices>();
            Polygon a = ToPolygon(subject), b = ToPolygon(clip);
            error = PolyClipError.NonSimpleInput;
            if (a == null || b == null || !a.IsValid || !b.IsValid) return result;
            error = PolyClipError.None;
            Geometry g = operation(a, b);
            for (int i = 0; i < g.NumGeometries; i++)
            {
                var p = g.GetGeometryN(i) as Polygon;
                if (p == null || p.IsEmpty) continue;
                var v = new Vertices();
                Coordinate[] ring = p.ExteriorRing.Coordinates;
                for (int k = 0; k < ring.Length - 1; k++) v.Add(new Vector2((float)ring[k].X, (float)ring[k].Y));
                result.Add(v);
            }
            return result;
        }

        static Polygon ToPolygon(Vertices v)
        {
            if (v.Count < 3) return null;
            var c = new Coordinate[v.Count + 1];
            for (int i = 0; i < v.Count; i++) c[i] = new Coordinate(v[i].X, v[i].Y);
            c[v.Count] = c[0];
            return new Polygon(new LinearRing(c));
        }
    }
}
