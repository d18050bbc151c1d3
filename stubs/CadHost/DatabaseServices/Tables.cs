// Stand-in for the CAD host's symbol tables and dictionaries (namespace Teigha.DatabaseServices): block, layer,
// text style, line type, registered application tables; DBDictionary, Xrecord, layouts.
using System;
using System.Collections;
using System.Collections.Generic;
using Teigha.Runtime;
using Exception = Teigha.Runtime.Exception;

namespace Teigha.DatabaseServices
{
    /// <summary>Named records, names compared without regard to case.</summary>
    public abstract class SymbolTable : DBObject, IEnumerable<ObjectId>
    {
        internal readonly List<ObjectId> records = new List<ObjectId>();
        internal SymbolTableRecord Find(string name)
        {
            foreach (var id in records) if (!id.IsErased && string.Equals(((SymbolTableRecord)id.obj).Name, name, StringComparison.OrdinalIgnoreCase)) return (SymbolTableRecord)id.obj;
            return null;
        }
        public bool Has(string key) => Find(key) != null;
        public bool Has(ObjectId id) => records.Contains(id) && !id.IsErased;
        public ObjectId this[string key] => Find(key)?.ObjectId ?? throw new Exception(ErrorStatus.KeyNotFound, key);
        public ObjectId Add(SymbolTableRecord value)
        {
            if (Database == null) throw new Exception(ErrorStatus.NotInDatabase);
            if (string.IsNullOrEmpty(value.Name) && !(value is BlockTableRecord)) throw new Exception(ErrorStatus.InvalidInput, "record without a name");
            if (!string.IsNullOrEmpty(value.Name) && Has(value.Name)) throw new Exception(ErrorStatus.DuplicateRecordName, value.Name);
            var id = Database.AddObject(value, this);
            records.Add(id);
            return id;
        }
        internal void RemoveRecord(DBObject r) => records.Remove(r.ObjectId);
        public SymbolTableEnumerator GetEnumerator() => new SymbolTableEnumerator(records.FindAll(i => !i.IsErased));
        IEnumerator<ObjectId> IEnumerable<ObjectId>.GetEnumerator() => GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class SymbolTableEnumerator : IEnumerator<ObjectId>
    {
        readonly List<ObjectId> ids; int i = -1;
        internal SymbolTableEnumerator(List<ObjectId> ids) { this.ids = ids; }
        public ObjectId Current => ids[i];
        object IEnumerator.Current => Current;
        public bool MoveNext() => ++i < ids.Count;
        public void Reset() { i = -1; }
        public void Dispose() { }
    }

    public abstract class SymbolTableRecord : DBObject
    {
        string name = "";
        public string Name
        {
            get => name;
            set
            {
                if (OwnerId.obj is SymbolTable t) { var other = t.Find(value); if (other != null && other != this) throw new Exception(ErrorStatus.DuplicateRecordName, value); }
                name = value;
            }
        }
    }

    public class BlockTable : SymbolTable { }
    public class LayerTable : SymbolTable { }
    public class TextStyleTable : SymbolTable { }
    public class LinetypeTable : SymbolTable { }
    public class RegAppTable : SymbolTable { }
    public class ViewportTable : SymbolTable { }
    public class RegAppTableRecord : SymbolTableRecord { }
    public class ViewportTableRecord : SymbolTableRecord { }
    public class LinetypeTableRecord : SymbolTableRecord
    {
        public string AsciiDescription { get; set; } = "";
    }

    public class LayerTableRecord : SymbolTableRecord
    {
        public Teigha.Colors.Color Color { get; set; } = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, 7);
        public ObjectId LinetypeObjectId { get; set; }
        public LineWeight LineWeight { get; set; } = LineWeight.ByLineWeightDefault;
        public bool IsOff { get; set; }
        public bool IsFrozen { get; set; }
        public bool IsLocked { get; set; }
        public bool IsPlottable { get; set; } = true;
        public string Description { get; set; } = "";
        public Teigha.Colors.Transparency Transparency { get; set; }
        public string PlotStyleName { get; set; } = "Color_7";
        public ObjectId PlotStyleNameId { get; set; }
        public ObjectId MaterialId { get; set; }
        public AnnotativeStates Annotative { get; set; } = AnnotativeStates.NotApplicable;
    }

