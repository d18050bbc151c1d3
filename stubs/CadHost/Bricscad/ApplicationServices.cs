// Stand-in for the CAD host's application layer (namespace Bricscad.ApplicationServices): the application, its
// documents (each with a drawing and an editor), document locks, dialogs, system variables and the events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using Teigha.DatabaseServices;
using Teigha.Geometry;
using Exception = Teigha.Runtime.Exception;
using ErrorStatus = Teigha.Runtime.ErrorStatus;

namespace Bricscad.ApplicationServices
{
    public static class Application
    {
        static DocumentCollection docs;
        static object acadApplication;
        public static DocumentCollection DocumentManager => docs ?? (docs = new DocumentCollection());

        /// <summary>
        /// The COM-style application over the drawings. The COM stand-in sets it; when nothing set it, reading it
        /// loads assembly CadHostCom and makes its BricscadApp.AcadApplication with the parameterless constructor.
        /// </summary>
        public static object AcadApplication
        {
            get
            {
                if (acadApplication == null)
                {
                    var t = Type.GetType("BricscadApp.AcadApplication, CadHostCom");
                    if (t != null && !t.IsInterface && !t.IsAbstract) acadApplication = Activator.CreateInstance(t);
                }
                return acadApplication;
            }
            set { acadApplication = value; }
        }

        public static MainWindow MainWindow { get; } = new MainWindow();

        static Action<Form> dialogDriver;
        /// <summary>Set by a host runner or a test: drives each modal window once it is shown (see CadHost.Dialogs),
        /// message boxes and file dialogs included.</summary>
        public static Action<Form> DialogDriver
        {
            get => dialogDriver;
            set { dialogDriver = value; if (value != null) CadHost.Dialogs.Watch(); }
        }

        public static DialogResult ShowModalDialog(Form formToShow) => ShowModalDialog(null, formToShow, true);
        public static DialogResult ShowModalDialog(IWin32Window owner, Form formToShow) => ShowModalDialog(owner, formToShow, true);
        /// <summary>
        /// Both shorter overloads pass persist as true, but this stub ignores it, so nothing about
        /// the form is saved or restored; the host uses persist to keep the dialog's size and
        /// position between showings.
        /// </summary>
        public static DialogResult ShowModalDialog(IWin32Window owner, Form formToShow, bool persist)
            => owner == null ? formToShow.ShowDialog() : formToShow.ShowDialog(owner);
        public static void ShowModelessDialog(Form formToShow) => ShowModelessDialog(null, formToShow, true);
        public static void ShowModelessDialog(IWin32Window owner, Form formToShow) => ShowModelessDialog(owner, formToShow, true);
        /// <summary>
        /// persist is ignored here too; the host uses it to keep the modeless window's size and
        /// position.
        /// </summary>
        public static void ShowModelessDialog(IWin32Window owner, Form formToShow, bool persist)
        {
            if (owner == null) formToShow.Show(); else formToShow.Show(owner);
        }

        public static object GetSystemVariable(string name) => DocumentManager.MdiActiveDocument.GetVariable(name);
        public static void SetSystemVariable(string name, object value) => DocumentManager.MdiActiveDocument.SetVariable(name, value);
    }

    /// <summary>The host's main window (the stand-in has none: its handle is zero).</summary>
    public class MainWindow
    {
        /// <summary>
        /// This stub always returns IntPtr.Zero, so a form shown with this handle as owner has no
        /// parent window; in the host, the handle is the real main window of the application.
        /// </summary>
        public IntPtr Handle => IntPtr.Zero;
    }

    /// <summary>A lock on a document, released by Dispose.</summary>
    public class DocumentLock : Teigha.Runtime.DisposableWrapper
    {
        readonly Document doc;
        internal DocumentLock(Document d) { doc = d; d.locks++; }
        protected override void Dispose(bool disposing) { if (!IsDisposed) doc.locks--; base.Dispose(disposing); }
    }

    public class CommandEventArgs : EventArgs
    {
        public string GlobalCommandName { get; }
        public CommandEventArgs(string globalCommandName) { GlobalCommandName = globalCommandName; }
    }
    public delegate void CommandEventHandler(object sender, CommandEventArgs e);

