// Part of the stand-in for the CAD host's COM-style API: the plane maths of the offset curve of a bulged
// (light-weight) polyline (AcadLWPolyline.Offset), which trims the loops that an offset makes where the polyline
// turns tighter than the offset distance.
using System;
using System.Collections.Generic;
using System.Linq;

namespace CadHostCom
{
    // One segment from (X0,Y0) to (X1,Y1); Bulge = tan(sweep/4), positive counter-clockwise, 0 a straight line.
    internal sealed class Seg
    {
        public double X0, Y0, X1, Y1, Bulge;
        public Seg(double x0, double y0, double x1, double y1, double bulge) { X0 = x0; Y0 = y0; X1 = x1; Y1 = y1; Bulge = bulge; }

        public bool IsArc => Math.Abs(Bulge) > 1e-12;
        public double Sweep => 4 * Math.Atan(Bulge);
        public double Chord => Math.Sqrt((X1 - X0) * (X1 - X0) + (Y1 - Y0) * (Y1 - Y0));
        public double Radius => Chord / (2 * Math.Abs(Math.Sin(Sweep / 2)));

        public void Center(out double cx, out double cy)
        {
            // The centre lies on the chord's perpendicular bisector, to the left of the chord for a counter-clockwise arc.
            double mx = (X0 + X1) / 2, my = (Y0 + Y1) / 2, c = Chord;
            double h = c / 2 * (1 - Bulge * Bulge) / (2 * Bulge);   // signed distance from chord midpoint to centre
            double ux = -(Y1 - Y0) / c, uy = (X1 - X0) / c;         // left normal of the chord
            cx = mx + h * ux; cy = my + h * uy;
        }

        public double StartAngle { get { Center(out var cx, out var cy); return Math.Atan2(Y0 - cy, X0 - cx); } }

        public void PointAt(double t, out double x, out double y)
        {
            if (!IsArc) { x = X0 + t * (X1 - X0); y = Y0 + t * (Y1 - Y0); return; }
            Center(out var cx, out var cy);
            double a = StartAngle + t * Sweep, r = Radius;
            x = cx + r * Math.Cos(a); y = cy + r * Math.Sin(a);
        }

        // Parameter (0..1 on the segment) of a point that lies on the segment's line or circle.
        public double ParamOf(double x, double y)
        {
            if (!IsArc)
            {
                double dx = X1 - X0, dy = Y1 - Y0;
                return ((x - X0) * dx + (y - Y0) * dy) / (dx * dx + dy * dy);
            }
            Center(out var cx, out var cy);
            double d = Math.Atan2(y - cy, x - cx) - StartAngle, s = Sweep;
            if (s > 0) { while (d < -1e-12) d += 2 * Math.PI; while (d > 2 * Math.PI) d -= 2 * Math.PI; }
            else { while (d > 1e-12) d -= 2 * Math.PI; while (d < -2 * Math.PI) d += 2 * Math.PI; }
            double t = d / s;
            // a point just before the start comes out near the full turn: take it as slightly negative
            if (t > 1 && (t - 1) * Math.Abs(s) > Math.PI) t -= 2 * Math.PI / Math.Abs(s);
            return t;
        }

        public double DistanceTo(double x, double y)
        {
            if (!IsArc)
            {
                double t = Math.Max(0, Math.Min(1, ParamOf(x, y)));
                PointAt(t, out var px, out var py);
                return Math.Sqrt((x - px) * (x - px) + (y - py) * (y - py));
            }
            double u = ParamOf(x, y);
            if (u >= 0 && u <= 1)
            {
                Center(out var cx, out var cy);
                return Math.Abs(Math.Sqrt((x - cx) * (x - cx) + (y - cy) * (y - cy)) - Radius);
            }
            return Math.Min(Math.Sqrt((x - X0) * (x - X0) + (y - Y0) * (y - Y0)), Math.Sqrt((x - X1) * (x - X1) + (y - Y1) * (y - Y1)));
        }

        public bool PointAtMid(out double x, out double y) { PointAt(0.5, out x, out y); return true; }

        // Sub-segment between parameters t0 and t1.
        public Seg Part(double t0, double t1)
        {
            PointAt(t0, out var ax, out var ay); PointAt(t1, out var bx, out var by);
            return new Seg(ax, ay, bx, by, IsArc ? Math.Tan(Sweep * (t1 - t0) / 4) : 0);
        }

