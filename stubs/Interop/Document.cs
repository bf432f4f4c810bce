// Stand-in for Visio's Documents, Document, Pages, Page, Masters, Master, Layers, Layer and Colors objects
// (Microsoft.Office.Interop.Visio). Documents, templates and stencils are read from and written to files in the
// stand-in's own XML (Store.cs). A bare file name ("x.vss") is looked up in the folders of
// Application.StencilPaths, then in the current folder.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Microsoft.Office.Interop.Visio
{
    /// <summary>
    /// Keeps the open documents in a list, each holding its own pages and masters in memory. Files
    /// are read and written through Store. Adding or opening a document fires the matching
    /// application event and, unless the document is hidden or a stencil, opens a window for it.
    /// Dropping a master from another document first copies it into the target document, matched by
    /// the master it came from rather than by name.
    /// </summary>
    public class Documents : IEnumerable
    {
        readonly Application app;
        internal readonly List<Document> list = new List<Document>();
        int untitled;
        internal Documents(Application a) { app = a; }

        public short Count => (short)list.Count;
        /// <summary>By 1-based index, or by name (file name) or full name; a missing one throws COMException.</summary>
        public Document this[object index] =>
            index is string s
                ? list.FirstOrDefault(d => d.Name.Equals(s, StringComparison.OrdinalIgnoreCase) || d.FullName.Equals(s, StringComparison.OrdinalIgnoreCase))
                  ?? throw Shape.Err("Document not found: " + s)
                : list[Convert.ToInt32(index) - 1];
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();

        /// <summary>A new drawing: empty for "", else a copy of the template (or drawing) file. Raises DocumentCreated.</summary>
        public Document Add(string FileName)
        {
            var d = string.IsNullOrEmpty(FileName) ? new Document(app) : Store.Load(app, Resolve(FileName));
            if (d.pages.Count == 0) d.AddPage();
            d.kind = 0; d.fullName = "Drawing" + (++untitled); d.Saved = true;
            Register(d, true);
            app.Fire((short)VisEventCodes.visEvtCodeDocCreate, d, d, null);
            return d;
        }

        public Document Open(string FileName) => OpenEx(FileName, 0);

        /// <summary>Opens a file (visOpenCopy = as an untitled copy, visOpenHidden = without a window; stencils
        /// never get a window). Raises DocumentOpened.</summary>
        public Document OpenEx(string FileName, short Flags)
        {
            string path = Resolve(FileName);
            var d = Store.Load(app, path);
            d.fullName = path;
            // Of the open flags, only visOpenCopy and visOpenHidden have an effect here.
            // visOpenRO, visOpenDocked and visOpenDontList are ignored, whereas Visio opens the
            // file read-only, in a docked window, or without adding it to the recent-files list.
            if ((Flags & (short)VisOpenSaveArgs.visOpenCopy) != 0) d.fullName = System.IO.Path.GetFileNameWithoutExtension(path) + "-" + (++untitled);
            d.Saved = true;
            Register(d, d.kind != 2 && (Flags & (short)VisOpenSaveArgs.visOpenHidden) == 0);
            app.Fire((short)VisEventCodes.visEvtCodeDocOpen, d, d, null);
            return d;
        }

        void Register(Document d, bool window)
        {
            list.Add(d);
            if (window) app.Windows.Open(d);
        }

        internal string Resolve(string name)
        {
            if (File.Exists(name)) return System.IO.Path.GetFullPath(name);
            foreach (var dir in (app.StencilPaths ?? "").Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                var p = System.IO.Path.Combine(dir.Trim(), System.IO.Path.GetFileName(name));
                if (File.Exists(p)) return System.IO.Path.GetFullPath(p);
            }
            throw Shape.Err("File not found: " + name);
        }
    }

    public class Document
    {
        internal readonly Application app;
        internal readonly List<Page> pages = new List<Page>();
        internal readonly List<Master> masters = new List<Master>();
        internal readonly Shape docSheet;
        internal string fullName = "";
        internal int kind;                       // 0 drawing, 1 template, 2 stencil
        internal UIObject customMenus, customToolbars;
        internal Document(Application a) { app = a; docSheet = new Shape { sheetDoc = this, name = "TheDoc", type = 1 }; }

        public Application Application => app;
        public string Name => System.IO.Path.GetFileName(fullName);
        public string FullName => fullName;
        /// <summary>The folder of the file, with a trailing separator ("" before the first save).</summary>
        public string Path => System.IO.Path.IsPathRooted(fullName) ? System.IO.Path.GetDirectoryName(fullName) + System.IO.Path.DirectorySeparatorChar : "";
        public short Index => (short)(app.Documents.list.IndexOf(this) + 1);
        public Pages Pages => new Pages(this);
        public Masters Masters => new Masters(this);
        public Shape DocumentSheet => docSheet;
        public bool Saved { get; set; } = true;
        public Colors Colors => new Colors();

        public void Save()
        {
            if (Path == "") throw Shape.Err("The document has never been saved: use SaveAs");
            Store.Save(this, fullName);
            Saved = true;
        }

        public void SaveAs(string FileName)
        {
            fullName = System.IO.Path.GetFullPath(FileName);
            kind = FileName.EndsWith(".vss", StringComparison.OrdinalIgnoreCase) ? 2 : FileName.EndsWith(".vst", StringComparison.OrdinalIgnoreCase) ? 1 : kind;
            Store.Save(this, fullName);
            Saved = true;
        }

        /// <summary>Raises BeforeDocumentClose, then closes the document and its windows.</summary>
        public void Close()
        {
            if (!app.Documents.list.Contains(this)) return;
            app.Fire((short)(VisEventCodes.visEvtDoc | VisEventCodes.visEvtDel), this, this, null);
            app.Windows.CloseAll(this);
            app.Documents.list.Remove(this);
            app.Forget(this);
        }

        public UIObject CustomMenus => customMenus;
        public UIObject CustomToolbars => customToolbars;
        public void SetCustomMenus(UIObject MenusObject) => customMenus = MenusObject?.Clone;
        public void SetCustomToolbars(UIObject ToolbarsObject) => customToolbars = ToolbarsObject?.Clone;

        internal Page AddPage(string name = null)
        {
            var p = new Page(this) { name = name ?? "Page-" + (pages.Count + 1) };
            pages.Add(p);
            return p;
        }

        /// <summary>The master of this document copied from the same source master (as Visio matches masters by
        /// unique ID, not by name), copied here first if needed; a new one whose name is taken gets NameU + "." + ID.</summary>
        internal Master OwnMaster(Master m)
        {
            if (m.doc == this) return m;
            string from = m.from ?? m.doc.Name + "/" + m.ID;
            var own = masters.FirstOrDefault(x => x.from == from);
            if (own != null) return own;
            int id = masters.Count == 0 ? 1 : masters.Max(x => x.ID) + 1;
            string suffix = masters.Any(x => x.NameU.Equals(m.NameU, StringComparison.OrdinalIgnoreCase)) ? "." + id : "";
            own = new Master(this) { ID = id, Name = m.Name + suffix, NameU = m.NameU + suffix, from = from };
            var map = new Dictionary<int, int>();
            foreach (var k in m.kids) own.kids.Add(k.CopyTo(own, null, map, false));
            foreach (var k in own.kids) k.Remap(map);
            masters.Add(own);
            return own;
        }
    }

    public class Pages : IEnumerable
    {
        readonly Document doc;
        internal Pages(Document d) { doc = d; }
        public short Count => (short)doc.pages.Count;
        public Page this[object index] =>
            index is string s
                ? doc.pages.FirstOrDefault(p => p.Name.Equals(s, StringComparison.OrdinalIgnoreCase)) ?? throw Shape.Err("Page not found: " + s)
                : doc.pages[Convert.ToInt32(index) - 1];
        public Page Add() { doc.Saved = false; return doc.AddPage(); }
        public IEnumerator GetEnumerator() => doc.pages.ToList().GetEnumerator();
    }

    public class Page : IHost
    {
        internal readonly Document doc;
        internal string name;
        internal readonly List<Shape> kids = new List<Shape>();
        internal readonly List<Layer> layers = new List<Layer>();
        internal int nextId = 1;
        readonly Shape pageSheet;
        internal Page(Document d) { doc = d; pageSheet = new Shape { sheetPage = this, name = "ThePage", type = 1 }; }

        List<Shape> IHost.Kids => kids;
        List<Layer> IHost.LayerList => layers;
        Document IHost.Doc => doc;
        int IHost.NewID() => nextId++;

        public string Name { get => name; set { name = value; doc.Saved = false; } }
        /// <summary>
        /// Name and NameU are one value here, so setting either renames both, whereas Visio keeps a
        /// page's local name and universal name apart.
        /// </summary>
        public string NameU { get => Name; set => Name = value; }
        public short Index => (short)(doc.pages.IndexOf(this) + 1);
        public Document Document => doc;
        public Application Application => doc.app;
        public Shapes Shapes => new Shapes(kids, this);
        public Layers Layers => new Layers(layers, this);
        public Shape PageSheet => pageSheet;

        internal Shape FindById(int id) => this.AllShapes().FirstOrDefault(s => s.ID == id);

        /// <summary>Drops a copy of a master (or of a shape) with its pin at (x, y). A master from another
        /// document (a stencil) is first copied into this document's masters, as Visio does.</summary>
        public Shape Drop(object ObjectToDrop, double xPos, double yPos) => DropInto(this, null, ObjectToDrop, xPos, yPos);

        public Shape DrawRectangle(double x1, double y1, double x2, double y2) => Shape.Rectangle(this, null, x1, y1, x2, y2);

        public short DropMany(ref Array ObjectsToInstance, ref Array xyArray, out Array IDArray)
        {
            var ids = new int[ObjectsToInstance.Length];
            for (int i = 0; i < ids.Length; i++)
                ids[i] = Drop(ObjectsToInstance.GetValue(i), Convert.ToDouble(xyArray.GetValue(2 * i)), Convert.ToDouble(xyArray.GetValue(2 * i + 1))).ID;
            IDArray = ids;
            return (short)ids.Length;
        }

        internal static Shape DropInto(IHost host, Shape parent, object obj, double x, double y)
        {
            var doc = host.Doc;
            Master m = obj as Master ?? (obj as Shape)?.ContainingMaster;
            List<Shape> sources;
            if (m != null) { m = doc.OwnMaster(m); sources = m.kids; }
            else if (obj is Shape s) sources = new List<Shape> { s };
            else throw Shape.Err("Drop expects a master or a shape");
            var map = new Dictionary<int, int>();
            var copies = sources.Select(src => src.CopyTo(host, parent, map, m != null)).ToList();
            var sib = parent != null ? parent.kids : host.Kids;
            sib.AddRange(copies);
            var top = copies.Count == 1 ? copies[0] : Shape.MakeGroup(copies);
            foreach (var c in copies) c.Remap(map);
            if (m != null)
            {
                top.master = m;
                bool taken = host.AllShapes().Any(o => o != top && string.Equals(o.name, m.NameU, StringComparison.OrdinalIgnoreCase));
                top.name = taken ? m.NameU + "." + top.ID : m.NameU;
            }
            top.SetNum("PinX", x); top.SetNum("PinY", y);
            foreach (var l in top.Deep().SelectMany(c => c.layers).Distinct().ToList())
                if (!host.LayerList.Any(o => o.Name.Equals(l, StringComparison.OrdinalIgnoreCase))) host.LayerList.Add(new Layer(host, l));
            top.Touch();
            return top;
        }

        /// <summary>visSelTypeByLayer: every shape of the page on the layer named by Data.</summary>
        public Selection CreateSelection(VisSelectionTypes SelType, VisSelectMode IterationMode, object Data)
        {
            // SelType is ignored, so every call selects by layer; in Visio, the other selection
            // types pick shapes by other rules.
            string layer = Data is Layer l ? l.Name : Convert.ToString(Data);
            var sel = new Selection(this) { IterationMode = (int)IterationMode };
            sel.items.AddRange(this.AllShapes().Where(s => s.layers.Any(n => n.Equals(layer, StringComparison.OrdinalIgnoreCase))));
            return sel;
        }

        /// <summary>SRC stream: (sheet ID, section, row, cell) quadruples.</summary>
        public void GetResults(ref Array SRCStream, short Flags, ref Array UnitsNamesOrCodes, out Array ResultArray)
        {
            int n = SRCStream.Length / 4; var r = new object[n];
            for (int i = 0; i < n; i++) r[i] = Shape.Get(Cell(SRCStream, i), Flags, UnitsNamesOrCodes?.GetValue(i));
            ResultArray = r;
        }

        public short SetResults(ref Array SRCStream, ref Array UnitsNamesOrCodes, ref Array ResultArray, short Flags)
        {
            int n = SRCStream.Length / 4;
            for (int i = 0; i < n; i++) Shape.Set(Cell(SRCStream, i), ResultArray.GetValue(i), Flags, UnitsNamesOrCodes?.GetValue(i));
            return (short)n;
        }

        Cell Cell(Array a, int i) =>
            (FindById(Shape.S(a, 4 * i)) ?? throw Shape.Err("No shape with ID " + a.GetValue(4 * i))).CellsSRC(Shape.S(a, 4 * i + 1), Shape.S(a, 4 * i + 2), Shape.S(a, 4 * i + 3));
    }

    public class Masters : IEnumerable
    {
        readonly Document doc;
        internal Masters(Document d) { doc = d; }
        public short Count => (short)doc.masters.Count;
        /// <summary>By 1-based index or by name; a missing one throws COMException.</summary>
        public Master this[object index] =>
            index is string s
                ? doc.masters.FirstOrDefault(m => m.Name.Equals(s, StringComparison.OrdinalIgnoreCase) || m.NameU.Equals(s, StringComparison.OrdinalIgnoreCase)) ?? throw Shape.Err("Master not found: " + s)
                : doc.masters[Convert.ToInt32(index) - 1];
        public Master ItemFromID(int id) => doc.masters.FirstOrDefault(m => m.ID == id) ?? throw Shape.Err("Master not found: " + id);
        public IEnumerator GetEnumerator() => doc.masters.ToList().GetEnumerator();
    }

    public class Master : IHost
    {
        internal readonly Document doc;
        internal readonly List<Shape> kids = new List<Shape>();
        internal readonly List<Layer> layers = new List<Layer>();
        internal int nextId = 1;
        internal string from;                    // the source master ("stencil.vss/ID") this one was copied from
        internal Master(Document d) { doc = d; }

        List<Shape> IHost.Kids => kids;
        List<Layer> IHost.LayerList => layers;
        Document IHost.Doc => doc;
        int IHost.NewID() => nextId++;

        public int ID { get; internal set; }
        public string Name { get; set; } = "";
        public string NameU { get; set; } = "";
        public short Index => (short)(doc.masters.IndexOf(this) + 1);
        public Document Document => doc;
        public Shapes Shapes => new Shapes(kids, this);
        public Layers Layers => new Layers(layers, this);
    }

    public class Layers : IEnumerable
    {
        readonly List<Layer> list; readonly IHost host;
        internal Layers(List<Layer> l, IHost h) { list = l; host = h; }
        public short Count => (short)list.Count;
        public Layer this[object index] =>
            index is string s
                ? list.FirstOrDefault(l => l.Name.Equals(s, StringComparison.OrdinalIgnoreCase)) ?? throw Shape.Err("Layer not found: " + s)
                : list[Convert.ToInt32(index) - 1];
        /// <summary>Adds a layer, or returns the one of that name.</summary>
        public Layer Add(string LayerName)
        {
            var l = list.FirstOrDefault(x => x.Name.Equals(LayerName, StringComparison.OrdinalIgnoreCase));
            if (l == null) list.Add(l = new Layer(host, LayerName));
            return l;
        }
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();
    }

    public class Layer
    {
        readonly IHost host;
        /// <summary>
        /// Created on first use as a row of a new section with no shape, so the layer's cells are
        /// not a row of the page sheet's Layers section as they are in Visio, and the page sheet
        /// does not see them.
        /// </summary>
        Row cellsRow;
        internal Layer(IHost h, string name) { host = h; Name = name; }
        public string Name { get; set; }
        public short Index => (short)(host.LayerList.IndexOf(this) + 1);
        IEnumerable<Shape> Members => host.AllShapes().Where(s => s.layers.Contains(Name));

        /// <summary>fPresMems = 0 also puts the sub-shapes of a group on the layer.</summary>
        public void Add(Shape SheetObject, short fPresMems)
        {
            foreach (var s in fPresMems == 0 ? SheetObject.Deep() : new[] { SheetObject })
                if (!s.layers.Contains(Name)) s.layers.Add(Name);
            SheetObject.Touch();
        }
        public void Remove(Shape SheetObject, short fPresMems)
        {
            foreach (var s in fPresMems == 0 ? SheetObject.Deep() : new[] { SheetObject }) s.layers.Remove(Name);
        }
        public void Delete(short fDeleteShapes)
        {
            foreach (var s in Members.ToList()) { if (fDeleteShapes != 0) s.Delete(); else s.layers.Remove(Name); }
            host.LayerList.Remove(this);
        }
        /// <summary>The layer's own cells (visible, print, ...), by column.</summary>
        [System.Runtime.CompilerServices.IndexerName("CellsC")]
        public Cell this[short Column] => (cellsRow ?? (cellsRow = new Row(new Section(null, 0)))).Cell(Column);
    }

    public class Colors
    {
        /// <summary>
        /// The index is read as a packed RGB value, red in the low byte, then green, then blue; for
        /// example, 255 gives Red 255, Green 0, Blue 0. Visio's Colors collection is instead
        /// indexed by position in the document's color palette.
        /// </summary>
        public Color this[int index] => new Color { Red = (short)(index & 255), Green = (short)((index >> 8) & 255), Blue = (short)((index >> 16) & 255) };
    }

    public class Color
    {
        public short Red { get; set; }
        public short Green { get; set; }
        public short Blue { get; set; }
    }
}
