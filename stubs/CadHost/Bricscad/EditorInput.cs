// Stand-in for the CAD host's editor (namespace Bricscad.EditorInput): prompts for points, entities, selections,
// keywords, strings and numbers, answered from typed input lines; selection sets and filters; WriteMessage prints.
//
// Answers (one line each): a point as x,y or x,y,z (@dx,dy relative to the base point); an entity by its handle,
// optionally followed by the picked point; a selection as handles (separated by spaces or commas) or the word all;
// a keyword (or its leading letters); a string; a number (angles in degrees). An empty line answers "nothing"
// (status None, or Error for a selection); the word *cancel* (or the end of input) cancels (status Cancel).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using Bricscad.ApplicationServices;
using Teigha.DatabaseServices;
using Teigha.Geometry;

namespace Bricscad.EditorInput
{
    public enum PromptStatus { None = 5000, Modeless = 5027, Other = 5028, OK = 5100, Keyword = -5005, Cancel = -5002, Error = -5001 }

    public class Keyword
    {
        public string GlobalName { get; }
        public string LocalName { get; }
        internal Keyword(string global, string local) { GlobalName = global; LocalName = local; }
    }

    public class KeywordCollection : IEnumerable
    {
        readonly List<Keyword> items = new List<Keyword>();
        public void Add(string globalName) => items.Add(new Keyword(globalName, globalName));
        public string Default { get; set; }
        public IEnumerator GetEnumerator() => items.GetEnumerator();
        internal string Display => items.Count == 0 ? "" : " [" + string.Join("/", items.ConvertAll(k => k.LocalName)) + "]";
        /// <summary>The keyword an answer names: the whole name or its leading letters, without regard to case.</summary>
        internal Keyword Match(string answer)
        {
            if (string.IsNullOrEmpty(answer)) return null;
            foreach (var k in items) if (string.Equals(k.LocalName, answer, StringComparison.OrdinalIgnoreCase) || string.Equals(k.GlobalName, answer, StringComparison.OrdinalIgnoreCase)) return k;
            foreach (var k in items) if (k.LocalName.StartsWith(answer, StringComparison.OrdinalIgnoreCase)) return k;
            return null;
        }
    }

    public abstract class PromptOptions
    {
        protected PromptOptions(string message) { Message = message; }
        public string Message { get; set; }
        public KeywordCollection Keywords { get; } = new KeywordCollection();
        internal string FullMessage => Message + Keywords.Display;
    }
    public class PromptPointOptions : PromptOptions
    {
        public PromptPointOptions(string message) : base(message) { }
        public bool AllowNone { get; set; }
        public bool UseBasePoint { get; set; }
        public Point3d BasePoint { get; set; }
    }
    public class PromptEntityOptions : PromptOptions
    {
        readonly List<KeyValuePair<Type, bool>> allowed = new List<KeyValuePair<Type, bool>>();
        internal string reject = "";
        public PromptEntityOptions(string message) : base(message) { }
        public bool AllowNone { get; set; }
        /// <summary>
        /// This stub stores the flag but GetEntity never checks layers, so an entity on a locked
        /// layer is always accepted; the host rejects such picks unless this is true.
        /// </summary>
        public bool AllowObjectOnLockedLayer { get; set; }
        public void SetRejectMessage(string message) { reject = message; }
        /// <summary>
        /// This stub accepts AddAllowedClass without a reject message set first; the host throws in
        /// that case, so code that works here may fail in the host if the order is wrong.
        /// </summary>
        public void AddAllowedClass(Type type, bool exactMatch) { allowed.Add(new KeyValuePair<Type, bool>(type, exactMatch)); }
        internal bool Allows(Type t) => allowed.Count == 0 || allowed.Exists(a => a.Value ? a.Key == t : a.Key.IsAssignableFrom(t));
    }
    public class PromptSelectionOptions
    {
        public string MessageForAdding { get; set; } = "Select entities";
        public bool SingleOnly { get; set; }
    }
    public class PromptKeywordOptions : PromptOptions
    {
        public PromptKeywordOptions(string message) : base(message) { }
        public bool AllowNone { get; set; }
    }
    public class PromptStringOptions : PromptOptions
    {
        public PromptStringOptions(string message) : base(message) { }
        public bool AllowSpaces { get; set; }
        public string DefaultValue { get; set; } = "";
        public bool UseDefaultValue { get; set; }
    }
    public abstract class PromptNumericalOptions : PromptOptions
    {
        protected PromptNumericalOptions(string message) : base(message) { }
        public bool AllowNone { get; set; }
        public bool UseDefaultValue { get; set; }
    }
    public class PromptDoubleOptions : PromptNumericalOptions { public PromptDoubleOptions(string message) : base(message) { } public double DefaultValue { get; set; } }
    public class PromptIntegerOptions : PromptNumericalOptions { public PromptIntegerOptions(string message) : base(message) { } public int DefaultValue { get; set; } }
    public class PromptDistanceOptions : PromptNumericalOptions
    {
        public PromptDistanceOptions(string message) : base(message) { }
        public double DefaultValue { get; set; }
        public bool UseBasePoint { get; set; }
        public Point3d BasePoint { get; set; }
    }
    public class PromptAngleOptions : PromptOptions
    {
        public PromptAngleOptions(string message) : base(message) { }
        public bool AllowNone { get; set; }
        public bool UseBasePoint { get; set; }
        public Point3d BasePoint { get; set; }
        public double DefaultValue { get; set; }
        public bool UseDefaultValue { get; set; }
    }

