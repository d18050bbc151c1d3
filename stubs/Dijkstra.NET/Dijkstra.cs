// Stands in for the Dijkstra.NET library (Model.Graph, ShortestPath.Dijkstra, Contract.IShortestPathResult), not served here.
using System.Collections.Generic;

namespace Dijkstra.NET.Model
{
    // Nodes are keyed 0, 1, 2, ... in the order they are added; edges are one-way with an integer cost.
    public class Graph<T, TEdgeCustom>
    {
        internal readonly List<T> Items = new List<T>();
        internal readonly List<List<KeyValuePair<uint, int>>> Edges = new List<List<KeyValuePair<uint, int>>>();

        public uint AddNode(T item)
        {
            Items.Add(item);
            Edges.Add(new List<KeyValuePair<uint, int>>());
            return (uint)(Items.Count - 1);
        }

        /// <summary>
        /// The custom value is ignored in this stub and not kept with the edge, whereas the library
        /// stores it as the edge's own data.
        /// </summary>
        public void Connect(uint from, uint to, int cost, TEdgeCustom custom)
        {
            Edges[(int)from].Add(new KeyValuePair<uint, int>(to, cost));
        }
    }
}

namespace Dijkstra.NET.Contract
{
    public interface IShortestPathResult
    {
        // The node keys from the start to the end; empty when no path was found.
        IEnumerable<uint> GetPath();
    }
}

namespace Dijkstra.NET.ShortestPath
{
    using Dijkstra.NET.Contract;

    public class Dijkstra<T, TEdgeCustom>
    {
        readonly global::Dijkstra.NET.Model.Graph<T, TEdgeCustom> graph;
        public Dijkstra(global::Dijkstra.NET.Model.Graph<T, TEdgeCustom> graph) { this.graph = graph; }

        public IShortestPathResult Process(uint from, uint to)
        {
            int n = graph.Items.Count;
            var dist = new long[n];
            var prev = new long[n];
            for (int i = 0; i < n; i++) { dist[i] = long.MaxValue; prev[i] = -1; }
            var queue = new SortedSet<KeyValuePair<long, uint>>(Comparer<KeyValuePair<long, uint>>.Create(
                (a, b) => a.Key != b.Key ? a.Key.CompareTo(b.Key) : a.Value.CompareTo(b.Value)));
            if (from < n) { dist[from] = 0; queue.Add(new KeyValuePair<long, uint>(0, from)); }
            while (queue.Count > 0)
            {
                var top = queue.Min;
                queue.Remove(top);
                uint u = top.Value;
                if (u == to) break;
                foreach (var edge in graph.Edges[(int)u])
                {
                    long d = top.Key + edge.Value;
                    if (d >= dist[edge.Key]) continue;
                    if (dist[edge.Key] != long.MaxValue) queue.Remove(new KeyValuePair<long, uint>(dist[edge.Key], edge.Key));
                    dist[edge.Key] = d;
                    prev[edge.Key] = u;
                    queue.Add(new KeyValuePair<long, uint>(d, edge.Key));
                }
            }
            var path = new List<uint>();
            if (to < n && dist[to] != long.MaxValue)
                for (long v = to; v != -1; v = prev[v]) path.Insert(0, (uint)v);
            return new Result(path);
        }

        class Result : IShortestPathResult
        {
            readonly List<uint> path;
            public Result(List<uint> path) { this.path = path; }
            public IEnumerable<uint> GetPath() { return path; }
        }
    }
}