    public class TextStyleTableRecord : SymbolTableRecord
    {
        public string FileName { get; set; } = "";
        public double TextSize { get; set; }
        public double XScale { get; set; } = 1;
        public double ObliquingAngle { get; set; }
        public double PriorSize { get; set; } = 2.5;
        public Teigha.GraphicsInterface.FontDescriptor Font { get; set; }
    }
    public enum AnnotativeStates { NotApplicable = 0, False = 1, True = 2 }

    /// <summary>A block definition: an ordered list of entities. Model and paper space are blocks too.</summary>
    public class BlockTableRecord : SymbolTableRecord, IEnumerable<ObjectId>
    {
        public const string ModelSpace = "*Model_Space";
        public const string PaperSpace = "*Paper_Space";
        internal List<ObjectId> entities = new List<ObjectId>();
        public Teigha.Geometry.Point3d Origin { get; set; }
        public ObjectId LayoutId { get; set; }
        public bool IsLayout => !LayoutId.IsNull;
        public bool IsFromExternalReference => false;
        public string Comments { get; set; } = "";
        public BlockScaling BlockScaling { get; set; } = BlockScaling.Any;
        public UnitsValue Units { get; set; } = UnitsValue.Undefined;
        public bool HasAttributeDefinitions { get { foreach (var id in entities) if (!id.IsErased && id.obj is AttributeDefinition) return true; return false; } }
        public bool HasPreviewIcon => false;
        public System.Drawing.Bitmap PreviewIcon => null;

        /// <summary>Adds the entity to this block (and so to the drawing); returns its id.</summary>
        public ObjectId AppendEntity(Entity entity)
        {
            if (Database == null) throw new Exception(ErrorStatus.NotInDatabase);
            var id = Database.AddObject(entity, this);
            entities.Add(id);
            return id;
        }
        public BlockTableRecordEnumerator GetEnumerator() => new BlockTableRecordEnumerator(entities.FindAll(i => !i.IsErased));
        IEnumerator<ObjectId> IEnumerable<ObjectId>.GetEnumerator() => GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
        protected override void DeepCopyParts() { entities = new List<ObjectId>(); }
    }
    public enum BlockScaling { Any = 0, Uniform = 1 }

    public class BlockTableRecordEnumerator : IEnumerator<ObjectId>
    {
        readonly List<ObjectId> ids; int i = -1;
        internal BlockTableRecordEnumerator(List<ObjectId> ids) { this.ids = ids; }
        public ObjectId Current => ids[i];
        object IEnumerator.Current => Current;
        public bool MoveNext() => ++i < ids.Count;
        public void Reset() { i = -1; }
        public void Dispose() { }
    }

    [Serializable] public struct DBDictionaryEntry
    {
        public string Key { get; }
        public ObjectId Value { get; }
        public DBDictionaryEntry(string key, ObjectId value) { Key = key; Value = value; }
    }

    public class DbDictionaryEnumerator : IEnumerator<DBDictionaryEntry>, IDictionaryEnumerator
    {
        readonly List<DBDictionaryEntry> items; int i = -1;
        internal DbDictionaryEnumerator(List<DBDictionaryEntry> items) { this.items = items; }
        public DBDictionaryEntry Current => items[i];
        object IEnumerator.Current => Current;
        public DictionaryEntry Entry => new DictionaryEntry(Current.Key, Current.Value);
        public string Key => Current.Key;
        object IDictionaryEnumerator.Key => Current.Key;
        public ObjectId Value => Current.Value;
        object IDictionaryEnumerator.Value => Current.Value;
        public bool MoveNext() => ++i < items.Count;
        public void Reset() { i = -1; }
        public void Dispose() { }
    }