    public class PromptResult
    {
        public PromptStatus Status { get; internal set; }
        public string StringResult { get; internal set; } = "";
        internal PromptResult() { }
        internal PromptResult(PromptStatus s, string text) { Status = s; StringResult = text ?? ""; }
        public override string ToString() => "(" + Status + "," + StringResult + ")";
    }
    public class PromptPointResult : PromptResult { public Point3d Value { get; internal set; } }
    public class PromptEntityResult : PromptResult { public ObjectId ObjectId { get; internal set; } public Point3d PickedPoint { get; internal set; } }
    public class PromptDoubleResult : PromptResult { public double Value { get; internal set; } }
    public class PromptIntegerResult : PromptResult { public int Value { get; internal set; } }
    public class PromptSelectionResult : PromptResult { public SelectionSet Value { get; internal set; } }

    public class SelectedObject
    {
        public ObjectId ObjectId { get; }
        /// <summary>
        /// This stub always reports PickPoint, whatever way the object was chosen; the host reports
        /// the method actually used, such as window or crossing.
        /// </summary>
        public SelectionMethod SelectionMethod => SelectionMethod.PickPoint;
        internal SelectedObject(ObjectId id) { ObjectId = id; }
    }
    public enum SelectionMethod { NonGraphical = 0, PickPoint = 1, Crossing = 2, Window = 3, Fence = 4, Unavailable = -1 }

    /// <summary>A set of selected objects.</summary>
    public class SelectionSet : IEnumerable
    {
        readonly List<ObjectId> ids;
        internal SelectionSet(List<ObjectId> ids) { this.ids = ids; }
        public static SelectionSet FromObjectIds(ObjectId[] ids) => new SelectionSet(new List<ObjectId>(ids));
        public int Count => ids.Count;
        public SelectedObject this[int index] => new SelectedObject(ids[index]);
        public ObjectId[] GetObjectIds() => ids.ToArray();
        public IEnumerator GetEnumerator() { foreach (var id in ids) yield return new SelectedObject(id); }
    }

    /// <summary>Which objects a selection keeps, in the host's group-code form (0 type, 8 layer, 2 block name,
    /// 62 colour, 1 text, 1001 application; -4 with &lt;or or&gt; &lt;and and&gt; &lt;not not&gt;). Names may use * and ? and commas.</summary>
    public class SelectionFilter
    {
        readonly TypedValue[] values;
        public SelectionFilter(TypedValue[] value) { values = value ?? new TypedValue[0]; }

