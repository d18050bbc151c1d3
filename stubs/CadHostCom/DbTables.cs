// Stand-in for the CAD host's COM-style API (namespace BricscadDb): block definitions with model and paper space
// (where entities are added), and the drawing's named collections: blocks, layers, text styles, line types,
// dictionaries, groups and layouts. Views over the .NET stand-in's tables.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using CadHostCom;
using Teigha.DatabaseServices;
using Teigha.Geometry;

namespace BricscadDb
{
    /// <summary>A block definition: its entities, and the methods that add entities to it.</summary>
    public class AcadBlock : AcadObject, IEnumerable
    {
        internal AcadBlock(DBObject o) : base(o) { }
        internal BlockTableRecord btr => (BlockTableRecord)obj;
        Database db => obj.Database;

        List<ObjectId> Live => btr.Cast<ObjectId>().Where(i => !i.IsErased).ToList();
        public int Count => Live.Count;
        public AcadEntity Item(object Index)
        {
            var l = Live; int i = Convert.ToInt32(Index);
            if (i < 0 || i >= l.Count) throw Com.Error("Invalid index " + i);
            return (AcadEntity)Com.Wrap(l[i].GetObject(OpenMode.ForRead));
        }
        public IEnumerator GetEnumerator() => Live.Select(i => Com.Wrap(i.GetObject(OpenMode.ForRead))).ToList().GetEnumerator();

        public bool IsXRef => btr.IsFromExternalReference;
        public AcBlockScaling BlockScaling
        {
            get => (AcBlockScaling)(int)btr.BlockScaling;
            set { btr.BlockScaling = (Teigha.DatabaseServices.BlockScaling)(int)value; Com.Changed(obj); }
        }

        // A new entity takes the drawing's current layer and style, joins this block and is returned as its COM object.
        T Add<T>(Entity e) where T : AcadObject
        {
            e.SetDatabaseDefaults(db);
            btr.AppendEntity(e);
            return (T)Com.Wrap(e);
        }

        public AcadLine AddLine(object StartPoint, object EndPoint) => Add<AcadLine>(new Line(Com.Pt(StartPoint), Com.Pt(EndPoint)));

        public AcadCircle AddCircle(object Center, double Radius) => Add<AcadCircle>(new Circle(Com.Pt(Center), Vector3d.ZAxis, Radius));

        public AcadArc AddArc(object Center, double Radius, double StartAngle, double EndAngle) => Add<AcadArc>(new Arc(Com.Pt(Center), Radius, StartAngle, EndAngle));

        public AcadEllipse AddEllipse(object Center, object MajorAxis, double RadiusRatio)
        {
            var m = Com.Pt(MajorAxis);
            return Add<AcadEllipse>(new Ellipse(Com.Pt(Center), Vector3d.ZAxis, new Vector3d(m.X, m.Y, m.Z), RadiusRatio, 0, 2 * Math.PI));
        }

        public AcadPoint AddPoint(object Point) => Add<AcadPoint>(new DBPoint(Com.Pt(Point)));

        /// <summary>A light-weight polyline through x,y pairs.</summary>
        public AcadLWPolyline AddLightWeightPolyline(object VerticesList)
        {
            var p = new Polyline();
            var pts = Com.Points(VerticesList, 2);
            for (int i = 0; i < pts.Count; i++) p.AddVertexAt(i, new Point2d(pts[i].X, pts[i].Y), 0, 0, 0);
            return Add<AcadLWPolyline>(p);
        }

        /// <summary>A 3-D polyline through x,y,z triples.</summary>
        public Acad3DPolyline Add3DPoly(object PointsArray) =>
            Add<Acad3DPolyline>(new Polyline3d(Poly3dType.SimplePoly, new Point3dCollection(Com.Points(PointsArray, 3).ToArray()), false));

        public Acad3DFace Add3DFace(object Point1, object Point2, object Point3, object Point4) =>
            Add<Acad3DFace>(new Face(Com.Pt(Point1), Com.Pt(Point2), Com.Pt(Point3), Com.Pt(Point4), true, true, true, true));

        public AcadSolid AddSolid(object Point1, object Point2, object Point3, object Point4) =>
            Add<AcadSolid>(new Solid(Com.Pt(Point1), Com.Pt(Point2), Com.Pt(Point3), Com.Pt(Point4)));

        /// <summary>Left-aligned text at the point, in the current text style.</summary>
        public AcadText AddText(string TextString, object InsertionPoint, double Height)
        {
            return Add<AcadText>(new DBText { TextString = TextString, Height = Height, Position = Com.Pt(InsertionPoint), TextStyleId = db.Textstyle });
        }