    /// <summary>A dictionary of named objects (keys compared without regard to case); it owns its entries.</summary>
    public class DBDictionary : DBObject, IEnumerable<DBDictionaryEntry>
    {
        internal List<DBDictionaryEntry> entries = new List<DBDictionaryEntry>();
        int Index(string key) => entries.FindIndex(e => string.Equals(e.Key, key, StringComparison.OrdinalIgnoreCase) && !e.Value.IsErased);
        public int Count => entries.FindAll(e => !e.Value.IsErased).Count;
        public bool Contains(string entryName) => Index(entryName) >= 0;
        public bool Contains(ObjectId id) => entries.Exists(e => e.Value == id && !id.IsErased);
        public ObjectId GetAt(string entryName) { int i = Index(entryName); if (i < 0) throw new Exception(ErrorStatus.KeyNotFound, entryName); return entries[i].Value; }
        public ObjectId this[string key] => GetAt(key);
        public string NameAt(ObjectId id) { foreach (var e in entries) if (e.Value == id) return e.Key; throw new Exception(ErrorStatus.KeyNotFound); }
        /// <summary>Stores value under the name (replacing and erasing what was there); the value joins the drawing.</summary>
        public ObjectId SetAt(string searchKey, DBObject newValue)
        {
            if (Database == null) throw new Exception(ErrorStatus.NotInDatabase);
            int i = Index(searchKey);
            if (i >= 0) { var old = entries[i].Value.obj; if (old != newValue) { entries.RemoveAt(i); old.Erase(); } else return newValue.ObjectId; }
            var id = newValue.Database == null ? Database.AddObject(newValue, this) : newValue.ObjectId;
            entries.Add(new DBDictionaryEntry(searchKey, id));
            return id;
        }
        public ObjectId Remove(string key)
        {
            int i = Index(key); if (i < 0) throw new Exception(ErrorStatus.KeyNotFound, key);
            var id = entries[i].Value; entries.RemoveAt(i); return id;
        }
        public void Remove(ObjectId id)
        {
            int i = entries.FindIndex(e => e.Value == id); if (i < 0) throw new Exception(ErrorStatus.KeyNotFound);
            entries.RemoveAt(i);
        }
        internal void RemoveValue(DBObject o) => entries.RemoveAll(e => e.Value.obj == o);
        public DbDictionaryEnumerator GetEnumerator() => new DbDictionaryEnumerator(entries.FindAll(e => !e.Value.IsErased));
        IEnumerator<DBDictionaryEntry> IEnumerable<DBDictionaryEntry>.GetEnumerator() => GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
        protected override void DeepCopyParts() { entries = new List<DBDictionaryEntry>(); }
    }

    /// <summary>A record of typed values kept in a dictionary.</summary>
    public class Xrecord : DBObject
    {
        List<TypedValue> data;
        public ResultBuffer Data
        {
            get => data == null ? null : new ResultBuffer(data.ToArray());
            set => data = value == null ? null : new List<TypedValue>(value.AsArray());
        }
        protected override void DeepCopyParts() { if (data != null) data = new List<TypedValue>(data); }
    }

    public class Group : DBObject
    {
        readonly List<ObjectId> items = new List<ObjectId>();
        public string Name { get; set; } = "";
        public string Description { get; set; } = "";
        public bool Selectable { get; set; } = true;
        public void Append(ObjectId id) => items.Add(id);
        public void Append(ObjectIdCollection ids) { foreach (var i in ids) items.Add(i); }
        public ObjectId[] GetAllEntityIds() => items.FindAll(i => !i.IsErased).ToArray();
    }

    public class MlineStyle : DBObject
    {
        public string Name { get; set; } = "";
        public string Description { get; set; } = "";
    }

