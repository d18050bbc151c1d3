// Stand-in for the CAD host's COM-style API (namespace BricscadApp): the application, its documents, the utility
// object (prompts answered from the host runner's input through the .NET editor, and angle and point maths) and the
// selection sets. Views over the .NET stand-in's documents; Bricscad.ApplicationServices.Application.AcadApplication
// makes and keeps the one AcadApplication.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.CompilerServices;
using Bricscad.ApplicationServices;
using Bricscad.EditorInput;
using BricscadDb;
using CadHostCom;
using Teigha.DatabaseServices;
using Teigha.Geometry;

namespace BricscadApp
{
    public interface IAcadApplication
    {
    }

    /// <summary>Display preferences of the application (the parts only declare one).</summary>
    public class AcadPreferencesDisplay
    {
    }

    public class AcadApplication : IAcadApplication
    {
        static readonly ConditionalWeakTable<Document, AcadDocument> docs = new ConditionalWeakTable<Document, AcadDocument>();
        readonly Stack<(Point3d c, double h)> views = new Stack<(Point3d, double)>();

        /// <summary>Made once by the .NET stand-in (Application.AcadApplication); lets every drawing object give its COM object.</summary>
        public AcadApplication()
        {
            DBObject.AcadObjectFactory = Com.Wrap;
        }

        internal static AcadApplication Instance => (AcadApplication)Bricscad.ApplicationServices.Application.AcadApplication;
        internal static AcadDocument Of(Document d) => d == null ? null : docs.GetValue(d, x => new AcadDocument(x));

        public AcadApplication Application => this;
        public string Name => "CAD host stand-in";

        public AcadDocument ActiveDocument
        {
            get => Of(Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument) ?? throw Com.Error("No document is open");
            set => Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument = value.doc;
        }

        public AcadDocuments Documents => new AcadDocuments();

        /// <summary>Redraws the screen (nothing to do without one).</summary>
        public void Update() { }

        // The view is the active document's VIEWCTR (centre) and VIEWSIZE (height).
        Document View => Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument;
        void SetView(Point3d c, double h)
        {
            var d = View;
            views.Push(((Point3d)d.GetVariable("VIEWCTR"), Convert.ToDouble(d.GetVariable("VIEWSIZE"))));
            d.SetVariable("VIEWCTR", new Point3d(c.X, c.Y, 0));
            if (h > 0) d.SetVariable("VIEWSIZE", h);
        }

        /// <summary>Centres the view on the point with the given view height.</summary>
        public void ZoomCenter(object Center, double Magnify) => SetView(Com.Pt(Center), Magnify);

        public void ZoomWindow(object LowerLeft, object UpperRight)
        {
            Point3d a = Com.Pt(LowerLeft), b = Com.Pt(UpperRight);
            var s = (Point2d)View.GetVariable("SCREENSIZE");
            double h = Math.Max(Math.Abs(b.Y - a.Y), Math.Abs(b.X - a.X) * s.Y / s.X);
            SetView(new Point3d((a.X + b.X) / 2, (a.Y + b.Y) / 2, 0), h);
        }

        public void ZoomExtents()
        {
            Point3d a = (Point3d)View.GetVariable("EXTMIN"), b = (Point3d)View.GetVariable("EXTMAX");
            ZoomWindow(Com.Arr(a), Com.Arr(b));
        }

        public void ZoomAll() => ZoomExtents();

        /// <summary>Scales the view: absolute (relative to the drawing's extents) or relative to the current view.</summary>
        public void ZoomScaled(double scale, AcZoomScaleType ScaleType)
        {
            if (scale <= 0) throw Com.Error("Invalid argument: scale " + scale);
            var c = (Point3d)View.GetVariable("VIEWCTR");
            double h = Convert.ToDouble(View.GetVariable("VIEWSIZE"));
            if (ScaleType == AcZoomScaleType.acZoomScaledAbsolute)
            {
                Point3d a = (Point3d)View.GetVariable("EXTMIN"), b = (Point3d)View.GetVariable("EXTMAX");
                h = Math.Max(b.Y - a.Y, 1);
            }
            SetView(c, h / scale);
        }