        public AcadMText AddMText(object InsertionPoint, double Width, string Text)
        {
            return Add<AcadMText>(new MText { Location = Com.Pt(InsertionPoint), Width = Width, Contents = Text, TextStyleId = db.Textstyle, TextHeight = db.Textsize });
        }

        /// <summary>An attribute definition in this block.</summary>
        public AcadAttribute AddAttribute(double Height, AcAttributeMode Mode, string Prompt, object InsertionPoint, string Tag, string Value)
        {
            return Add<AcadAttribute>(new AttributeDefinition
            {
                Height = Height, Prompt = Prompt, Tag = Tag, TextString = Value, Position = Com.Pt(InsertionPoint), TextStyleId = db.Textstyle,
                Invisible = (Mode & AcAttributeMode.acAttributeModeInvisible) != 0, Constant = (Mode & AcAttributeMode.acAttributeModeConstant) != 0,
                Verifiable = (Mode & AcAttributeMode.acAttributeModeVerify) != 0, Preset = (Mode & AcAttributeMode.acAttributeModePreset) != 0
            });
        }

        /// <summary>
        /// Inserts a block by name, or a drawing file by path (its model space becomes a block named after the file),
        /// with the attribute references its definitions call for, holding their default values.
        /// </summary>
        public AcadBlockReference InsertBlock(object InsertionPoint, string Name, double Xscale, double Yscale, double ZScale, double Rotation = 0, object Password = null)
        {
            var bt = (BlockTable)db.BlockTableId.GetObject(OpenMode.ForRead);
            string blockName = Name;
            if (Name.EndsWith(".dwg", StringComparison.OrdinalIgnoreCase) || Name.Contains("\\") || Name.Contains("/"))
            {
                blockName = System.IO.Path.GetFileNameWithoutExtension(Name.Replace('\\', System.IO.Path.DirectorySeparatorChar));
                if (!bt.Has(blockName))
                {
                    var path = Name.Replace('\\', System.IO.Path.DirectorySeparatorChar);
                    if (!path.EndsWith(".dwg", StringComparison.OrdinalIgnoreCase)) path += ".dwg";
                    using (var src = new Database(false, true))
                    {
                        // The Password argument is never read: the file is always opened with an
                        // empty password, unlike the host, which uses Password to open a
                        // password-protected drawing.
                        try { src.ReadDwgFile(path, System.IO.FileShare.Read, false, ""); }
                        catch (System.Exception ex) { throw Com.Error("File not found: " + path + " (" + ex.Message + ")"); }
                        db.Insert(blockName, src, false);
                    }
                }
            }
            if (!bt.Has(blockName)) throw Com.Error("Key not found: block " + blockName);
            var def = (BlockTableRecord)bt[blockName].GetObject(OpenMode.ForRead);
            var r = new BlockReference(Com.Pt(InsertionPoint), def.ObjectId) { ScaleFactors = new Scale3d(Xscale, Yscale, ZScale), Rotation = Rotation };
            var made = Add<AcadBlockReference>(r);
            var t = r.BlockTransform;
            foreach (ObjectId id in def)
                if (id.GetObject(OpenMode.ForRead) is AttributeDefinition ad && !ad.Constant)
                {
                    var ar = new AttributeReference();
                    ar.SetAttributeFromBlock(ad, t);
                    r.AttributeCollection.AppendAttribute(ar);
                }
            return made;
        }

        /// <summary>An empty hatch of the pattern; its loops are added by AppendOuterLoop and AppendInnerLoop.</summary>
        public AcadHatch AddHatch(int PatternType, string PatternName, bool Associativity, object HatchObjectType = null)
        {
            // HatchObjectType is never read, so a pattern hatch is made even when a gradient
            // object is asked for, unlike the host, which makes a gradient fill for
            // acGradientObject.
            var h = new Hatch { Associative = Associativity };
            h.SetHatchPattern((HatchPatternType)PatternType, PatternName);
            return Add<AcadHatch>(h);
        }

        /// <summary>A leader through the points (x,y,z triples) pointing at the annotation.</summary>
        public AcadLeader AddLeader(object PointsArray, object Annotation, AcLeaderType Type)
        {
            // Only the arrowhead is taken from Type: the two spline types still give a leader of
            // straight segments here, unlike the host, which draws those leaders as splines.
            var l = new Leader { HasArrowHead = Type == AcLeaderType.acLineWithArrow || Type == AcLeaderType.acSplineWithArrow };
            foreach (var p in Com.Points(PointsArray, 3)) l.AppendVertex(p);
            if (Annotation is AcadObject a) l.Annotation = a.obj.ObjectId;
            return Add<AcadLeader>(l);
        }

