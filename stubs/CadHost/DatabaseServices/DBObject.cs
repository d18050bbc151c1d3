// Stand-in for the CAD host's database objects and entities (namespace Teigha.DatabaseServices): ownership,
// handles, extended data, extension dictionaries, erase, and the common entity properties.
using System;
using System.Collections.Generic;
using Teigha.Geometry;
using Teigha.Runtime;
using Exception = Teigha.Runtime.Exception;

namespace Teigha.DatabaseServices
{
    public abstract class DBObject : Teigha.GraphicsInterface.Drawable
    {
        static long lastOldId = 0x10000;
        static readonly Dictionary<long, WeakReference> byOldId = new Dictionary<long, WeakReference>();
        internal long oldId;
        internal Transaction openedIn;
        internal List<TypedValue> xdata; // groups, each starting with a 1001 (application name) item
        bool erased;

        protected DBObject()
        {
            lock (byOldId) { oldId = ++lastOldId; byOldId[oldId] = new WeakReference(this); }
        }
        internal static DBObject FromOldId(long id)
        {
            lock (byOldId) return byOldId.TryGetValue(id, out var w) ? w.Target as DBObject : null;
        }
        /// <summary>After reading from a file: belongs to db and gets a session id.</summary>
        internal void Adopt(Database db)
        {
            Database = db; openedIn = null;
            lock (byOldId) { oldId = ++lastOldId; byOldId[oldId] = new WeakReference(this); }
        }
        internal static DBObject OpenDirect(ObjectId id, OpenMode mode, bool openErased)
        {
            var o = id.obj ?? throw new Exception(ErrorStatus.NullObjectId);
            if (o.erased && !openErased) throw new Exception(ErrorStatus.WasErased);
            if (mode == OpenMode.ForWrite) o.IsWriteEnabled = true;
            return o;
        }

        public Database Database { get; internal set; }
        public Handle Handle { get; internal set; }
        public ObjectId OwnerId { get; internal set; }
        public ObjectId ObjectId => Database == null ? ObjectId.Null : new ObjectId(this);
        public ObjectId Id => ObjectId;
        public bool IsErased => erased;
        public bool IsWriteEnabled { get; private set; }

        public event EventHandler Modified;
        internal void RaiseModified() => Modified?.Invoke(this, EventArgs.Empty);

        public void UpgradeOpen() { IsWriteEnabled = true; openedIn?.NoteWritten(this); }
        public void DowngradeOpen() { IsWriteEnabled = false; }
        public void Close() { if (IsWriteEnabled && Database != null && openedIn == null) Database.RaiseModified(this); IsWriteEnabled = false; }

        public void Erase() => Erase(true);
        /// <summary>Erases (or with false un-erases) the object; raises the drawing's ObjectErased.</summary>
        public void Erase(bool erasing)
        {
            if (Database == null) throw new Exception(ErrorStatus.NotInDatabase);
            if (erased == erasing) return;
            erased = erasing;
            Database.RaiseErased(this, erasing);
        }
        /// <summary>Takes a new object that was never committed back out of its drawing (transaction abort).</summary>
        internal virtual void RemoveFromOwner()
        {
            var owner = OwnerId.obj;
            if (owner is BlockTableRecord btr) btr.entities.Remove(ObjectId);
            else if (owner is SymbolTable st) st.RemoveRecord(this);
            else if (owner is DBDictionary d) d.RemoveValue(this);
            Database.Forget(this);
        }