        public void ZoomPrevious()
        {
            if (views.Count == 0) return;
            var (c, h) = views.Pop();
            View.SetVariable("VIEWCTR", c); View.SetVariable("VIEWSIZE", h);
        }
    }

    public class AcadDocuments : IEnumerable
    {
        public int Count => Application.DocumentManager.Count;
        public IEnumerator GetEnumerator() =>
            Application.DocumentManager.Cast<Document>().Select(AcadApplication.Of).ToList().GetEnumerator();
    }

    /// <summary>An open drawing.</summary>
    public class AcadDocument
    {
        internal readonly Document doc;
        Database db => doc.Database;
        AcadUtility utility;
        AcadSelectionSets sets;
        AcadPViewport activeViewport;
        internal AcadDocument(Document d) { doc = d; }

        public AcadApplication Application => AcadApplication.Instance;
        public AcadUtility Utility => utility ?? (utility = new AcadUtility(doc));
        public AcadSelectionSets SelectionSets => sets ?? (sets = new AcadSelectionSets(doc));
        public AcadDatabase Database => new AcadDatabase(db);

        BlockTableRecord Space(string name) => (BlockTableRecord)((BlockTable)db.BlockTableId.GetObject(OpenMode.ForRead))[name].GetObject(OpenMode.ForRead);
        public AcadModelSpace ModelSpace => (AcadModelSpace)Com.Wrap(Space(BlockTableRecord.ModelSpace));
        public AcadPaperSpace PaperSpace => (AcadPaperSpace)Com.Wrap(Space(BlockTableRecord.PaperSpace));
        public AcadBlocks Blocks => new AcadBlocks(db);
        public AcadLayers Layers => new AcadLayers(db);
        public AcadTextStyles TextStyles => new AcadTextStyles(db);
        public AcadLineTypes Linetypes => new AcadLineTypes(db);
        public AcadDictionaries Dictionaries => new AcadDictionaries(db);
        public AcadGroups Groups => new AcadGroups(db);
        public AcadLayouts Layouts => new AcadLayouts(db);

        /// <summary>"Drawing1.dwg" and the like; FullName adds the folder of a saved drawing (empty for one never saved).</summary>
        public string Name => System.IO.Path.GetFileName(doc.Name);
        public string FullName => System.IO.Path.IsPathRooted(doc.Name) ? doc.Name : "";
        public string Path => System.IO.Path.IsPathRooted(doc.Name) ? System.IO.Path.GetDirectoryName(doc.Name) : "";

        public AcWindowState WindowState { get; set; } = AcWindowState.acMax;

        /// <summary>A system variable: points come as arrays of doubles.</summary>
        public object GetVariable(string Name)
        {
            object v;
            try { v = doc.GetVariable(Name); }
            catch (System.Exception ex) { throw Com.Error(ex.Message); }
            if (v is Point3d p) return Com.Arr(p);
            if (v is Point2d q) return new[] { q.X, q.Y };
            return v;
        }

        /// <summary>Sets a system variable, the value taking the variable's own type.</summary>
        public void SetVariable(string Name, object Value)
        {
            try
            {
                object old = null;
                try { old = doc.GetVariable(Name); } catch (System.Exception) { }
                switch (old)
                {
                    case Point3d _: Value = Com.Pt(Value); break;
                    case Point2d _: var p = Com.Pt(Value); Value = new Point2d(p.X, p.Y); break;
                    case double _: Value = Convert.ToDouble(Value); break;
                    case short _: Value = Convert.ToInt16(Value); break;
                    case int _: Value = Convert.ToInt32(Value); break;
                    case string _: Value = Convert.ToString(Value); break;
                }
                doc.SetVariable(Name, Value);
            }
            catch (System.Runtime.InteropServices.COMException) { throw; }
            catch (System.Exception ex) { throw Com.Error(ex.Message); }
        }

        public AcadLayer ActiveLayer
        {
            get => (AcadLayer)Com.Wrap(db.Clayer.GetObject(OpenMode.ForRead));
            set
            {
                var l = (LayerTableRecord)value.obj;
                if (l.IsFrozen) throw Com.Error("Invalid input: a frozen layer can't be made current");
                db.Clayer = l.ObjectId;
            }
        }