        internal bool Matches(Entity e)
        {
            int i = 0;
            return All(e, ref i, null);
        }
        bool All(Entity e, ref int i, string closer)
        {
            bool and = closer != "or>";
            bool result = and;
            while (i < values.Length)
            {
                var tv = values[i];
                if (tv.TypeCode == -4)
                {
                    string op = ((string)tv.Value).Trim().ToLowerInvariant();
                    i++;
                    if (op == "and>" || op == "or>" || op == "not>" || op == "xor>") return result;
                    bool r = op == "<not" ? !All(e, ref i, "not>") : op == "<or" ? All(e, ref i, "or>") : All(e, ref i, op == "<xor" ? "xor>" : "and>");
                    result = and ? result && r : result || r;
                    continue;
                }
                bool m = One(e, tv);
                result = and ? result && m : result || m;
                i++;
                if (closer == "not>") { if (i < values.Length && values[i].TypeCode == -4) i++; return m; }
            }
            return result;
        }
        static bool Wild(string pattern, string value)
        {
            foreach (var p in pattern.Split(','))
            {
                var rx = "^" + System.Text.RegularExpressions.Regex.Escape(p.Trim()).Replace("\\*", ".*").Replace("\\?", ".").Replace("\\#", "[0-9]") + "$";
                if (System.Text.RegularExpressions.Regex.IsMatch(value ?? "", rx, System.Text.RegularExpressions.RegexOptions.IgnoreCase)) return true;
            }
            return false;
        }
        static bool One(Entity e, TypedValue tv)
        {
            switch (tv.TypeCode)
            {
                case 0: return Wild((string)tv.Value, Teigha.Runtime.RXObject.GetClass(e.GetType()).DxfName);
                case 8: return Wild((string)tv.Value, e.Layer);
                case 2: return e is BlockReference br && Wild((string)tv.Value, br.Name);
                case 1: return (e is DBText t && Wild((string)tv.Value, t.TextString)) || (e is MText mt && Wild((string)tv.Value, mt.Contents));
                case 62: return e.ColorIndex == Convert.ToInt32(tv.Value);
                case 6: return Wild((string)tv.Value, e.Linetype);
                case 67: return (Convert.ToInt32(tv.Value) != 0) == (e.OwnerId != e.Database.CurrentSpaceId && e.BlockName != BlockTableRecord.ModelSpace);
                // Group code 410 is a layout name; this stub matches every entity on it, while the
                // host keeps only the entities of the named layout.
                case 410: return true;
                case 1001: return e.XData != null && Array.Exists(e.XData.AsArray(), x => x.TypeCode == 1001 && Wild((string)tv.Value, (string)x.Value));
                default: return true;
            }
        }
    }

    /// <summary>A window given to the user while the editor takes input; ending it brings the window back.</summary>
    public class EditorUserInteraction : IDisposable
    {
        internal EditorUserInteraction() { }
        /// <summary>
        /// This stub hides no window, so End restores nothing; in the host, StartUserInteraction
        /// hides the given window and End shows it again.
        /// </summary>
        public void End() { }
        public void Dispose() { End(); }
    }