        /// <summary>A table of rows and columns of the given sizes, its top left corner at the point.</summary>
        public AcadTable AddTable(object InsertionPoint, int NumRows, int NumColumns, double RowHeight, double ColWidth)
        {
            var t = new Table { Position = Com.Pt(InsertionPoint) };
            t.SetSize(NumRows, NumColumns); t.SetRowHeight(RowHeight); t.SetColumnWidth(ColWidth);
            return Add<AcadTable>(t);
        }
    }

    public class AcadModelSpace : AcadBlock
    {
        internal AcadModelSpace(DBObject o) : base(o) { }
    }

    public class AcadPaperSpace : AcadBlock
    {
        internal AcadPaperSpace(DBObject o) : base(o) { }

        /// <summary>A viewport of the size given, centred at the point.</summary>
        public AcadPViewport AddPViewport(object Center, double Width, double Height)
        {
            var v = new Viewport { CenterPoint = Com.Pt(Center), Width = Width, Height = Height };
            v.SetDatabaseDefaults(obj.Database);
            btr.AppendEntity(v);
            return (AcadPViewport)Com.Wrap(v);
        }
    }

    /// <summary>Base of the named collections of a drawing: items by name or position.</summary>
    public abstract class AcadNamedCollection : IEnumerable
    {
        internal readonly Database db;
        internal AcadNamedCollection(Database db) { this.db = db; }
        internal abstract IList<DBObject> Items { get; }
        internal abstract DBObject Find(string name);

        public int Count => Items.Count;
        public IEnumerator GetEnumerator() => Items.Select(Com.Wrap).ToList().GetEnumerator();

        internal DBObject At(object Index)
        {
            if (Index is string s) return Find(s) ?? throw Com.Error("Key not found: " + s);
            var l = Items; int i = Convert.ToInt32(Index);
            if (i < 0 || i >= l.Count) throw Com.Error("Invalid index " + i);
            return l[i];
        }
    }

    /// <summary>A collection over one of the drawing's symbol tables.</summary>
    public abstract class AcadSymbolCollection : AcadNamedCollection
    {
        readonly Func<Database, ObjectId> table;
        internal AcadSymbolCollection(Database db, Func<Database, ObjectId> table) : base(db) { this.table = table; }
        internal SymbolTable Table => (SymbolTable)table(db).GetObject(OpenMode.ForRead);
        internal override IList<DBObject> Items => Table.Cast<ObjectId>().Select(i => i.GetObject(OpenMode.ForRead)).ToList();
        internal override DBObject Find(string name) => Table.Has(name) ? Table[name].GetObject(OpenMode.ForRead) : null;

        // Adds a record of the name, or gives the one there is (as the host does).
        internal DBObject AddRecord(string name, Func<SymbolTableRecord> make)
        {
            var have = Find(name);
            if (have != null) return have;
            if (name.Trim().Length == 0 || name.IndexOfAny("<>/\\\":;?*|=`".ToCharArray()) >= 0) throw Com.Error("Invalid input: name " + name);
            var r = make(); r.Name = name;
            Table.Add(r);
            return r;
        }
    }

    public class AcadBlocks : AcadSymbolCollection
    {
        internal AcadBlocks(Database db) : base(db, d => d.BlockTableId) { }
        public AcadBlock Item(object Index) => (AcadBlock)Com.Wrap(At(Index));
        /// <summary>A new block definition with its base point at the point (or the one of that name).</summary>
        public AcadBlock Add(object InsertionPoint, string Name) =>
            (AcadBlock)Com.Wrap(AddRecord(Name, () => new BlockTableRecord { Origin = Com.Pt(InsertionPoint) }));
    }

    public class AcadLayers : AcadSymbolCollection
    {
        internal AcadLayers(Database db) : base(db, d => d.LayerTableId) { }
        public AcadLayer Item(object Index) => (AcadLayer)Com.Wrap(At(Index));
        public AcadLayer Add(string Name) => (AcadLayer)Com.Wrap(AddRecord(Name, () => new LayerTableRecord()));
    }

    public class AcadLayer : AcadObject
    {
        internal AcadLayer(DBObject o) : base(o) { }
        LayerTableRecord l => (LayerTableRecord)obj;