        /// <summary>Extended data, grouped by application (1001 items). Setting it replaces the groups of the applications it names.</summary>
        public ResultBuffer XData
        {
            get => xdata == null || xdata.Count == 0 ? null : new ResultBuffer(xdata.ToArray());
            set
            {
                if (value == null) return;
                var groups = SplitGroups(new List<TypedValue>(value.AsArray()));
                var mine = xdata == null ? new List<List<TypedValue>>() : SplitGroups(xdata);
                foreach (var g in groups)
                {
                    string app = (string)g[0].Value;
                    if (Database != null)
                    {
                        var rat = (RegAppTable)Database.RegAppTableId.obj;
                        if (rat != null && !rat.Has(app)) throw new Exception(ErrorStatus.RegappIdNotFound, app);
                    }
                    int i = mine.FindIndex(m => string.Equals((string)m[0].Value, app, StringComparison.OrdinalIgnoreCase));
                    if (g.Count == 1) { if (i >= 0) mine.RemoveAt(i); }
                    else if (i >= 0) mine[i] = g; else mine.Add(g);
                }
                xdata = new List<TypedValue>();
                foreach (var m in mine) xdata.AddRange(m);
            }
        }
        static List<List<TypedValue>> SplitGroups(List<TypedValue> items)
        {
            var r = new List<List<TypedValue>>();
            foreach (var tv in items)
            {
                if (tv.TypeCode == (short)DxfCode.ExtendedDataRegAppName) r.Add(new List<TypedValue> { tv });
                else if (r.Count == 0) throw new Exception(ErrorStatus.BadDxfSequence, "extended data must start with an application name (1001)");
                else r[r.Count - 1].Add(tv);
            }
            return r;
        }
        public ResultBuffer GetXDataForApplication(string applicationName)
        {
            if (xdata == null) return null;
            foreach (var g in SplitGroups(xdata))
                if (string.Equals((string)g[0].Value, applicationName, StringComparison.OrdinalIgnoreCase)) return new ResultBuffer(g.ToArray());
            return null;
        }

        /// <summary>The COM-style object over this one (filled in by the COM stand-in).</summary>
        public object AcadObject
        {
            get
            {
                if (AcadObjectFactory == null) { var unused = Bricscad.ApplicationServices.Application.AcadApplication; }
                return AcadObjectFactory?.Invoke(this);
            }
        }
        /// <summary>Set by the COM stand-in: makes the COM-style wrapper of an object.</summary>
        public static Func<DBObject, object> AcadObjectFactory { get; set; }

        /// <summary>A copy not yet in any drawing (extended data included).</summary>
        public virtual object Clone()
        {
            var c = (DBObject)MemberwiseClone();
            c.CopyFresh();
            return c;
        }
        internal void CopyFresh()
        {
            lock (byOldId) { oldId = ++lastOldId; byOldId[oldId] = new WeakReference(this); }
            Database = null; Handle = default(Handle); OwnerId = ObjectId.Null; erased = false; openedIn = null;
            Modified = null;
            if (xdata != null) xdata = new List<TypedValue>(xdata);
            DeepCopyParts();
        }
        /// <summary>Copies the parts a shallow copy would share (lists of vertices and the like).</summary>
        protected virtual void DeepCopyParts() { }
        /// <summary>A copy for another drawing (its layer and style names are kept).</summary>
        internal DBObject CloneInto(Database target) => (DBObject)Clone();

        /// <summary>Called once the object has its handle: owned sub-objects join the drawing too.</summary>
        internal virtual void OnAddedToDatabase() { }

        /// <summary>The type name the host uses in drawing files and selection filters (e.g. LINE).</summary>
        internal virtual string DxfName => RXClass.Of(GetType()).DxfName;
    }