    public class DocumentCollectionEventArgs : EventArgs
    {
        public Document Document { get; }
        public DocumentCollectionEventArgs(Document document) { Document = document; }
    }
    public delegate void DocumentCollectionEventHandler(object sender, DocumentCollectionEventArgs e);

    public class DocumentDestroyedEventArgs : EventArgs
    {
        public string FileName { get; }
        public DocumentDestroyedEventArgs(string fileName) { FileName = fileName; }
    }
    public delegate void DocumentDestroyedEventHandler(object sender, DocumentDestroyedEventArgs e);

    /// <summary>An open drawing with its editor, system variables and command events.</summary>
    public class Document
    {
        internal int locks;
        readonly DateTime opened = DateTime.Now;
        readonly Dictionary<string, object> vars = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        public Database Database { get; }
        public Bricscad.EditorInput.Editor Editor { get; }
        public string Name { get; internal set; }
        public Hashtable UserData { get; } = new Hashtable();
        public bool IsActive => Application.DocumentManager.MdiActiveDocument == this;
        /// <summary>
        /// This stub always returns false, even for a drawing read from a file; the host reports
        /// true for a drawing opened read-only.
        /// </summary>
        public bool IsReadOnly => false;
        public TransactionManager TransactionManager => Database.TransactionManager;

        public event CommandEventHandler CommandWillStart;
        public event CommandEventHandler CommandEnded;
        public event EventHandler ImpliedSelectionChanged;

        internal Document(Database db, string name)
        {
            Database = db; Name = name;
            Editor = new Bricscad.EditorInput.Editor(this);
            foreach (var kv in new Dictionary<string, object> {
                { "SCREENSIZE", new Point2d(1024, 768) }, { "VIEWCTR", new Point3d(0, 0, 0) }, { "VIEWSIZE", 100.0 }, { "VIEWTWIST", 0.0 },
                { "UCSXDIR", new Point3d(1, 0, 0) }, { "CMDECHO", (short)1 }, { "FILEDIA", (short)1 }, { "CMDDIA", (short)1 }, { "EXPERT", (short)0 },
                { "AUNITS", (short)0 }, { "ANGBASE", 0.0 }, { "ANGDIR", (short)0 }, { "DIMSCALE", 1.0 }, { "PLINEGEN", (short)0 }, { "DELOBJ", (short)1 },
                { "LWDISPLAY", (short)0 }, { "CELWEIGHT", (short)-1 }, { "CELTYPE", "ByLayer" }, { "CECOLOR", "BYLAYER" }, { "ACADPREFIX", "" },
                { "USERI1", (short)0 }, { "USERS2", "" }, { "USERS4", "" }, { "USERS5", "" } })
                vars[kv.Key] = kv.Value;
        }

        /// <summary>A system variable (some are read from the drawing itself).</summary>
        public object GetVariable(string name)
        {
            switch (name.ToUpperInvariant())
            {
                case "TILEMODE": return (short)(Database.TileMode ? 1 : 0);
                case "CLAYER": return ((SymbolTableRecord)Database.Clayer.GetObject(OpenMode.ForRead)).Name;
                case "TEXTSTYLE": return ((SymbolTableRecord)Database.Textstyle.GetObject(OpenMode.ForRead)).Name;
                case "TEXTSIZE": return Database.Textsize;
                case "MEASUREMENT": return (short)Database.Measurement;
                case "CANNOSCALE": return Database.Cannoscale?.Name;
                case "CANNOSCALEVALUE": return Database.Cannoscale?.Scale ?? 1.0;
                case "TDUSRTIMER": return (DateTime.Now - opened).TotalDays;
                case "EXTMIN": case "EXTMAX":
                    {
                        var e = new Extents3d();
                        foreach (var id in (BlockTableRecord)Database.CurrentSpaceId.GetObject(OpenMode.ForRead))
                            if (id.GetObject(OpenMode.ForRead) is Entity en && en.Bounds.HasValue) e.AddExtents(en.Bounds.Value);
                        return name.ToUpperInvariant() == "EXTMIN" ? e.MinPoint : e.MaxPoint;
                    }
            }
            if (vars.TryGetValue(name, out var v)) return v;
            throw new Exception(ErrorStatus.InvalidInput, "unknown system variable " + name);
        }
        public void SetVariable(string name, object value)
        {
            switch (name.ToUpperInvariant())
            {
                case "TILEMODE": Database.TileMode = Convert.ToInt32(value) != 0; return;
                case "CLAYER": Database.Clayer = ((LayerTable)Database.LayerTableId.GetObject(OpenMode.ForRead))[(string)value]; return;
                case "TEXTSTYLE": Database.Textstyle = ((TextStyleTable)Database.TextStyleTableId.GetObject(OpenMode.ForRead))[(string)value]; return;
                case "TEXTSIZE": Database.Textsize = Convert.ToDouble(value); return;
                case "MEASUREMENT": Database.Measurement = (MeasurementValue)Convert.ToInt32(value); return;
                case "CANNOSCALE":
                    var sc = Database.ObjectContextManager.GetContextCollection("ACDB_ANNOTATIONSCALES").GetContext((string)value) as AnnotationScale;
                    Database.Cannoscale = sc ?? throw new Exception(ErrorStatus.InvalidInput, "no annotation scale " + value);
                    return;
                case "CANNOSCALEVALUE": case "EXTMIN": case "EXTMAX": case "SCREENSIZE": case "TDUSRTIMER":
                    throw new Exception(ErrorStatus.InvalidInput, name + " is read-only");
            }
            if (!vars.ContainsKey(name)) throw new Exception(ErrorStatus.InvalidInput, "unknown system variable " + name);
            vars[name] = value;
        }

