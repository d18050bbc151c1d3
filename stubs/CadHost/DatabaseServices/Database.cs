// Stand-in for the CAD host's drawing database (namespace Teigha.DatabaseServices): an in-memory drawing with
// handles, object ids, its tables and dictionaries, transactions and the object events.
using System;
using System.Collections.Generic;
using Teigha.Runtime;
using Exception = Teigha.Runtime.Exception;

namespace Teigha.DatabaseServices
{
    public enum OpenMode { ForRead = 0, ForWrite = 1, ForNotify = 2 }

    [Serializable] public struct Handle
    {
        public long Value { get; }
        public Handle(long value) { Value = value; }
        public static bool operator ==(Handle a, Handle b) => a.Value == b.Value;
        public static bool operator !=(Handle a, Handle b) => a.Value != b.Value;
        public override bool Equals(object o) => o is Handle h && h.Value == Value;
        public override int GetHashCode() => Value.GetHashCode();
        /// <summary>Hexadecimal, upper case, as the host shows handles.</summary>
        public override string ToString() => Value.ToString("X");
    }

    /// <summary>Identifies one object of an open drawing for the session.</summary>
    [Serializable] public struct ObjectId : IComparable<ObjectId>
    {
        internal readonly DBObject obj;
        internal ObjectId(DBObject o) { obj = o; }
        /// <summary>The id whose OldIdPtr is the given value.</summary>
        public ObjectId(IntPtr oldId) { obj = DBObject.FromOldId(oldId.ToInt64()); }
        public static ObjectId Null => default(ObjectId);
        public bool IsNull => obj == null;
        public bool IsValid => obj != null && obj.Database != null;
        public bool IsErased => obj != null && obj.IsErased;
        public Handle Handle => obj == null ? default(Handle) : obj.Handle;
        public Database Database => obj?.Database;
        public IntPtr OldIdPtr => new IntPtr(obj == null ? 0 : obj.oldId);
        public long OldId => obj == null ? 0 : obj.oldId;
        public RXClass ObjectClass => obj == null ? null : RXClass.Of(obj.GetType());
        /// <summary>Opens the object through the top transaction of its drawing (or directly when there is none).</summary>
        public DBObject GetObject(OpenMode mode) => GetObject(mode, false);
        public DBObject GetObject(OpenMode mode, bool openErased)
        {
            if (obj == null) throw new Exception(ErrorStatus.NullObjectId);
            var tr = obj.Database?.TransactionManager.TopTransaction;
            if (tr != null) return tr.GetObject(this, mode, openErased);
            return DBObject.OpenDirect(this, mode, openErased);
        }
        public DBObject Open(OpenMode mode) => DBObject.OpenDirect(this, mode, false);
        public DBObject Open(OpenMode mode, bool openErased) => DBObject.OpenDirect(this, mode, openErased);
        public static bool operator ==(ObjectId a, ObjectId b) => a.obj == b.obj;
        public static bool operator !=(ObjectId a, ObjectId b) => a.obj != b.obj;
        public override bool Equals(object o) => o is ObjectId id && id.obj == obj;
        public override int GetHashCode() => obj == null ? 0 : obj.oldId.GetHashCode();
        public int CompareTo(ObjectId other) => OldId.CompareTo(other.OldId);
        public override string ToString() => "(" + OldId + ")";
    }

    public class ObjectIdCollection : System.Collections.ObjectModel.Collection<ObjectId>
    {
        public ObjectIdCollection() { }
        public ObjectIdCollection(ObjectId[] ids) { foreach (var i in ids) Add(i); }
    }

    public class DBObjectCollection : System.Collections.ObjectModel.Collection<DBObject>, IDisposable
    {
        public void Dispose() { }
    }

    public class ObjectEventArgs : EventArgs
    {
        public DBObject DBObject { get; }
        public ObjectEventArgs(DBObject o) { DBObject = o; }
    }
    public class ObjectErasedEventArgs : ObjectEventArgs
    {
        public bool Erased { get; }
        public ObjectErasedEventArgs(DBObject o, bool erased) : base(o) { Erased = erased; }
    }
    public delegate void ObjectEventHandler(object sender, ObjectEventArgs e);
    public delegate void ObjectErasedEventHandler(object sender, ObjectErasedEventArgs e);