    public class PlotSettings : DBObject
    {
        public PlotSettings(bool modelType) { ModelType = modelType; }
        public bool ModelType { get; }
        public string PlotConfigurationName { get; internal set; } = "None";
        public string CanonicalMediaName { get; internal set; } = "";
        public string CurrentStyleSheet { get; internal set; } = "";
        public PlotRotation PlotRotation { get; internal set; }
        public PlotPaperUnit PlotPaperUnits { get; internal set; } = PlotPaperUnit.Millimeters;
        public PlotType PlotType { get; internal set; } = PlotType.Layout;
        public bool PlotCentered { get; internal set; }
        public StdScaleType StdScaleType { get; internal set; } = StdScaleType.StdScale1To1;
        public bool UseStandardScale { get; internal set; } = true;
        public Teigha.Geometry.Point2d PlotPaperSize { get; internal set; } = new Teigha.Geometry.Point2d(297, 210);
        public void CopyFrom(DBObject other)
        {
            if (other is PlotSettings p)
            {
                PlotConfigurationName = p.PlotConfigurationName; CanonicalMediaName = p.CanonicalMediaName; CurrentStyleSheet = p.CurrentStyleSheet;
                PlotRotation = p.PlotRotation; PlotPaperUnits = p.PlotPaperUnits; PlotType = p.PlotType; PlotCentered = p.PlotCentered;
                StdScaleType = p.StdScaleType; UseStandardScale = p.UseStandardScale; PlotPaperSize = p.PlotPaperSize;
            }
        }
    }

    /// <summary>Changes plot settings (the stand-in keeps them; there is no plotter).</summary>
    public class PlotSettingsValidator
    {
        public static PlotSettingsValidator Current { get; } = new PlotSettingsValidator();
        public void SetPlotConfigurationName(PlotSettings plotSet, string plotDeviceName, string mediaName)
        {
            plotSet.PlotConfigurationName = plotDeviceName;
            if (mediaName != null) plotSet.CanonicalMediaName = mediaName;
        }
        public void SetStdScaleType(PlotSettings plotSet, StdScaleType scaleType) { plotSet.StdScaleType = scaleType; plotSet.UseStandardScale = true; }
    }

    /// <summary>A paper (or the model) layout: a tab with its own block of entities.</summary>
    public class Layout : PlotSettings
    {
        public Layout() : base(false) { }
        public string LayoutName { get; set; } = "";
        public int TabOrder { get; set; }
        public ObjectId BlockTableRecordId { get; set; }
        public ObjectIdCollection GetViewports()
        {
            var r = new ObjectIdCollection();
            if (BlockTableRecordId.obj is BlockTableRecord b) foreach (var id in b) if (id.obj is Viewport) r.Add(id);
            return r;
        }
    }