    public abstract class Entity : DBObject
    {
        string layer = "0";
        public string Layer
        {
            get => layer;
            set
            {
                var db = Database ?? HostApplicationServices.WorkingDatabase;
                if (db != null && db.LayerTableId.obj is LayerTable lt && !lt.Has(value)) throw new Exception(ErrorStatus.KeyNotFound, "layer " + value);
                layer = value;
            }
        }
        public ObjectId LayerId
        {
            get { var db = Database ?? HostApplicationServices.WorkingDatabase; var lt = db?.LayerTableId.obj as LayerTable; return lt != null && lt.Has(layer) ? lt[layer] : ObjectId.Null; }
            set { layer = ((LayerTableRecord)value.obj).Name; }
        }
        public Teigha.Colors.Color Color { get; set; } = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByLayer, 256);
        public int ColorIndex
        {
            get => Color.ColorIndex;
            set => Color = Teigha.Colors.Color.FromColorIndex(value == 256 ? Teigha.Colors.ColorMethod.ByLayer : value == 0 ? Teigha.Colors.ColorMethod.ByBlock : Teigha.Colors.ColorMethod.ByAci, (short)value);
        }
        public Teigha.Colors.EntityColor EntityColor => Color.EntityColor;
        public string Linetype { get; set; } = "ByLayer";
        public ObjectId LinetypeId
        {
            get { var lt = (Database ?? HostApplicationServices.WorkingDatabase)?.LinetypeTableId.obj as LinetypeTable; return lt != null && lt.Has(Linetype) ? lt[Linetype] : ObjectId.Null; }
            set { Linetype = ((SymbolTableRecord)value.obj).Name; }
        }
        public double LinetypeScale { get; set; } = 1;
        public LineWeight LineWeight { get; set; } = LineWeight.ByLayer;
        public bool Visible { get; set; } = true;
        public Teigha.Colors.Transparency Transparency { get; set; }
        public string PlotStyleName { get; set; } = "ByLayer";
        public string Material { get; set; } = "ByLayer";
        public ObjectId BlockId => OwnerId;
        public string BlockName => OwnerId.obj is BlockTableRecord b ? b.Name : "";
        public bool IsHighlighted { get; private set; }
        /// <summary>
        /// In this stub, Highlight and Unhighlight only set or clear IsHighlighted. The host's
        /// versions also redraw the entity highlighted or plain on screen.
        /// </summary>
        public void Highlight() { IsHighlighted = true; }
        public void Unhighlight() { IsHighlighted = false; }
        /// <summary>
        /// This stub does nothing here and ignores setModified. The host records that the entity's
        /// graphics changed so that it is redrawn.
        /// </summary>
        public void RecordGraphicsModified(bool setModified) { }