    public static class HostApplicationServices
    {
        static Database working;
        /// <summary>The drawing that new objects take their defaults from (the active document's).</summary>
        public static Database WorkingDatabase
        {
            // This stub reads the active document's drawing once and keeps it, so later document
            // switches do not change it unless the setter is called; in the host, the working
            // database follows the active document.
            get { if (working == null) working = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument?.Database; return working; }
            set { working = value; }
        }
        public static HostApplicationServicesCurrent Current { get; } = new HostApplicationServicesCurrent();
    }
    public class HostApplicationServicesCurrent
    {
        /// <summary>Looks for a file by name: as given, then beside the program.</summary>
        public string FindFile(string fileName, Database database, FindFileHint hint)
        {
            // This stub searches only the path as given and then the program folder, and it
            // ignores the database and hint arguments; the host also searches its support paths
            // and uses the hint for the kind of file.
            if (System.IO.File.Exists(fileName)) return System.IO.Path.GetFullPath(fileName);
            var p = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, System.IO.Path.GetFileName(fileName));
            if (System.IO.File.Exists(p)) return p;
            throw new Exception(ErrorStatus.FileNotFound, fileName);
        }
    }
    public enum FindFileHint { Default = 0, FontFile = 1, CompiledShapeFile = 2, TrueTypeFontFile = 3, EmbeddedImageFile = 4, XRefDrawing = 5, PatternFile = 6 }

    /// <summary>An in-memory drawing: objects by handle, the symbol tables, the named objects dictionary.</summary>
    public class Database : DisposableWrapper
    {
        internal readonly Dictionary<long, DBObject> byHandle = new Dictionary<long, DBObject>();
        long nextHandle = 1;
        public TransactionManager TransactionManager { get; }
        public string Filename { get; internal set; } = "";

        public ObjectId BlockTableId { get; private set; }
        public ObjectId LayerTableId { get; private set; }
        public ObjectId TextStyleTableId { get; private set; }
        public ObjectId LinetypeTableId { get; private set; }
        public ObjectId RegAppTableId { get; private set; }
        public ObjectId ViewportTableId { get; private set; }
        public ObjectId NamedObjectsDictionaryId { get; private set; }
        public ObjectId LayoutDictionaryId { get; private set; }
        public ObjectId GroupDictionaryId { get; private set; }
        public ObjectId TableStyleDictionaryId { get; private set; }
        public ObjectId Tablestyle { get; set; }
        public ObjectId Clayer { get; set; }
        public ObjectId Textstyle { get; set; }
        public ObjectId CmlstyleID { get; set; }
        public ObjectId CurrentSpaceId => TileMode ? ModelSpaceId : PaperSpaceId;
        public ObjectId PaperSpaceVportId { get; internal set; }
        internal ObjectId ModelSpaceId, PaperSpaceId;
        public bool TileMode { get; set; } = true;
        public UnitsValue Insunits { get; set; } = UnitsValue.Meters;
        public MeasurementValue Measurement { get; set; } = MeasurementValue.Metric;
        public double Textsize { get; set; } = 2.5;
        public ObjectContextManager ObjectContextManager { get; }
        public AnnotationScale Cannoscale { get; set; }

        public event ObjectEventHandler ObjectModified;
        public event ObjectErasedEventHandler ObjectErased;

        public Database() : this(true, false) { }
        /// <summary>
        /// The noDocument argument is ignored in this stub.
        /// </summary>
        public Database(bool buildDefaultDrawing, bool noDocument)
        {
            TransactionManager = new TransactionManager(this);
            ObjectContextManager = new ObjectContextManager(this);
            if (buildDefaultDrawing) BuildDefault();
        }

        /// <summary>
        /// This stub creates only the block, layer, text style, linetype, regapp and viewport
        /// tables plus a few dictionaries, so a host default drawing's dimension style, UCS and
        /// view tables are absent here.
        /// </summary>
        void BuildDefault()
        {
            var bt = new BlockTable(); BlockTableId = AddObject(bt, null);
            var lt = new LayerTable(); LayerTableId = AddObject(lt, null);
            var st = new TextStyleTable(); TextStyleTableId = AddObject(st, null);
            var ltt = new LinetypeTable(); LinetypeTableId = AddObject(ltt, null);
            var rt = new RegAppTable(); RegAppTableId = AddObject(rt, null);
            var vt = new ViewportTable(); ViewportTableId = AddObject(vt, null);
            var nod = new DBDictionary(); NamedObjectsDictionaryId = AddObject(nod, null);

            ltt.Add(new LinetypeTableRecord { Name = "ByBlock" });
            ltt.Add(new LinetypeTableRecord { Name = "ByLayer" });
            ltt.Add(new LinetypeTableRecord { Name = "Continuous" });
            Clayer = lt.Add(new LayerTableRecord { Name = "0" });
            Textstyle = st.Add(new TextStyleTableRecord { Name = "Standard", FileName = "txt" });
            rt.Add(new RegAppTableRecord { Name = "ACAD" });
            vt.Add(new ViewportTableRecord { Name = "*Active" });

            GroupDictionaryId = nod.SetAt("ACAD_GROUP", new DBDictionary());
            var mls = new DBDictionary(); nod.SetAt("ACAD_MLINESTYLE", mls);
            CmlstyleID = mls.SetAt("Standard", new MlineStyle { Name = "Standard" });
            nod.SetAt("ACAD_PLOTSETTINGS", new DBDictionary());
            var tst = new DBDictionary(); TableStyleDictionaryId = nod.SetAt("ACAD_TABLESTYLE", tst);
            Tablestyle = tst.SetAt("Standard", new TableStyle { Name = "Standard" });
            var lay = new DBDictionary(); LayoutDictionaryId = nod.SetAt("ACAD_LAYOUT", lay);

            var ms = new BlockTableRecord { Name = BlockTableRecord.ModelSpace }; ModelSpaceId = bt.Add(ms);
            var ps = new BlockTableRecord { Name = BlockTableRecord.PaperSpace }; PaperSpaceId = bt.Add(ps);
            var model = new Layout { LayoutName = "Model", TabOrder = 0 }; model.BlockTableRecordId = ModelSpaceId; ms.LayoutId = lay.SetAt("Model", model);
            var l1 = new Layout { LayoutName = "Layout1", TabOrder = 1 }; l1.BlockTableRecordId = PaperSpaceId; ps.LayoutId = lay.SetAt("Layout1", l1);
            var vp = new Viewport { Number = 1 }; ps.AppendEntity(vp); PaperSpaceVportId = vp.ObjectId;
            Cannoscale = ObjectContextManager.GetContextCollection("ACDB_ANNOTATIONSCALES").GetContext("1:1") as AnnotationScale;
        }

        /// <summary>Makes obj resident: gives it a handle and an owner.</summary>
        internal ObjectId AddObject(DBObject obj, DBObject owner)
        {
            if (obj.Database != null) throw new Exception(ErrorStatus.AlreadyInDb);
            obj.Database = this;
            obj.Handle = new Handle(nextHandle++);
            obj.OwnerId = owner == null ? ObjectId.Null : owner.ObjectId;
            byHandle[obj.Handle.Value] = obj;
            TransactionManager.TopTransaction?.NoteCreated(obj);
            obj.OnAddedToDatabase();
            return obj.ObjectId;
        }
        internal void RaiseModified(DBObject o) { ObjectModified?.Invoke(this, new ObjectEventArgs(o)); o.RaiseModified(); }
        internal void RaiseErased(DBObject o, bool erased) { ObjectErased?.Invoke(this, new ObjectErasedEventArgs(o, erased)); }
        internal void Forget(DBObject o) { byHandle.Remove(o.Handle.Value); o.Database = null; }

        /// <summary>All resident objects, in handle order.</summary>
        public IEnumerable<DBObject> AllObjects
        {
            get { var keys = new List<long>(byHandle.Keys); keys.Sort(); foreach (var k in keys) if (byHandle.TryGetValue(k, out var o)) yield return o; }
        }

        /// <summary>
        /// The createIfNotFound and identifier arguments are ignored, so an unknown handle always
        /// throws in this stub; the host can create an id for it when asked.
        /// </summary>
        public ObjectId GetObjectId(bool createIfNotFound, Handle objHandle, int identifier)
        {
            if (byHandle.TryGetValue(objHandle.Value, out var o)) return o.ObjectId;
            throw new Exception(ErrorStatus.KeyNotFound, "handle " + objHandle);
        }
        public bool TryGetObjectId(Handle objHandle, out ObjectId id)
        {
            id = byHandle.TryGetValue(objHandle.Value, out var o) ? o.ObjectId : ObjectId.Null;
            return !id.IsNull;
        }
        internal BlockTableRecord ModelSpaceRecord => (BlockTableRecord)ModelSpaceId.obj;
        internal T Get<T>(ObjectId id) where T : DBObject => (T)id.obj;

        /// <summary>Copies the objects into the owner (a block table record or dictionary) of another (or this) drawing.</summary>
        public void WblockCloneObjects(ObjectIdCollection identifiers, ObjectId id, IdMapping mapping, DuplicateRecordCloning cloning, bool deferTranslation)
        {
            // This stub copies only entities into a block table record and symbol table records
            // into a symbol table, and it skips every other object. It does not translate
            // references between the copies and ignores deferTranslation. Among the duplicate
            // modes, only Ignore and Replace act; any other mode adds a second record with the
            // same name.
            var owner = id.obj;
            foreach (var src in identifiers)
            {
                var o = src.obj;
                if (o is Entity e && owner is BlockTableRecord btr)
                {
                    var c = (Entity)e.CloneInto(owner.Database);
                    btr.AppendEntity(c);
                    mapping?.Add(new IdPair(src, c.ObjectId, true, false, true));
                }
                else if (o is SymbolTableRecord r && owner is SymbolTable t)
                {
                    if (t.Has(r.Name))
                    {
                        if (cloning == DuplicateRecordCloning.Ignore) { mapping?.Add(new IdPair(src, t[r.Name], true, false, true)); continue; }
                        if (cloning == DuplicateRecordCloning.Replace) t[r.Name].obj.Erase();
                    }
                    var c = (SymbolTableRecord)r.CloneInto(owner.Database);
                    t.Add(c);
                    mapping?.Add(new IdPair(src, c.ObjectId, true, false, true));
                }
            }
        }

        /// <summary>Saves the drawing as text (the stand-in's own drawing format, read back by ReadDwgFile).</summary>
        public void SaveAs(string fileName, DwgVersion version) { DrawingFile.Save(this, fileName); Filename = fileName; }
        /// <summary>
        /// These overloads write this stub's text drawing format rather than DWG, and they ignore
        /// the version, backup and security arguments.
        /// </summary>
        public void SaveAs(string fileName, bool bBakAndRename, DwgVersion version, object security) => SaveAs(fileName, version);
        public void ReadDwgFile(string fileName, System.IO.FileShare mode, bool allowCPConversion, string password) => ReadDwgFile(fileName, FileOpenMode.OpenForReadAndAllShare, allowCPConversion, password);
        /// <summary>
        /// This reads the stub's own text format written by SaveAs rather than DWG, and it ignores
        /// the open mode, code page flag and password.
        /// </summary>
        public void ReadDwgFile(string fileName, FileOpenMode mode, bool allowCPConversion, string password)
        {
            if (!System.IO.File.Exists(fileName)) throw new Exception(ErrorStatus.FileNotFound, fileName);
            DrawingFile.Load(this, fileName); Filename = fileName;
        }
        /// <summary>
        /// This does nothing in this stub, whereas the host closes the input file here.
        /// </summary>
        public void CloseInput(bool closeFile) { }
        /// <summary>A new drawing holding copies of the model space entities given.</summary>
        public Database Wblock(ObjectIdCollection ids, Teigha.Geometry.Point3d basePoint)
        {
            var d = new Database(true, true);
            Wblock(d, ids, basePoint, DuplicateRecordCloning.Ignore);
            return d;
        }
        /// <summary>Copies the entities into the model space of outputDb (moved so basePoint becomes its origin).</summary>
        public void Wblock(Database outputDb, ObjectIdCollection ids, Teigha.Geometry.Point3d basePoint, DuplicateRecordCloning drc)
        {
            // Only the entities are copied, and each one is moved by minus the base point. The
            // duplicate record mode is ignored, and dependent records such as layers are not
            // copied with them as they are in the host.
            var move = Teigha.Geometry.Matrix3d.Displacement(-basePoint.GetAsVector());
            foreach (var id in ids)
                if (id.obj is Entity e) { var c = (Entity)e.CloneInto(outputDb); c.TransformBy(move); outputDb.ModelSpaceRecord.AppendEntity(c); }
        }
        /// <summary>Inserts the model space of another drawing as a block definition named blockName.</summary>
        public ObjectId Insert(string blockName, Database dataBase, bool preserveSourceDatabase)
        {
            var bt = (BlockTable)BlockTableId.obj;
            BlockTableRecord btr;
            if (bt.Has(blockName)) { btr = (BlockTableRecord)bt[blockName].obj; foreach (var id in new List<ObjectId>(btr)) id.obj.Erase(); }
            else { btr = new BlockTableRecord { Name = blockName }; bt.Add(btr); }
            foreach (var id in dataBase.ModelSpaceRecord) if (!id.IsErased) btr.AppendEntity((Entity)((Entity)id.obj).CloneInto(this));
            return btr.ObjectId;
        }
    }

    public class IdPair
    {
        public ObjectId Key { get; }
        public ObjectId Value { get; }
        public bool IsCloned { get; }
        /// <summary>
        /// The isPrimary and isOwnerXlated arguments are discarded, unlike in the host's IdPair,
        /// which exposes them.
        /// </summary>
        public IdPair(ObjectId key, ObjectId value, bool isCloned, bool isPrimary, bool isOwnerXlated) { Key = key; Value = value; IsCloned = isCloned; }
    }
    public class IdMapping : System.Collections.ObjectModel.Collection<IdPair>, IDisposable
    {
        public IdPair this[ObjectId key] { get { foreach (var p in this) if (p.Key == key) return p; throw new Exception(ErrorStatus.KeyNotFound); } }
        public void Dispose() { }
    }

    /// <summary>Opens objects of a drawing; a commit keeps the changes and raises ObjectModified, an abort drops new objects.</summary>
    public class Transaction : DisposableWrapper
    {
        readonly List<DBObject> written = new List<DBObject>();
        readonly List<DBObject> created = new List<DBObject>();
        bool ended;
        public TransactionManager TransactionManager { get; }
        internal Transaction(TransactionManager tm) { TransactionManager = tm; }

        public DBObject GetObject(ObjectId id, OpenMode mode) => GetObject(id, mode, false, false);
        public DBObject GetObject(ObjectId id, OpenMode mode, bool openErased) => GetObject(id, mode, openErased, false);
        /// <summary>
        /// forceOpenOnLockedLayer is ignored, and this stub makes no locked-layer check, whereas
        /// the host refuses write access to entities on locked layers.
        /// </summary>
        public virtual DBObject GetObject(ObjectId id, OpenMode mode, bool openErased, bool forceOpenOnLockedLayer)
        {
            var o = DBObject.OpenDirect(id, mode, openErased);
            if (mode == OpenMode.ForWrite) NoteWritten(o);
            o.openedIn = this;
            return o;
        }
        internal void NoteWritten(DBObject o) { if (!written.Contains(o) && !created.Contains(o)) written.Add(o); }
        internal void NoteCreated(DBObject o) { if (!created.Contains(o)) created.Add(o); }
        public void AddNewlyCreatedDBObject(DBObject obj, bool add)
        {
            if (add) NoteCreated(obj);
            else if (obj.Database != null) { created.Remove(obj); obj.Database.Forget(obj); }
        }
        public void Commit()
        {
            if (ended) throw new Exception(ErrorStatus.NotApplicable, "transaction already ended");
            ended = true;
            TransactionManager.End(this);
            foreach (var o in written) if (o.Database != null && !o.IsErased) o.Database.RaiseModified(o);
        }
        /// <summary>
        /// Abort only removes objects created in this transaction. Changes made to existing objects
        /// opened for write stay in place, whereas the host's abort rolls them back.
        /// </summary>
        public void Abort()
        {
            if (ended) return;
            ended = true;
            TransactionManager.End(this);
            foreach (var o in created) if (o.Database != null) o.RemoveFromOwner();
        }
        protected override void Dispose(bool disposing) { Abort(); base.Dispose(disposing); }
    }

    public class TransactionManager : DisposableWrapper
    {
        readonly List<Transaction> stack = new List<Transaction>();
        public Database Database { get; }
        internal TransactionManager(Database db) { Database = db; }
        public Transaction TopTransaction => stack.Count == 0 ? null : stack[stack.Count - 1];
        public Transaction StartTransaction() { var t = new Transaction(this); stack.Add(t); return t; }
        internal void End(Transaction t) { stack.Remove(t); }
        public DBObject GetObject(ObjectId id, OpenMode mode) => GetObject(id, mode, false);
        public DBObject GetObject(ObjectId id, OpenMode mode, bool openErased)
        {
            var t = TopTransaction ?? throw new Exception(ErrorStatus.NoActiveTransactions);
            return t.GetObject(id, mode, openErased);
        }
        public void AddNewlyCreatedDBObject(DBObject obj, bool add)
        {
            (TopTransaction ?? throw new Exception(ErrorStatus.NoActiveTransactions)).AddNewlyCreatedDBObject(obj, add);
        }
    }
}