        // Points where the two segments' lines or circles meet, as parameters on this segment and on o.
        public IEnumerable<(double t, double u)> Meet(Seg o)
        {
            foreach (var (x, y) in Crossings(o))
                yield return (ParamOf(x, y), o.ParamOf(x, y));
        }

        IEnumerable<(double, double)> Crossings(Seg o)
        {
            if (!IsArc && !o.IsArc)
            {
                double dx = X1 - X0, dy = Y1 - Y0, ex = o.X1 - o.X0, ey = o.Y1 - o.Y0;
                double den = dx * ey - dy * ex;
                if (Math.Abs(den) < 1e-15 * (dx * dx + dy * dy + ex * ex + ey * ey)) yield break;
                double t = ((o.X0 - X0) * ey - (o.Y0 - Y0) * ex) / den;
                yield return (X0 + t * dx, Y0 + t * dy);
            }
            else if (IsArc && o.IsArc)
            {
                Center(out var ax, out var ay); o.Center(out var bx, out var by);
                double r0 = Radius, r1 = o.Radius, d = Math.Sqrt((bx - ax) * (bx - ax) + (by - ay) * (by - ay));
                if (d < 1e-12 || d > r0 + r1 + 1e-12 || d < Math.Abs(r0 - r1) - 1e-12) yield break;
                double a = (r0 * r0 - r1 * r1 + d * d) / (2 * d), h2 = r0 * r0 - a * a, h = h2 > 0 ? Math.Sqrt(h2) : 0;
                double mx = ax + a * (bx - ax) / d, my = ay + a * (by - ay) / d;
                yield return (mx + h * (by - ay) / d, my - h * (bx - ax) / d);
                if (h > 0) yield return (mx - h * (by - ay) / d, my + h * (bx - ax) / d);
            }
            else
            {
                Seg line = IsArc ? o : this, arc = IsArc ? this : o;
                arc.Center(out var cx, out var cy);
                double r = arc.Radius, dx = line.X1 - line.X0, dy = line.Y1 - line.Y0, fx = line.X0 - cx, fy = line.Y0 - cy;
                double A = dx * dx + dy * dy, B = 2 * (fx * dx + fy * dy), C = fx * fx + fy * fy - r * r, disc = B * B - 4 * A * C;
                if (disc < -1e-12 * A * r * r) yield break;
                double s = disc > 0 ? Math.Sqrt(disc) : 0;
                yield return (line.X0 + (-B - s) / (2 * A) * dx, line.Y0 + (-B - s) / (2 * A) * dy);
                if (s > 0) yield return (line.X0 + (-B + s) / (2 * A) * dx, line.Y0 + (-B + s) / (2 * A) * dy);
            }
        }
    }

    // A polyline in the plane: vertices with the bulge of the segment that starts at each.
    internal sealed class Poly2
    {
        public List<double> X = new List<double>(), Y = new List<double>(), B = new List<double>();
        public bool Closed;

        public int SegmentCount => Closed ? X.Count : Math.Max(0, X.Count - 1);

        public Seg Segment(int i)
        {
            int j = (i + 1) % X.Count;
            return new Seg(X[i], Y[i], X[j], Y[j], B[i]);
        }

        void Add(double x, double y, double b) { X.Add(x); Y.Add(y); B.Add(b); }