        /// <summary>Takes its layer, colour, line type and weight from the drawing's current settings.</summary>
        public void SetDatabaseDefaults() => SetDatabaseDefaults(HostApplicationServices.WorkingDatabase);
        public void SetDatabaseDefaults(Database db)
        {
            if (db == null) return;
            if (db.Clayer.obj is LayerTableRecord l) layer = l.Name;
            Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByLayer, 256);
            Linetype = "ByLayer"; LineWeight = LineWeight.ByLayer; LinetypeScale = 1;
        }

        /// <summary>Moves, turns or scales the entity's geometry.</summary>
        public virtual void TransformBy(Matrix3d transform) { throw new Exception(ErrorStatus.NotApplicable, GetType().Name + " cannot be transformed"); }

        /// <summary>The box around the entity; throws where the entity has no extent.</summary>
        public Extents3d GeometricExtents
        {
            get
            {
                var e = new Extents3d();
                AddExtents(ref e);
                if (!e.valid) throw new Exception(ErrorStatus.InvalidExtents);
                return e;
            }
        }
        public Extents3d? Bounds { get { var e = new Extents3d(); AddExtents(ref e); return e.valid ? e : (Extents3d?)null; } }
        internal virtual void AddExtents(ref Extents3d e) { }

        /// <summary>The points where this entity and another cross (in plan), added to points.</summary>
        public void IntersectWith(Entity entityPointer, Intersect intersectType, Point3dCollection points, IntPtr thisGraphicSystemMarker, IntPtr otherGraphicSystemMarker)
            => Intersections.Find(this, entityPointer, intersectType, points);
        public void IntersectWith(Entity entityPointer, Intersect intersectType, Point3dCollection points, long thisGraphicSystemMarker, long otherGraphicSystemMarker)
            => Intersections.Find(this, entityPointer, intersectType, points);
        /// <summary>
        /// This stub ignores projectionPlane and both graphic system markers and finds the
        /// crossings in plan, as the overloads without a plane do. The host projects both entities
        /// onto the given plane before intersecting them.
        /// </summary>
        public void IntersectWith(Entity entityPointer, Intersect intersectType, Plane projectionPlane, Point3dCollection points, IntPtr thisGraphicSystemMarker, IntPtr otherGraphicSystemMarker)
            => Intersections.Find(this, entityPointer, intersectType, points);
        public void IntersectWith(Entity entityPointer, Intersect intersectType, Plane projectionPlane, Point3dCollection points, long thisGraphicSystemMarker, long otherGraphicSystemMarker)
            => Intersections.Find(this, entityPointer, intersectType, points);

        /// <summary>The simpler entities this one is made of (not added to any drawing).</summary>
        public virtual void Explode(DBObjectCollection entitySet) { throw new Exception(ErrorStatus.NotApplicable, GetType().Name + " cannot be exploded"); }

        /// <summary>The entity's grip points: its defining points.</summary>
        public void GetGripPoints(Point3dCollection gripPoints, IntegerCollection snapModes, IntegerCollection geometryIds)
        {
            foreach (var p in GripPoints()) gripPoints.Add(p);
        }
        public void GetGripPoints(GripDataCollection grips, double curViewUnitSize, int gripSize, Vector3d curViewDir, GetGripPointsFlags bitFlags)
        {
            var o = FirstGripOverrule();
            if (o != null) { o.GetGripPoints(this, grips, curViewUnitSize, gripSize, curViewDir, bitFlags); return; }
            foreach (var p in GripPoints()) grips.Add(new GripData { GripPoint = p });
        }
        public void MoveGripPointsAt(GripDataCollection grips, Vector3d offset, MoveGripPointsFlags bitFlags)
        {
            var o = FirstGripOverrule();
            if (o != null) { o.MoveGripPointsAt(this, grips, offset, bitFlags); return; }
            SubMoveGripPointsAt(grips, offset);
        }
        GripOverrule FirstGripOverrule() { foreach (var o in Overrule.For<GripOverrule>(this)) return o; return null; }
        internal virtual IEnumerable<Point3d> GripPoints() { yield break; }
        internal virtual void SubMoveGripPointsAt(GripDataCollection grips, Vector3d offset)
        {
            TransformBy(Matrix3d.Displacement(offset));
        }

        /// <summary>The pieces other entities are intersected with.</summary>
        internal virtual List<Seg> IntersectSegs() => this is Curve c ? c.Segs() : new List<Seg>();
        /// <summary>Layer, colour, line type and weight as the other entity's.</summary>
        public void CopyPropertiesFrom(Entity other)
        {
            layer = other.layer; Color = other.Color; Linetype = other.Linetype; LineWeight = other.LineWeight; LinetypeScale = other.LinetypeScale; Visible = other.Visible;
        }

        /// <summary>What the runner's listing shows after type and layer.</summary>
        public virtual string Describe() => "";
        internal static string F(double v) => Math.Round(v, 4).ToString(System.Globalization.CultureInfo.InvariantCulture);
        internal static string F(Point3d p) => F(p.X) + "," + F(p.Y) + "," + F(p.Z);
    }

    public class GripData
    {
        public Point3d GripPoint { get; set; }
        public bool GizmosEnabled { get; set; }
        public object AppData { get; set; }
    }
    public class GripDataCollection : System.Collections.ObjectModel.Collection<GripData>, IDisposable
    {
        public void Dispose() { }
    }
    [Flags] public enum GetGripPointsFlags { GripPointsOnly = 1, CheckSubEntity = 2 }
    [Flags] public enum MoveGripPointsFlags { Polar = 1, Osnapped = 2 }

    /// <summary>Replaces how grips of a registered entity class are made and moved.</summary>
    public abstract class GripOverrule : Overrule
    {
        public virtual void GetGripPoints(Entity entity, GripDataCollection grips, double curViewUnitSize, int gripSize, Vector3d curViewDir, GetGripPointsFlags bitFlags)
        {
            foreach (var p in entity.GripPoints()) grips.Add(new GripData { GripPoint = p });
        }
        public virtual void MoveGripPointsAt(Entity entity, GripDataCollection grips, Vector3d offset, MoveGripPointsFlags bitFlags)
        {
            entity.SubMoveGripPointsAt(grips, offset);
        }
    }
}