        public bool Lock
        {
            get => l.IsLocked;
            set { l.IsLocked = value; Com.Changed(obj); }
        }
        public bool Freeze
        {
            get => l.IsFrozen;
            set
            {
                if (value && obj.Database.Clayer == obj.ObjectId) throw Com.Error("Invalid input: the current layer can't be frozen");
                l.IsFrozen = value; Com.Changed(obj);
            }
        }
        public bool LayerOn
        {
            get => !l.IsOff;
            set { l.IsOff = !value; Com.Changed(obj); }
        }
        public bool Plottable
        {
            get => l.IsPlottable;
            set { l.IsPlottable = value; Com.Changed(obj); }
        }
        public ACAD_COLOR color
        {
            get => (ACAD_COLOR)l.Color.ColorIndex;
            set { l.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, (short)value); Com.Changed(obj); }
        }
        public AcadAcCmColor TrueColor
        {
            get => AcadAcCmColor.From(l.Color);
            set { l.Color = value.ToColor(); Com.Changed(obj); }
        }
        public string Linetype
        {
            get => l.LinetypeObjectId.IsNull ? "Continuous" : ((LinetypeTableRecord)l.LinetypeObjectId.GetObject(OpenMode.ForRead)).Name;
            set
            {
                var lt = (LinetypeTable)obj.Database.LinetypeTableId.GetObject(OpenMode.ForRead);
                if (!lt.Has(value)) throw Com.Error("Key not found: line type " + value);
                l.LinetypeObjectId = lt[value]; Com.Changed(obj);
            }
        }
        public ACAD_LWEIGHT Lineweight
        {
            get => (ACAD_LWEIGHT)(int)l.LineWeight;
            set { l.LineWeight = (LineWeight)(int)value; Com.Changed(obj); }
        }
    }

    public class AcadTextStyles : AcadSymbolCollection
    {
        internal AcadTextStyles(Database db) : base(db, d => d.TextStyleTableId) { }
        public AcadTextStyle Item(object Index) => (AcadTextStyle)Com.Wrap(At(Index));
        public AcadTextStyle Add(string Name) => (AcadTextStyle)Com.Wrap(AddRecord(Name, () => new TextStyleTableRecord { FileName = "txt" }));
    }

    public class AcadTextStyle : AcadObject
    {
        internal AcadTextStyle(DBObject o) : base(o) { }
        TextStyleTableRecord s => (TextStyleTableRecord)obj;
        public string FontFile
        {
            get => s.FileName;
            set { s.FileName = value; Com.Changed(obj); }
        }
        public double ObliqueAngle
        {
            get => s.ObliquingAngle;
            set { s.ObliquingAngle = value; Com.Changed(obj); }
        }
        /// <summary>Makes the style use a (TrueType) font by its typeface name.</summary>
        public void SetFont(string Typeface, bool Bold, bool Italic, int CharSet, int PitchAndFamily)
        {
            s.Font = new Teigha.GraphicsInterface.FontDescriptor(Typeface, Bold, Italic, CharSet, PitchAndFamily);
            Com.Changed(obj);
        }
    }

    /// <summary>A line type (the name is all the parts read).</summary>
    public interface IAcadLineType
    {
        string Name { get; set; }
    }

    internal class AcadLineType : AcadObject, IAcadLineType
    {
        internal AcadLineType(DBObject o) : base(o) { }
    }

    public class AcadLineTypes : AcadSymbolCollection
    {
        internal AcadLineTypes(Database db) : base(db, d => d.LinetypeTableId) { }
        public IAcadLineType Item(object Index) => (IAcadLineType)Com.Wrap(At(Index));
        /// <summary>Loads a line type from a line type file (*.lin): its description line "*NAME,description".</summary>
        public void Load(string Name, string FileName)
        {
            if (Find(Name) != null) throw Com.Error("Duplicate record name: line type " + Name);
            var path = FileName;
            if (!System.IO.File.Exists(path))
            {
                try { path = Teigha.DatabaseServices.HostApplicationServices.Current.FindFile(FileName, db, FindFileHint.Default); }
                catch (System.Exception) { throw Com.Error("File not found: " + FileName); }
            }
            var head = System.IO.File.ReadAllLines(path).FirstOrDefault(s => s.StartsWith("*" + Name + ",", StringComparison.OrdinalIgnoreCase))
                       ?? throw Com.Error("Line type " + Name + " is not in " + FileName);
            // Only the description is stored: the dash pattern on the line after the header is not
            // read, so the loaded line type has no dashes, unlike the host's Load, which takes the
            // pattern from the file.
            AddRecord(Name, () => new LinetypeTableRecord { AsciiDescription = head.Substring(head.IndexOf(',') + 1) });
        }
    }

    /// <summary>The dictionaries of the drawing's named objects dictionary.</summary>
    public class AcadDictionaries : AcadNamedCollection
    {
        internal AcadDictionaries(Database db) : base(db) { }
        DBDictionary Nod => (DBDictionary)db.NamedObjectsDictionaryId.GetObject(OpenMode.ForRead);
        internal override IList<DBObject> Items => Nod.Cast<DBDictionaryEntry>().Select(e => e.Value.GetObject(OpenMode.ForRead)).ToList();
        internal override DBObject Find(string name) => Nod.Contains(name) ? Nod.GetAt(name).GetObject(OpenMode.ForRead) : null;
        public object Item(object Index) => Com.Wrap(At(Index));
    }

    /// <summary>A dictionary: its entries in turn.</summary>
    public class AcadDictionary : AcadObject, IEnumerable
    {
        internal AcadDictionary(DBObject o) : base(o) { }
        public IEnumerator GetEnumerator() =>
            ((DBDictionary)obj).Cast<DBDictionaryEntry>().Select(e => Com.Wrap(e.Value.GetObject(OpenMode.ForRead))).ToList().GetEnumerator();
    }

    /// <summary>A table style (in the ACAD_TABLESTYLE dictionary).</summary>
    public class AcadTableStyle : AcadObject
    {
        internal AcadTableStyle(DBObject o) : base(o) { }
        public double GetTextHeight(AcRowType rowType) => ((TableStyle)obj).TextHeight((RowType)(int)rowType);
    }

    public class AcadGroups : AcadNamedCollection
    {
        internal AcadGroups(Database db) : base(db) { }
        DBDictionary Dict => (DBDictionary)db.GroupDictionaryId.GetObject(OpenMode.ForRead);
        internal override IList<DBObject> Items => Dict.Cast<DBDictionaryEntry>().Select(e => e.Value.GetObject(OpenMode.ForRead)).ToList();
        internal override DBObject Find(string name) => Dict.Contains(name) ? Dict.GetAt(name).GetObject(OpenMode.ForRead) : null;
        public AcadGroup Add(string Name)
        {
            if (Find(Name) != null) throw Com.Error("Duplicate record name: group " + Name);
            var g = new Group { Name = Name };
            Dict.SetAt(Name, g);
            return (AcadGroup)Com.Wrap(g);
        }
    }

    public class AcadGroup : AcadObject
    {
        internal AcadGroup(DBObject o) : base(o) { }
        public void AppendItems(object Objects)
        {
            foreach (var o in Com.Objects(Objects)) ((Group)obj).Append(o.ObjectId);
            Com.Changed(obj);
        }
    }

    public class AcadLayouts : AcadNamedCollection
    {
        internal AcadLayouts(Database db) : base(db) { }
        DBDictionary Dict => (DBDictionary)db.LayoutDictionaryId.GetObject(OpenMode.ForRead);
        internal override IList<DBObject> Items => Dict.Cast<DBDictionaryEntry>().Select(e => e.Value.GetObject(OpenMode.ForRead)).ToList();
        internal override DBObject Find(string name) => Dict.Contains(name) ? Dict.GetAt(name).GetObject(OpenMode.ForRead) : null;
        public AcadLayout Item(object Index) => (AcadLayout)Com.Wrap(At(Index));
        /// <summary>A new paper space layout (or the one of that name).</summary>
        public AcadLayout Add(string Name)
        {
            var have = Find(Name);
            if (have != null) return (AcadLayout)Com.Wrap(have);
            return (AcadLayout)Com.Wrap(LayoutManager.Current.CreateLayout(Name).GetObject(OpenMode.ForRead));
        }
    }

    public class AcadLayout : AcadObject
    {
        internal AcadLayout(DBObject o) : base(o) { }
    }

    /// <summary>The drawing behind a document.</summary>
    public class AcadDatabase
    {
        internal readonly Database db;
        internal AcadDatabase(Database db) { this.db = db; }
        /// <summary>Copies the objects into the owner (a block), returns the copies.</summary>
        public object CopyObjects(object Objects, object Owner = null, object IdPairs = null)
        {
            // IdPairs is never read or filled here, unlike the host, where it comes back holding
            // the pairs of source and copied objects.
            var r = new List<object>();
            foreach (var o in Com.Objects(Objects))
            {
                var c = (Entity)((Entity)o).Clone();
                var owner = Owner is AcadBlock b ? b.btr : (BlockTableRecord)o.OwnerId.GetObject(OpenMode.ForWrite);
                owner.AppendEntity(c);
                r.Add(Com.Wrap(c));
            }
            return r.ToArray();
        }
    }
}