        /// <summary>The object with the handle (hexadecimal).</summary>
        public AcadObject HandleToObject(string Handle)
        {
            if (long.TryParse(Handle, NumberStyles.HexNumber, CultureInfo.InvariantCulture, out var h) && db.TryGetObjectId(new Teigha.DatabaseServices.Handle(h), out var id) && !id.IsErased)
                return Com.Wrap(id.GetObject(OpenMode.ForRead));
            throw Com.Error("Unknown handle " + Handle);
        }

        public AcadObject ObjectIdToObject(long ObjectID)
        {
            var id = new ObjectId(new IntPtr(ObjectID));
            if (id.IsNull || id.IsErased) throw Com.Error("Invalid object id " + ObjectID);
            return Com.Wrap(id.GetObject(OpenMode.ForRead));
        }

        /// <summary>Model space (the model tab) or paper space (a layout).</summary>
        public AcActiveSpace ActiveSpace
        {
            get => db.TileMode ? AcActiveSpace.acModelSpace : AcActiveSpace.acPaperSpace;
            set => db.TileMode = value == AcActiveSpace.acModelSpace;
        }

        /// <summary>On a layout: whether work goes through a viewport into model space.</summary>
        public bool MSpace { get; set; }

        public AcadPViewport ActivePViewport
        {
            get => activeViewport ?? (AcadPViewport)Com.Wrap(db.PaperSpaceVportId.GetObject(OpenMode.ForRead));
            set => activeViewport = value;
        }

        public AcadLayout ActiveLayout
        {
            get => (AcadLayout)Com.Wrap(LayoutManager.Current.GetLayoutId(LayoutManager.Current.CurrentLayout).GetObject(OpenMode.ForRead));
            set
            {
                var name = ((Layout)value.obj).LayoutName;
                LayoutManager.Current.CurrentLayout = name;
                db.TileMode = name.Equals("Model", StringComparison.OrdinalIgnoreCase);
            }
        }

        /// <summary>Types the text on the command line (it runs once the current command is over).</summary>
        public void SendCommand(string Command) => doc.SendStringToExecute(Command, true, false, true);

        /// <summary>Writes the selected entities to a new drawing file.</summary>
        public void Wblock(string FileName, AcadSelectionSet SelectionSet)
        {
            var ids = new ObjectIdCollection(SelectionSet.items.Select(o => o.ObjectId).ToArray());
            using (var d = db.Wblock(ids, Point3d.Origin)) d.SaveAs(FileName, DwgVersion.Current);
        }

        public void Activate() => Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument = doc;

        public void Save()
        {
            if (FullName == "") throw Com.Error("The drawing has no file name yet");
            db.SaveAs(doc.Name, DwgVersion.Current);
        }
    }

    /// <summary>Prompts on the command line (answered from the runner's input like the editor's prompts) and angle and
    /// point maths. A prompt left empty, cancelled, or answered with a keyword fails, as the host's do; GetInput then
    /// gives the keyword.</summary>
    public class AcadUtility
    {
        readonly Document doc;
        int bits;
        string[] keywords = new string[0];
        string input = "";
        internal AcadUtility(Document d) { doc = d; }
        Editor ed => doc.Editor;

        /// <summary>Sets up the next prompt: bit 1 refuses an empty answer; keywords separated by spaces.</summary>
        public void InitializeUserInput(int Bits, object KeyWordList = null)
        {
            bits = Bits;
            keywords = (KeyWordList as string ?? "").Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
        }

        /// <summary>The keyword (or other text) given to the last prompt that failed on it.</summary>
        public string GetInput() => input;

        public void Prompt(string Message) => ed.WriteMessage(Message);

        // Runs one prompt with the keywords set up for it; turns what isn't a value into the host's COM error.
        T Ask<T>(PromptOptions o, Func<PromptOptions, T> ask) where T : PromptResult
        {
            foreach (var k in keywords) o.Keywords.Add(k);
            bool noEmpty = (bits & 1) != 0;
            bits = 0; keywords = new string[0];
            while (true)
            {
                var r = ask(o);
                switch (r.Status)
                {
                    case PromptStatus.OK: return r;
                    case PromptStatus.Keyword: input = r.StringResult; throw Com.Error("User input is a keyword");
                    case PromptStatus.None: if (noEmpty) continue; input = ""; throw Com.Error("Null input");
                    default: input = ""; throw Com.Error("User cancelled the input");
                }
            }
        }