    /// <summary>The document's command line: prompts read the typed answers; messages are printed.</summary>
    public class Editor
    {
        static readonly Queue<string> pending = new Queue<string>();
        public const string CancelWord = "*cancel*";
        /// <summary>Where answers come from (standard input unless a runner sets it).</summary>
        public static TextReader InputReader { get; set; } = Console.In;
        /// <summary>Where prompts and messages go.</summary>
        public static TextWriter Output { get; set; } = Console.Out;
        /// <summary>Write each answer after its prompt (so a run's transcript reads as a session).</summary>
        public static bool Echo { get; set; } = true;
        /// <summary>Queues typed input (SendStringToExecute): spaces and new lines end an answer.</summary>
        public static void Queue(string text)
        {
            var parts = text.Replace("\r", "").Split('\n', ' ');
            int n = parts.Length; while (n > 0 && parts[n - 1].Length == 0) n--;
            for (int i = 0; i < n; i++) pending.Enqueue(parts[i]);
        }
        static readonly Queue<string> sent = new Queue<string>();
        /// <summary>Keeps text sent to run as commands (SendStringToExecute) until the command line is free again.</summary>
        internal static void Send(string text) => sent.Enqueue(text);
        /// <summary>The Command prompt: text sent earlier is typed first (a command, then its answers), then the input.</summary>
        internal static string ReadCommand()
        {
            while (sent.Count > 0) Queue(sent.Dequeue());
            return ReadAnswer("Command");
        }
        /// <summary>Shows the prompt and reads one answer (queued input first); null at the end of input.</summary>
        public static string ReadAnswer(string prompt)
        {
            if (!string.IsNullOrEmpty(prompt)) Output.Write(prompt.TrimStart('\r', '\n') + ": ");
            string line = pending.Count > 0 ? pending.Dequeue() : InputReader.ReadLine();
            if (Echo) Output.WriteLine(line ?? "");
            Output.Flush();
            return line?.Trim();
        }
        static bool IsCancel(string a) => a == null || string.Equals(a, CancelWord, StringComparison.OrdinalIgnoreCase);

        public Document Document { get; }
        internal Editor(Document d) { Document = d; }
        ObjectId[] implied = new ObjectId[0];
        public Matrix3d CurrentUserCoordinateSystem { get; set; } = Matrix3d.Identity;
        public ObjectId CurrentViewportObjectId
        {
            get
            {
                var db = Document.Database;
                if (!db.TileMode) return db.PaperSpaceVportId;
                var vt = (ViewportTable)db.ViewportTableId.GetObject(OpenMode.ForRead);
                return vt.Has("*Active") ? vt["*Active"] : ObjectId.Null;
            }
        }

        public void WriteMessage(string message) => Output.Write(message);
        public void WriteMessage(string message, params object[] parameter) { Output.Write(parameter == null || parameter.Length == 0 ? message : string.Format(message, parameter)); Output.Flush(); }
        /// <summary>
        /// Every overload returns a fresh object and ignores its window argument in this stub.
        /// </summary>
        public EditorUserInteraction StartUserInteraction(IntPtr hwnd) => new EditorUserInteraction();
        public EditorUserInteraction StartUserInteraction(System.Windows.Forms.Control modalForm) => new EditorUserInteraction();
        public EditorUserInteraction StartUserInteraction(System.Windows.Forms.IWin32Window window) => new EditorUserInteraction();
        /// <summary>
        /// Regen is an empty body in this stub, while the host regenerates the drawing's display.
        /// </summary>
        public void Regen() { }
        /// <summary>
        /// This stub is empty: TILEMODE and the current space stay as they were, while the host
        /// makes paper space current.
        /// </summary>
        public void SwitchToPaperSpace() { }
        /// <summary>World point under a pixel of the drawing window (VIEWCTR, VIEWSIZE, SCREENSIZE; pixel Y grows downward).</summary>
        public Point3d PointToWorld(System.Drawing.Point pt)
        {
            var size = (Point2d)Document.GetVariable("SCREENSIZE"); var c = (Point3d)Document.GetVariable("VIEWCTR"); double h = Convert.ToDouble(Document.GetVariable("VIEWSIZE"));
            double unit = h / size.Y;
            return new Point3d(c.X + (pt.X - size.X / 2) * unit, c.Y - (pt.Y - size.Y / 2) * unit, 0);
        }
        /// <summary>
        /// The viewport number is ignored in this stub, so the mapping always uses the same
        /// SCREENSIZE, VIEWCTR and VIEWSIZE; the host maps through the numbered viewport.
        /// </summary>
        public Point3d PointToWorld(System.Drawing.Point pt, int vpNum) => PointToWorld(pt);