        // The offset curves at distance d (positive to the right of the direction of travel). Each segment is moved
        // sideways (an arc changes its radius), neighbours are joined at the corners, and where the joined curve crosses
        // itself it is cut: the pieces that come nearer to this polyline than d are dropped and the rest joined again.
        public List<Poly2> Offset(double d)
        {
            double ox = X[0], oy = Y[0], ad = Math.Abs(d);
            var orig = new List<Seg>();
            for (int i = 0; i < SegmentCount; i++)
            {
                var s = Segment(i);
                s = new Seg(s.X0 - ox, s.Y0 - oy, s.X1 - ox, s.Y1 - oy, s.Bulge);
                if (s.Chord > 1e-12) orig.Add(s);
            }
            if (orig.Count == 0) return new List<Poly2>();

            // 1. every segment moved sideways; an arc that shrinks to nothing drops out
            var moved = new List<Seg>();
            foreach (var s in orig)
            {
                if (!s.IsArc)
                {
                    double l = s.Chord, nx = (s.Y1 - s.Y0) / l * d, ny = -(s.X1 - s.X0) / l * d;
                    moved.Add(new Seg(s.X0 + nx, s.Y0 + ny, s.X1 + nx, s.Y1 + ny, 0));
                }
                else
                {
                    s.Center(out var cx, out var cy);
                    double r = s.Radius, r2 = r + (s.Bulge > 0 ? d : -d);
                    if (r2 <= 1e-9 * r) { moved.Add(null); continue; }
                    double k = r2 / r;
                    moved.Add(new Seg(cx + (s.X0 - cx) * k, cy + (s.Y0 - cy) * k, cx + (s.X1 - cx) * k, cy + (s.Y1 - cy) * k, s.Bulge));
                }
            }

            // 2. join neighbours: lines meeting on the outside of a corner are extended to a sharp corner, other outside
            //    corners get an arc round the vertex, inside corners a straight link that step 3 cuts away
            var raw = new List<Seg>();
            int n = moved.Count;
            for (int i = 0; i < n; i++)
            {
                var a = moved[i];
                if (a == null) continue;
                raw.Add(a);
                if (!Closed && i == n - 1) break;
                int j = (i + 1) % n;
                Seg b = null;
                int skipped = 0;
                while (skipped < n && (b = moved[(i + 1 + skipped) % n]) == null) skipped++;
                if (b == null || (!Closed && i + 1 + skipped > n - 1)) continue;
                if (Near(a.X1, a.Y1, b.X0, b.Y0)) { b.X0 = a.X1; b.Y0 = a.Y1; continue; }
                double vx = orig[j].X0, vy = orig[j].Y0;
                double ax = a.X1 - vx, ay = a.Y1 - vy, bx = b.X0 - vx, by = b.Y0 - vy;
                double turn = Math.Atan2(ax * by - ay * bx, ax * bx + ay * by);  // from a's end to b's start round the vertex
                bool back = Math.Abs(Math.Abs(turn) - Math.PI) < 1e-9;   // the polyline turns straight back: round the tip
                if (back) turn = Math.PI * Math.Sign(d);
                bool outside = skipped == 0 && (back || Tangent(orig[i], 1, out var t1x, out var t1y) >= 0 &&
                               Tangent(orig[j], 0, out var t2x, out var t2y) >= 0 && Math.Sign(t1x * t2y - t1y * t2x) == Math.Sign(d));
                if (outside && !back && !a.IsArc && !b.IsArc)
                {
                    var m = a.Meet(b).FirstOrDefault();
                    a.PointAt(m.t, out var px, out var py);
                    a.X1 = px; a.Y1 = py; b.X0 = px; b.Y0 = py;
                }
                else if (outside)
                    raw.Add(new Seg(a.X1, a.Y1, b.X0, b.Y0, Math.Tan(turn / 4)));
                else
                    raw.Add(new Seg(a.X1, a.Y1, b.X0, b.Y0, 0));
            }
            if (raw.Count == 0) return new List<Poly2>();

            // 3. cut every segment where the joined curve crosses itself
            int rn = raw.Count;
            var cuts = raw.Select(_ => new List<double> { 0, 1 }).ToList();
            const double pe = 1e-9;
            for (int i = 0; i < rn; i++)
                for (int j = i + 1; j < rn; j++)
                {
                    bool next = j == i + 1, wrap = Closed && i == 0 && j == rn - 1;
                    if (Overlap(raw[i], raw[j]))
                    {
                        // lines lying on one another: cut each where the other ends, step 4 keeps one copy
                        foreach (var t in new[] { raw[i].ParamOf(raw[j].X0, raw[j].Y0), raw[i].ParamOf(raw[j].X1, raw[j].Y1) }) if (t > 0 && t < 1) cuts[i].Add(t);
                        foreach (var u in new[] { raw[j].ParamOf(raw[i].X0, raw[i].Y0), raw[j].ParamOf(raw[i].X1, raw[i].Y1) }) if (u > 0 && u < 1) cuts[j].Add(u);
                        continue;
                    }
                    foreach (var (t, u) in raw[i].Meet(raw[j]))
                    {
                        if (t < -pe || t > 1 + pe || u < -pe || u > 1 + pe) continue;
                        if (next && t > 1 - pe && u < pe) continue;
                        if (wrap && t < pe && u > 1 - pe) continue;
                        cuts[i].Add(Math.Max(0, Math.Min(1, t))); cuts[j].Add(Math.Max(0, Math.Min(1, u)));
                    }
                }

            // 4. keep the pieces that stay the offset distance away from this polyline
            var pieces = new List<(int seg, double t0, double t1, Seg s)>();
            double tol = ad * 1e-5 + 1e-9;
            for (int i = 0; i < rn; i++)
            {
                var ts = cuts[i].Distinct().OrderBy(t => t).ToList();
                for (int k = 0; k + 1 < ts.Count; k++)
                {
                    if (ts[k + 1] - ts[k] < 1e-12) continue;
                    raw[i].PointAt((ts[k] + ts[k + 1]) / 2, out var mx, out var my);
                    if (orig.Min(o => o.DistanceTo(mx, my)) < ad - tol) continue;
                    var pt = raw[i].Part(ts[k], ts[k + 1]);
                    if (pieces.Any(q => q.s.PointAtMid(out var qx, out var qy) && Near(qx, qy, mx, my) &&
                                        (Near(q.s.X0, q.s.Y0, pt.X0, pt.Y0) || Near(q.s.X0, q.s.Y0, pt.X1, pt.Y1)))) continue;
                    pieces.Add((i, ts[k], ts[k + 1], raw[i].Part(ts[k], ts[k + 1])));
                }
            }

            // 5. join the kept pieces end to start into polylines
            var result = new List<Poly2>();
            var used = new bool[pieces.Count];
            for (int start = 0; start < pieces.Count; start++)
            {
                if (used[start]) continue;
                var chain = new List<int> { start };
                used[start] = true;
                while (true)
                {
                    var last = pieces[chain[chain.Count - 1]].s;
                    int nxt = -1;
                    for (int k = 1; k <= pieces.Count && nxt < 0; k++)
                    {
                        int c = (chain[chain.Count - 1] + k) % pieces.Count;
                        if (!used[c] && Near(last.X1, last.Y1, pieces[c].s.X0, pieces[c].s.Y0)) nxt = c;
                    }
                    if (nxt < 0) break;
                    used[nxt] = true; chain.Add(nxt);
                }
                var first = pieces[chain[0]].s; var end = pieces[chain[chain.Count - 1]].s;
                var p = new Poly2 { Closed = chain.Count > 1 && Near(end.X1, end.Y1, first.X0, first.Y0) };
                // pieces of one cut segment that follow each other are one segment again, and so are two straight
                // pieces that meet at a cut on one line
                var segs = new List<Seg>();
                (int seg, double t0, double t1) prev = (-1, 0, 0);
                foreach (var c in chain)
                {
                    var pc = pieces[c];
                    int last = segs.Count - 1;
                    if (last >= 0 && prev.seg == pc.seg && Math.Abs(prev.t1 - pc.t0) < 1e-12)
                    {
                        segs[last] = raw[pc.seg].Part(prev.t0, pc.t1); prev = (pc.seg, prev.t0, pc.t1);
                    }
                    else if (last >= 0 && (prev.t1 < 1 || pc.t0 > 0) && Overlap(segs[last], pc.s))
                    {
                        segs[last] = new Seg(segs[last].X0, segs[last].Y0, pc.s.X1, pc.s.Y1, 0); prev = (-1, 0, 0);
                    }
                    else { segs.Add(pc.s); prev = (pc.seg, pc.t0, pc.t1); }
                }
                foreach (var s in segs) p.Add(s.X0 + ox, s.Y0 + oy, s.Bulge);
                if (!p.Closed) p.Add(segs[segs.Count - 1].X1 + ox, segs[segs.Count - 1].Y1 + oy, 0);
                result.Add(p);
            }
            return result;
        }