    /// <summary>Creates, finds and switches the drawing's layouts.</summary>
    public class LayoutManager : DisposableWrapper
    {
        public static LayoutManager Current { get; } = new LayoutManager();
        static Database Db => HostApplicationServices.WorkingDatabase;
        static DBDictionary Dict => (DBDictionary)Db.LayoutDictionaryId.obj;
        public string CurrentLayout
        {
            get => Db.TileMode ? "Model" : ((Layout)((BlockTableRecord)Db.PaperSpaceId.obj).LayoutId.obj).LayoutName;
            set => SetCurrentLayoutId(GetLayoutId(value));
        }
        public bool LayoutExists(string name) => Dict.Contains(name);
        public ObjectId GetLayoutId(string name) => Dict.Contains(name) ? Dict.GetAt(name) : ObjectId.Null;
        public void SetCurrentLayoutId(ObjectId layoutId)
        {
            var l = (Layout)layoutId.obj;
            if (l.LayoutName.Equals("Model", StringComparison.OrdinalIgnoreCase)) { Db.TileMode = true; return; }
            Db.TileMode = false;
            Db.PaperSpaceId = l.BlockTableRecordId;
            foreach (var v in l.GetViewports()) { Db.PaperSpaceVportId = v; break; }
        }
        public ObjectId CreateLayout(string newName)
        {
            if (Dict.Contains(newName)) throw new Exception(ErrorStatus.DuplicateRecordName, newName);
            var bt = (BlockTable)Db.BlockTableId.obj;
            int n = 0; while (bt.Has("*Paper_Space" + n)) n++;
            var btr = new BlockTableRecord { Name = "*Paper_Space" + n }; bt.Add(btr);
            var l = new Layout { LayoutName = newName, TabOrder = Dict.Count, BlockTableRecordId = btr.ObjectId };
            btr.LayoutId = Dict.SetAt(newName, l);
            btr.AppendEntity(new Viewport { Number = 1 });
            return l.ObjectId;
        }
        public void RenameLayout(string oldName, string newName)
        {
            var id = GetLayoutId(oldName); if (id.IsNull) throw new Exception(ErrorStatus.KeyNotFound, oldName);
            var l = (Layout)id.obj; Dict.Remove(oldName); l.LayoutName = newName; Dict.entries.Add(new DBDictionaryEntry(newName, id));
        }
    }

    /// <summary>Annotation scales and other object contexts of a drawing.</summary>
    public class ObjectContextManager
    {
        readonly Dictionary<string, ObjectContextCollection> colls = new Dictionary<string, ObjectContextCollection>();
        internal ObjectContextManager(Database db)
        {
            var c = new ObjectContextCollection("ACDB_ANNOTATIONSCALES");
            foreach (var s in new[] { 1, 2, 5, 10, 20, 25, 50, 100, 200, 250, 500, 1000, 2000, 2500, 5000, 10000 })
                c.AddContext(new AnnotationScale { Name = "1:" + s, PaperUnits = 1, DrawingUnits = s });
            colls[c.Name] = c;
        }
        public ObjectContextCollection GetContextCollection(string collectionName) => colls.TryGetValue(collectionName, out var c) ? c : null;
    }
    public class ObjectContextCollection : IEnumerable<ObjectContext>
    {
        readonly List<ObjectContext> items = new List<ObjectContext>();
        public string Name { get; }
        internal ObjectContextCollection(string name) { Name = name; }
        public void AddContext(ObjectContext context) { if (HasContext(context.Name)) throw new Exception(ErrorStatus.DuplicateKey, context.Name); items.Add(context); }
        public bool HasContext(string contextName) => items.Exists(i => string.Equals(i.Name, contextName, StringComparison.OrdinalIgnoreCase));
        public ObjectContext GetContext(string contextName) => items.Find(i => string.Equals(i.Name, contextName, StringComparison.OrdinalIgnoreCase));
        public IEnumerator<ObjectContext> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
    public class ObjectContext : RXObject
    {
        public string Name { get; set; } = "";
    }
    public class AnnotationScale : ObjectContext
    {
        public double PaperUnits { get; set; } = 1;
        public double DrawingUnits { get; set; } = 1;
        public double Scale => PaperUnits / DrawingUnits;
        public AnnotationScale() { }
    }
}

namespace Teigha.DatabaseServices
{
    public static class SymbolUtilityServices
    {
        /// <summary>Throws (invalid input) when the name cannot name a table record: empty, or holding one of &lt;&gt;/\":;?*,=` (or | unless allowed).</summary>
        public static void ValidateSymbolName(string name, bool allowVerticalBar)
        {
            if (string.IsNullOrEmpty(name) || name.Trim().Length == 0) throw new Exception(ErrorStatus.InvalidInput, "empty name");
            foreach (var c in name)
                if ("<>/\\\":;?*,=`".IndexOf(c) >= 0 || (c == '|' && !allowVerticalBar) || char.IsControl(c)) throw new Exception(ErrorStatus.InvalidInput, "invalid character in " + name);
        }
    }
}