        static bool TryNumber(string s, out double v) => double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out v);
        static bool TryPoint(string s, Point3d? basePoint, out Point3d p)
        {
            p = default(Point3d);
            bool rel = s.StartsWith("@");
            var parts = (rel ? s.Substring(1) : s).Split(',');
            if (parts.Length < 2 || parts.Length > 3) return false;
            var v = new double[3];
            for (int i = 0; i < parts.Length; i++) if (!TryNumber(parts[i].Trim(), out v[i])) return false;
            p = new Point3d(v[0], v[1], v[2]);
            if (rel) { var b = basePoint ?? Point3d.Origin; p = new Point3d(b.X + p.X, b.Y + p.Y, b.Z + p.Z); }
            return true;
        }
        static T Done<T>(T r, PromptStatus s, string text = null) where T : PromptResult { r.Status = s; r.StringResult = text ?? ""; return r; }

        public PromptPointResult GetPoint(string message) => GetPoint(new PromptPointOptions(message));
        public PromptPointResult GetPoint(PromptPointOptions options)
        {
            while (true)
            {
                var a = ReadAnswer(options.FullMessage);
                if (IsCancel(a)) return Done(new PromptPointResult(), PromptStatus.Cancel);
                if (a.Length == 0) return Done(new PromptPointResult(), PromptStatus.None);
                var k = options.Keywords.Match(a);
                if (k != null) return Done(new PromptPointResult(), PromptStatus.Keyword, k.GlobalName);
                if (TryPoint(a, options.UseBasePoint ? options.BasePoint : (Point3d?)null, out var p)) return Done(new PromptPointResult { Value = p }, PromptStatus.OK);
                WriteMessage("\nPoint or option keyword required.\n");
            }
        }

        /// <summary>The resident, unerased entity with this handle (hexadecimal) in the drawing, or null.</summary>
        Entity ByHandle(string h)
        {
            if (!long.TryParse(h, NumberStyles.HexNumber, CultureInfo.InvariantCulture, out var v)) return null;
            return Document.Database.TryGetObjectId(new Handle(v), out var id) && !id.IsErased ? id.GetObject(OpenMode.ForRead) as Entity : null;
        }

        public PromptEntityResult GetEntity(string message) => GetEntity(new PromptEntityOptions(message));
        public PromptEntityResult GetEntity(PromptEntityOptions options)
        {
            while (true)
            {
                var a = ReadAnswer(options.FullMessage);
                if (IsCancel(a)) return Done(new PromptEntityResult(), PromptStatus.Cancel);
                if (a.Length == 0) return Done(new PromptEntityResult(), options.AllowNone ? PromptStatus.None : PromptStatus.Error);
                var k = options.Keywords.Match(a);
                if (k != null) return Done(new PromptEntityResult(), PromptStatus.Keyword, k.GlobalName);
                var parts = a.Split(new[] { ' ' }, 2, StringSplitOptions.RemoveEmptyEntries);
                var e = ByHandle(parts[0]);
                if (e == null) { WriteMessage("\nNothing selected.\n"); continue; }
                if (!options.Allows(e.GetType())) { WriteMessage("\n" + options.reject + "\n"); continue; }
                Point3d picked;
                if (parts.Length > 1 && TryPoint(parts[1], null, out var given)) picked = e is Curve c ? c.GetClosestPointTo(given, false) : given;
                else { picked = Point3d.Origin; foreach (var g in PointsOf(e)) { picked = g; break; } }
                return Done(new PromptEntityResult { ObjectId = e.ObjectId, PickedPoint = picked }, PromptStatus.OK);
            }
        }
        static IEnumerable<Point3d> PointsOf(Entity e) { var pc = new Point3dCollection(); e.GetGripPoints(pc, new IntegerCollection(), new IntegerCollection()); return pc; }