        static string Msg(object prompt) => prompt as string ?? "";
        static bool Given(object p) => p != null && !(p is System.Reflection.Missing) && p is Array;

        public object GetPoint(object Point = null, object Prompt = null)
        {
            var o = new PromptPointOptions(Msg(Prompt)) { AllowNone = true };
            if (Given(Point)) { o.UseBasePoint = true; o.BasePoint = Com.Pt(Point); }
            return Com.Arr(Ask(o, x => ed.GetPoint((PromptPointOptions)x)).Value);
        }

        /// <summary>The entity picked (given by its handle, optionally followed by the picked point).</summary>
        public void GetEntity(out object PickedObject, out object PickedPoint, object Prompt = null)
        {
            var r = Ask(new PromptEntityOptions(Msg(Prompt)) { AllowNone = true }, x => ed.GetEntity((PromptEntityOptions)x));
            PickedObject = Com.Wrap(r.ObjectId.GetObject(OpenMode.ForRead));
            PickedPoint = Com.Arr(r.PickedPoint);
        }

        /// <summary>A string; with HasSpaces 0 it ends at the first space.</summary>
        public string GetString(int HasSpaces, object Prompt = null) =>
            Ask(new PromptStringOptions(Msg(Prompt)) { AllowSpaces = HasSpaces != 0 }, x => ed.GetString((PromptStringOptions)x)).StringResult;

        public string GetKeyword(object Prompt = null)
        {
            return Ask(new PromptKeywordOptions(Msg(Prompt)) { AllowNone = true }, x => ed.GetKeywords((PromptKeywordOptions)x)).StringResult;
        }

        public double GetReal(object Prompt = null) =>
            Ask(new PromptDoubleOptions(Msg(Prompt)) { AllowNone = true }, x => ed.GetDouble((PromptDoubleOptions)x)).Value;

        public int GetInteger(object Prompt = null) =>
            Ask(new PromptIntegerOptions(Msg(Prompt)) { AllowNone = true }, x => ed.GetInteger((PromptIntegerOptions)x)).Value;

        /// <summary>A distance typed, or to a point typed from the base point.</summary>
        public double GetDistance(object Point = null, object Prompt = null)
        {
            var o = new PromptDistanceOptions(Msg(Prompt)) { AllowNone = true };
            if (Given(Point)) { o.UseBasePoint = true; o.BasePoint = Com.Pt(Point); }
            return Ask(o, x => ed.GetDistance((PromptDistanceOptions)x)).Value;
        }

        /// <summary>An angle typed in degrees, or the direction to a point typed from the base point, measured from
        /// ANGBASE counter-clockwise; radians.</summary>
        public double GetAngle(object Point = null, object Prompt = null) => Angle(Point, Prompt) - AngBase;

        /// <summary>As GetAngle, but measured from the X axis whatever ANGBASE is.</summary>
        public double GetOrientation(object Point = null, object Prompt = null) => Angle(Point, Prompt);

        double Angle(object point, object prompt)
        {
            var o = new PromptAngleOptions(Msg(prompt)) { AllowNone = true };
            if (Given(point)) { o.UseBasePoint = true; o.BasePoint = Com.Pt(point); }
            return Norm(Ask(o, x => ed.GetAngle((PromptAngleOptions)x)).Value);
        }

        double AngBase => Convert.ToDouble(doc.GetVariable("ANGBASE"));
        static double Norm(double a) { a %= 2 * Math.PI; return a < 0 ? a + 2 * Math.PI : a; }

        /// <summary>The angle of the line from the start to the end point, counter-clockwise from the X axis (0 to 2 pi).</summary>
        public double AngleFromXAxis(object StartPoint, object EndPoint)
        {
            Point3d a = Com.Pt(StartPoint), b = Com.Pt(EndPoint);
            return Norm(Math.Atan2(b.Y - a.Y, b.X - a.X));
        }