        public DocumentLock LockDocument() => new DocumentLock(this);

        /// <summary>The host's SAVEAS (for the runner): the drawing goes to the file, which names the document.</summary>
        internal void SaveDrawingAs(string fileName) { Database.SaveAs(fileName, DwgVersion.Current); Name = System.IO.Path.GetFullPath(fileName); }

        /// <summary>Sends the text to the command line: it runs as typed once the current command is over.</summary>
        public void SendStringToExecute(string command, bool activate, bool wrapUpInactiveDoc, bool echoCommand)
            => Bricscad.EditorInput.Editor.Send(command);

        /// <summary>Runs a command as the host does: CommandWillStart, the command, then CommandEnded.</summary>
        public void RunCommand(string globalName, Action command)
        {
            CommandWillStart?.Invoke(this, new CommandEventArgs(globalName));
            command();
            CommandEnded?.Invoke(this, new CommandEventArgs(globalName));
        }
        internal void RaiseImpliedSelectionChanged() => ImpliedSelectionChanged?.Invoke(this, EventArgs.Empty);

    }

    /// <summary>The open documents; one of them is active.</summary>
    public class DocumentCollection : IEnumerable
    {
        readonly List<Document> docs = new List<Document>();
        Document active;
        int untitled;
        public event DocumentCollectionEventHandler DocumentCreated;
        public event DocumentCollectionEventHandler DocumentToBeDestroyed;
        public event DocumentDestroyedEventHandler DocumentDestroyed;
        public event DocumentCollectionEventHandler DocumentBecameCurrent;

        internal DocumentCollection()
        {
            var d = new Document(new Database(true, false), "Drawing" + (++untitled) + ".dwg");
            docs.Add(d); active = d;
            HostApplicationServices.WorkingDatabase = d.Database;
        }
        public int Count => docs.Count;
        public Document MdiActiveDocument
        {
            get => active;
            set
            {
                if (value == active) return;
                active = value; HostApplicationServices.WorkingDatabase = value?.Database;
                DocumentBecameCurrent?.Invoke(this, new DocumentCollectionEventArgs(value));
            }
        }
        public IEnumerator GetEnumerator() => docs.ToArray().GetEnumerator();
        public Document GetDocument(Database db) => docs.Find(d => d.Database == db);

        /// <summary>The host's OPEN (for the runner): the drawing file becomes a new document, made current.</summary>
        internal Document OpenDrawing(string fileName)
        {
            var db = new Database(false, true);
            db.ReadDwgFile(fileName, System.IO.FileShare.Read, true, null);
            var d = new Document(db, System.IO.Path.GetFullPath(fileName));
            docs.Add(d);
            DocumentCreated?.Invoke(this, new DocumentCollectionEventArgs(d));
            MdiActiveDocument = d;
            return d;
        }

    }
}