        static bool Overlap(Seg a, Seg b)
        {
            if (a.IsArc || b.IsArc) return false;
            double dx = a.X1 - a.X0, dy = a.Y1 - a.Y0, l = a.Chord;
            return Math.Abs(((b.X0 - a.X0) * dy - (b.Y0 - a.Y0) * dx) / l) < 1e-9 && Math.Abs(((b.X1 - a.X0) * dy - (b.Y1 - a.Y0) * dx) / l) < 1e-9;
        }

        static bool Near(double x0, double y0, double x1, double y1) => Math.Abs(x0 - x1) < 1e-8 && Math.Abs(y0 - y1) < 1e-8;

        // Unit direction of travel at parameter t (0 start, 1 end); returns -1 for a segment of no length.
        static double Tangent(Seg s, double t, out double tx, out double ty)
        {
            tx = ty = 0;
            if (s.Chord < 1e-12) return -1;
            if (!s.IsArc) { tx = (s.X1 - s.X0) / s.Chord; ty = (s.Y1 - s.Y0) / s.Chord; return 1; }
            double a = s.StartAngle + t * s.Sweep, sg = Math.Sign(s.Sweep);
            tx = -Math.Sin(a) * sg; ty = Math.Cos(a) * sg;
            return 1;
        }
    }
}