        /// <summary>The point at the distance along the angle from the point (Z kept).</summary>
        public object PolarPoint(object Point, double Angle, double Distance)
        {
            var p = Com.Pt(Point);
            return new[] { p.X + Distance * Math.Cos(Angle), p.Y + Distance * Math.Sin(Angle), p.Z };
        }

        /// <summary>An angle (radians) written in the unit, with Precision decimals (degrees, minutes and seconds: precision
        /// 0 to 8 shows d, d m, d m s, then decimals of seconds).</summary>
        public string AngleToString(double Angle, AcAngleUnits Unit, int Precision)
        {
            double deg = Norm(Angle) * 180 / Math.PI;
            string f = "F" + Math.Max(0, Precision);
            switch (Unit)
            {
                case AcAngleUnits.acRadians: return Norm(Angle).ToString(f, CultureInfo.InvariantCulture) + "r";
                case AcAngleUnits.acGrads: return (deg * 400 / 360).ToString(f, CultureInfo.InvariantCulture) + "g";
                case AcAngleUnits.acDegreeMinuteSeconds:
                    {
                        double secs = Math.Round(deg * 3600, Math.Max(0, Precision - 4));
                        int d = (int)(secs / 3600), m = (int)((secs - d * 3600) / 60);
                        double s = secs - d * 3600 - m * 60;
                        if (Precision < 1) return Math.Round(deg) % 360 + "d";
                        if (Precision < 3) return d + "d" + m + "'";
                        return d + "d" + m + "'" + s.ToString("F" + Math.Max(0, Precision - 4), CultureInfo.InvariantCulture) + "\"";
                    }
                default: return deg.ToString(f, CultureInfo.InvariantCulture);
            }
        }

        /// <summary>A point (or with Disp 1 a displacement) from one coordinate system to another. The user system is the
        /// editor's; display and paper space systems are the world's (plan view, no viewport twist).</summary>
        public object TranslateCoordinates(object Point, AcCoordinateSystem FromCoordSystem, AcCoordinateSystem ToCoordSystem, int Displacement, object OCSNormal = null)
        {
            var p = Com.Pt(Point);
            var ucs = ed.CurrentUserCoordinateSystem;
            Matrix3d toWorld = FromCoordSystem == AcCoordinateSystem.acUCS ? ucs : Matrix3d.Identity;
            Matrix3d fromWorld = ToCoordSystem == AcCoordinateSystem.acUCS ? ucs.Inverse() : Matrix3d.Identity;
            var m = fromWorld * toWorld;
            if (Displacement != 0) { var v = new Vector3d(p.X, p.Y, p.Z).TransformBy(m); return new[] { v.X, v.Y, v.Z }; }
            return Com.Arr(p.TransformBy(m));
        }
    }

    /// <summary>The named selection sets of a document.</summary>
    public class AcadSelectionSets : IEnumerable
    {
        readonly Document doc;
        internal readonly List<AcadSelectionSet> sets = new List<AcadSelectionSet>();
        internal AcadSelectionSets(Document d) { doc = d; }

        public int Count => sets.Count;
        public IEnumerator GetEnumerator() => sets.ToList().GetEnumerator();

        public AcadSelectionSet Item(object Index)
        {
            if (Index is string s) return sets.Find(x => x.Name.Equals(s, StringComparison.OrdinalIgnoreCase)) ?? throw Com.Error("Key not found: selection set " + s);
            int i = Convert.ToInt32(Index);
            if (i < 0 || i >= sets.Count) throw Com.Error("Invalid index " + i);
            return sets[i];
        }

        /// <summary>A new empty set; the name must not be taken.</summary>
        public AcadSelectionSet Add(string Name)
        {
            if (sets.Exists(x => x.Name.Equals(Name, StringComparison.OrdinalIgnoreCase))) throw Com.Error("Duplicate record name: selection set " + Name);
            var s = new AcadSelectionSet(this, doc, Name);
            sets.Add(s);
            return s;
        }
    }