        /// <summary>The unerased entities of the current space that pass the filter.</summary>
        List<ObjectId> Candidates(SelectionFilter filter)
        {
            var db = Document.Database; var r = new List<ObjectId>();
            foreach (ObjectId id in (BlockTableRecord)db.CurrentSpaceId.GetObject(OpenMode.ForRead))
                if (id.GetObject(OpenMode.ForRead) is Entity e && (filter == null || filter.Matches(e))) r.Add(id);
            return r;
        }
        PromptSelectionResult Selection(List<ObjectId> ids) =>
            ids.Count == 0 ? Done(new PromptSelectionResult(), PromptStatus.Error) : Done(new PromptSelectionResult { Value = new SelectionSet(ids) }, PromptStatus.OK);

        public PromptSelectionResult GetSelection() => GetSelection(new PromptSelectionOptions(), null);
        public PromptSelectionResult GetSelection(SelectionFilter filter) => GetSelection(new PromptSelectionOptions(), filter);
        public PromptSelectionResult GetSelection(PromptSelectionOptions options) => GetSelection(options, null);
        public PromptSelectionResult GetSelection(PromptSelectionOptions options, SelectionFilter filter)
        {
            var a = ReadAnswer(options.MessageForAdding);
            if (IsCancel(a)) return Done(new PromptSelectionResult(), PromptStatus.Cancel);
            var ok = Candidates(filter);
            if (string.Equals(a, "all", StringComparison.OrdinalIgnoreCase)) return Selection(options.SingleOnly && ok.Count > 1 ? ok.GetRange(0, 1) : ok);
            var r = new List<ObjectId>();
            foreach (var h in a.Split(new[] { ' ', ',', ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                var e = ByHandle(h);
                if (e != null && ok.Contains(e.ObjectId) && !r.Contains(e.ObjectId)) r.Add(e.ObjectId);
                if (options.SingleOnly && r.Count == 1) break;
            }
            return Selection(r);
        }
        public PromptSelectionResult SelectAll() => Selection(Candidates(null));
        public PromptSelectionResult SelectAll(SelectionFilter filter) => Selection(Candidates(filter));
        public PromptSelectionResult SelectImplied() => Selection(new List<ObjectId>(Array.FindAll(implied, i => !i.IsErased)));
        public void SetImpliedSelection(ObjectId[] selectedObjects) { implied = selectedObjects ?? new ObjectId[0]; Document.RaiseImpliedSelectionChanged(); }
        public void SetImpliedSelection(SelectionSet selectionSet) => SetImpliedSelection(selectionSet?.GetObjectIds());

        public PromptResult GetKeywords(string message, params string[] globalKeywords)
        {
            var o = new PromptKeywordOptions(message); foreach (var k in globalKeywords) o.Keywords.Add(k);
            return GetKeywords(o);
        }
        public PromptResult GetKeywords(PromptKeywordOptions options)
        {
            while (true)
            {
                var a = ReadAnswer(options.FullMessage);
                if (IsCancel(a)) return new PromptResult(PromptStatus.Cancel, "");
                if (a.Length == 0)
                {
                    if (!string.IsNullOrEmpty(options.Keywords.Default)) return new PromptResult(PromptStatus.OK, options.Keywords.Default);
                    if (options.AllowNone) return new PromptResult(PromptStatus.None, "");
                    continue;
                }
                var k = options.Keywords.Match(a);
                if (k != null) return new PromptResult(PromptStatus.OK, k.GlobalName);
                WriteMessage("\nInvalid option keyword.\n");
            }
        }

        public PromptResult GetString(string message) => GetString(new PromptStringOptions(message));
        public PromptResult GetString(PromptStringOptions options)
        {
            var a = ReadAnswer(options.FullMessage);
            if (IsCancel(a)) return new PromptResult(PromptStatus.Cancel, "");
            if (a.Length == 0 && options.UseDefaultValue) return new PromptResult(PromptStatus.OK, options.DefaultValue);
            var k = options.Keywords.Match(a);
            if (k != null) return new PromptResult(PromptStatus.Keyword, k.GlobalName);
            if (!options.AllowSpaces && a.Contains(" ")) a = a.Substring(0, a.IndexOf(' '));
            return new PromptResult(PromptStatus.OK, a);
        }

        /// <summary>Reads a number; empty gives the default (or None), keywords give Keyword.</summary>
        T Number<T>(PromptOptions o, bool allowNone, bool useDefault, Func<double, T> make, Func<double, string> invalid, Func<string, double?> parse) where T : PromptResult, new()
        {
            while (true)
            {
                var a = ReadAnswer(o.FullMessage);
                if (IsCancel(a)) return Done(new T(), PromptStatus.Cancel);
                if (a.Length == 0)
                {
                    if (useDefault) return Done(make(double.NaN), PromptStatus.OK);
                    if (allowNone) return Done(new T(), PromptStatus.None);
                    continue;
                }
                var k = o.Keywords.Match(a);
                if (k != null) return Done(new T(), PromptStatus.Keyword, k.GlobalName);
                var v = parse(a);
                if (v == null) { WriteMessage("\nRequires numeric value.\n"); continue; }
                var why = invalid(v.Value);
                if (why != null) { WriteMessage("\n" + why + "\n"); continue; }
                return Done(make(v.Value), PromptStatus.OK);
            }
        }
        static double? Parse(string a) => TryNumber(a, out var v) ? v : (double?)null;

        public PromptDoubleResult GetDouble(string message) => GetDouble(new PromptDoubleOptions(message));
        public PromptDoubleResult GetDouble(PromptDoubleOptions options) =>
            Number(options, options.AllowNone, options.UseDefaultValue, v => new PromptDoubleResult { Value = double.IsNaN(v) ? options.DefaultValue : v }, v => null, Parse);
        public PromptIntegerResult GetInteger(string message) => GetInteger(new PromptIntegerOptions(message));
        public PromptIntegerResult GetInteger(PromptIntegerOptions options) =>
            Number(options, options.AllowNone, options.UseDefaultValue, v => new PromptIntegerResult { Value = double.IsNaN(v) ? options.DefaultValue : (int)v },
                v => v != Math.Floor(v) ? "Requires an integer value." : null, Parse);
        public PromptDoubleResult GetDistance(string message) => GetDistance(new PromptDistanceOptions(message));
        public PromptDoubleResult GetDistance(PromptDistanceOptions options) =>
            Number(options, options.AllowNone, options.UseDefaultValue, v => new PromptDoubleResult { Value = double.IsNaN(v) ? options.DefaultValue : v }, v => null,
                a => TryPoint(a, null, out var p) && options.UseBasePoint ? p.DistanceTo(options.BasePoint) : Parse(a));
        /// <summary>An angle typed in degrees (or as a point seen from the base point); the result is in radians.</summary>
        public PromptDoubleResult GetAngle(string message) => GetAngle(new PromptAngleOptions(message));
        /// <summary>
        /// Typed numbers are always read as degrees here, whatever AUNITS holds; the host reads
        /// them in the current angular units. For example, an answer of 90 gives 90 × π / 180 ≈
        /// 1.5708 radians.
        /// </summary>
        public PromptDoubleResult GetAngle(PromptAngleOptions options) =>
            Number(options, options.AllowNone, options.UseDefaultValue, v => new PromptDoubleResult { Value = double.IsNaN(v) ? options.DefaultValue : v },
                v => null,
                a => TryPoint(a, null, out var p) && options.UseBasePoint ? Math.Atan2(p.Y - options.BasePoint.Y, p.X - options.BasePoint.X) : Parse(a) * Math.PI / 180);
    }
}