    /// <summary>A named set of entities, filled by the Select methods (optionally through a DXF-code filter).</summary>
    public class AcadSelectionSet : IEnumerable
    {
        readonly AcadSelectionSets owner;
        readonly Document doc;
        internal readonly List<Entity> items = new List<Entity>();
        internal AcadSelectionSet(AcadSelectionSets owner, Document d, string name) { this.owner = owner; doc = d; Name = name; }

        public string Name { get; }
        public AcadApplication Application => AcadApplication.Instance;

        List<Entity> Live => items.Where(e => !e.IsErased).ToList();
        public int Count => Live.Count;
        public AcadEntity Item(object Index)
        {
            var l = Live; int i = Convert.ToInt32(Index);
            if (i < 0 || i >= l.Count) throw Com.Error("Invalid index " + i);
            return (AcadEntity)Com.Wrap(l[i]);
        }
        public IEnumerator GetEnumerator() => Live.Select(Com.Wrap).ToList().GetEnumerator();

        /// <summary>Removes the set from the document's selection sets.</summary>
        public void Delete() { items.Clear(); owner.sets.Remove(this); }
        public void Clear() => items.Clear();

        /// <summary>Erases every entity in the set, and empties it.</summary>
        public void Erase()
        {
            foreach (var e in Live) e.Erase();
            items.Clear();
        }

        public void AddItems(object Items)
        {
            foreach (var o in Com.Objects(Items)) if (o is Entity e && !items.Contains(e)) items.Add(e);
        }

        // The filter the two arrays make (codes, values); none when both are missing.
        static SelectionFilter Filter(object types, object values)
        {
            if (!(types is Array t) || !(values is Array v)) return null;
            if (t.Length != v.Length) throw Com.Error("Invalid argument: filter type and data arrays differ in length");
            var codes = Com.Doubles(t);
            int lo = v.GetLowerBound(0);
            return new SelectionFilter(codes.Select((c, i) => new TypedValue((int)c, v.GetValue(lo + i))).ToArray());
        }

        void Take(IEnumerable<Entity> found)
        {
            foreach (var e in found) if (!items.Contains(e)) items.Add(e);
        }

        // The entities of every space (model and layouts) that pass the filter (the editor's filter test).
        IEnumerable<Entity> Everywhere(SelectionFilter f)
        {
            var bt = (BlockTable)doc.Database.BlockTableId.GetObject(OpenMode.ForRead);
            foreach (ObjectId bid in bt)
                if (bid.GetObject(OpenMode.ForRead) is BlockTableRecord b && b.IsLayout)
                    foreach (ObjectId id in b)
                        if (!id.IsErased && id.GetObject(OpenMode.ForRead) is Entity e && (f == null || f.Matches(e))) yield return e;
        }

        // The entities of the current space that pass the filter.
        IEnumerable<Entity> Current(SelectionFilter f)
        {
            var r = f == null ? doc.Editor.SelectAll() : doc.Editor.SelectAll(f);
            return r.Status == PromptStatus.OK ? r.Value.GetObjectIds().Select(i => (Entity)i.GetObject(OpenMode.ForRead)) : Enumerable.Empty<Entity>();
        }

        /// <summary>Adds entities: all of them, or those inside (window) or inside or crossing (crossing) the box
        /// of the two corners, or the last one made.</summary>
        public void Select(AcSelect Mode, object Point1 = null, object Point2 = null, object FilterType = null, object FilterData = null)
        {
            var f = Filter(FilterType, FilterData);
            switch (Mode)
            {
                case AcSelect.acSelectionSetAll: Take(Everywhere(f)); break;
                case AcSelect.acSelectionSetWindow:
                case AcSelect.acSelectionSetCrossing:
                    Point3d a = Com.Pt(Point1), b = Com.Pt(Point2);
                    var box = new List<Point3d> { new Point3d(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), 0), new Point3d(Math.Max(a.X, b.X), Math.Min(a.Y, b.Y), 0),
                                                  new Point3d(Math.Max(a.X, b.X), Math.Max(a.Y, b.Y), 0), new Point3d(Math.Min(a.X, b.X), Math.Max(a.Y, b.Y), 0) };
                    Take(Current(f).Where(e => Fence.Takes(e, box, Mode == AcSelect.acSelectionSetCrossing)));
                    break;
                case AcSelect.acSelectionSetLast:
                    var last = Current(f).LastOrDefault();
                    if (last != null) Take(new[] { last });
                    break;
                default: throw Com.Error("Invalid argument: selection mode " + Mode);
            }
        }

        /// <summary>Adds the entities inside (window polygon) or inside or crossing (crossing polygon) the polygon of the
        /// points (x,y,z triples).</summary>
        public void SelectByPolygon(AcSelect Mode, object PointsList, object FilterType = null, object FilterData = null)
        {
            if (Mode != AcSelect.acSelectionSetWindowPolygon && Mode != AcSelect.acSelectionSetCrossingPolygon && Mode != AcSelect.acSelectionSetFence)
                throw Com.Error("Invalid argument: selection mode " + Mode);
            var poly = Com.Points(PointsList, 3);
            var f = Filter(FilterType, FilterData);
            Take(Current(f).Where(e => Mode == AcSelect.acSelectionSetFence ? Fence.Crosses(e, poly, false) : Fence.Takes(e, poly, Mode == AcSelect.acSelectionSetCrossingPolygon)));
        }

        /// <summary>Adds what the user selects (handles, or the word all, on the runner's input) that passes the filter.</summary>
        public void SelectOnScreen(object FilterType = null, object FilterData = null)
        {
            var f = Filter(FilterType, FilterData);
            var r = f == null ? doc.Editor.GetSelection() : doc.Editor.GetSelection(f);
            if (r.Status == PromptStatus.OK) Take(r.Value.GetObjectIds().Select(i => (Entity)i.GetObject(OpenMode.ForRead)));
            else if (r.Status == PromptStatus.Cancel) throw Com.Error("User cancelled the selection");
        }
    }
}

namespace CadHostCom
{
    /// <summary>Which entities a window or polygon takes (in plan).</summary>
    internal static class Fence
    {
        // Points on the entity: its defining (grip) points and points along its curves.
        static List<Point3d> Samples(Entity e)
        {
            var pts = new Point3dCollection();
            e.GetGripPoints(pts, new IntegerCollection(), new IntegerCollection());
            var r = pts.Cast<Point3d>().ToList();
            if (e is Curve c && c.EndParam > c.StartParam)
                for (int i = 0; i <= 32; i++) r.Add(c.GetPointAtParameter(c.StartParam + (c.EndParam - c.StartParam) * i / 32));
            if (e.Bounds is Extents3d x && !(e is Curve)) { r.Add(x.MinPoint); r.Add(x.MaxPoint); r.Add(new Point3d(x.MinPoint.X, x.MaxPoint.Y, 0)); r.Add(new Point3d(x.MaxPoint.X, x.MinPoint.Y, 0)); }
            return r;
        }

        static bool Inside(Point3d p, List<Point3d> poly)
        {
            bool c = false;
            for (int i = 0, j = poly.Count - 1; i < poly.Count; j = i++)
                if ((poly[i].Y > p.Y) != (poly[j].Y > p.Y) && p.X < (poly[j].X - poly[i].X) * (p.Y - poly[i].Y) / (poly[j].Y - poly[i].Y) + poly[i].X) c = !c;
            return c;
        }

        // Whether the entity crosses the polygon's edges (closed) or the line through its points (a fence).
        public static bool Crosses(Entity e, List<Point3d> poly, bool closed)
        {
            var edge = new Polyline();
            for (int i = 0; i < poly.Count; i++) edge.AddVertexAt(i, new Point2d(poly[i].X, poly[i].Y), 0, 0, 0);
            edge.Closed = closed;
            var hits = new Point3dCollection();
            e.IntersectWith(edge, Intersect.OnBothOperands, hits, IntPtr.Zero, IntPtr.Zero);
            return hits.Count > 0;
        }

        /// <summary>Window: the whole entity inside; crossing: any of it inside, or crossing the edge.</summary>
        public static bool Takes(Entity e, List<Point3d> poly, bool crossing)
        {
            var s = Samples(e);
            if (s.Count == 0) return false;
            if (crossing) return s.Any(p => Inside(p, poly)) || Crosses(e, poly, true);
            return s.All(p => Inside(p, poly)) && !Crosses(e, poly, true);
        }
    }
}
