// Stand-in for Visio's file formats (.vsd/.vsdx drawings, .vst/.vstx templates, .vss/.vssx stencils): the
// stand-in reads and writes documents, templates and stencils in an XML of its own, whatever the extension:
//
// <VisioDocument Kind="drawing|template|stencil">
//   <DocumentSheet Name="..." Data1="..." ...> sections and cells, as in a Shape </DocumentSheet>
//   <Master ID="7" Name="マス" NameU="マス" NextID="9">   a master: its layers and top-level shapes; From="x.vss/3":
//                                                       copied from master 3 of stencil x.vss
//     <Layer Name="..."/> <Shape .../> ...
//   </Master>
//   <Page Name="先攻_1" NextID="120">                    a page: page sheet, layers, top-level shapes
//     <PageSheet> sections </PageSheet> <Layer Name="交代エリア"/> <Shape .../> ...
//   </Page>
// </VisioDocument>
//
// <Shape ID="5" Name="GameInfo" Type="2|3" Text="..." Data1="..." Layers="a;b" Master="7" MS="7/1">
//   <Section N="Object|Char|Scratch|Fields|Connections|Controls|Actions|User|Prop|Hyperlink|SmartTags|GeometryN">
//     <Row I="1" N="row name" T="row tag"> <Cell I="0" F="formula"/> ... </Row>   (I = row index; in the Object
//   </Section>                                                                     section rows are at fixed indices)
//   <Cell N="User.ShapeKind" F="&quot;Masu&quot;"/>   a cell by name, also accepted (a missing named row is added)
//   <Shape .../>                                     sub-shapes, in order
// </Shape>
//
// Type: 2 = group, 3 = shape (default). Master="7": the shape is an instance of the document's master 7.
// MS="7/1": the shape is a copy of shape 1 of master 7 and the element keeps only what differs from that
// shape: attributes that differ (Name is never inherited), and per section either nothing (the same),
// Deleted="1", Full="1" (rows differ: the whole section follows) or only the cells whose formulas differ
// (rows by I; F="" for a cell emptied). Sub-shapes are always listed (each with its own MS, or in full).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Visio
{
    internal static class Store
    {
        static readonly string[] Kinds = { "drawing", "template", "stencil" };

        internal static Document Load(Application app, string path)
        {
            var root = XDocument.Load(path).Root;
            var d = new Document(app);
            string kind = (string)root.Attribute("Kind");
            d.kind = kind != null ? Array.IndexOf(Kinds, kind) : path.EndsWith(".vss", StringComparison.OrdinalIgnoreCase) || path.EndsWith(".vssx", StringComparison.OrdinalIgnoreCase) ? 2
                : path.EndsWith(".vst", StringComparison.OrdinalIgnoreCase) || path.EndsWith(".vstx", StringComparison.OrdinalIgnoreCase) ? 1 : 0;
            Fill(d, root);
            return d;
        }

        internal static void Save(Document d, string path) =>
            new XDocument(Snapshot(d)).Save(path);

        internal static XElement Snapshot(Document d)
        {
            var root = new XElement("VisioDocument", new XAttribute("Kind", Kinds[d.kind]), WriteShape(d.docSheet, "DocumentSheet"));
            foreach (var m in d.masters)
                root.Add(new XElement("Master", new XAttribute("ID", m.ID), new XAttribute("Name", m.Name), new XAttribute("NameU", m.NameU),
                    new XAttribute("NextID", m.nextId), m.from == null ? null : new XAttribute("From", m.from), m.layers.Select(WriteLayer), m.kids.Select(k => WriteShape(k))));
            foreach (var p in d.pages)
                root.Add(new XElement("Page", new XAttribute("Name", p.name), new XAttribute("NextID", p.nextId),
                    WriteShape(p.PageSheet, "PageSheet"), p.layers.Select(WriteLayer), p.kids.Select(k => WriteShape(k))));
            return root;
        }

        /// <summary>Puts a document back to a snapshot, keeping its Page, Master, Shape, Section, Row and Cell objects.</summary>
        internal static void Restore(Document d, XElement root)
        {
            Fill(d, root);
            foreach (var w in d.app.Windows.list.Where(w => w.Document == d)) w.Selection.DeselectAll();
        }

        static XElement WriteLayer(Layer l) => new XElement("Layer", new XAttribute("Name", l.Name));

        static void Fill(Document d, XElement root)
        {
            ReadInto(d.docSheet, root.Element("DocumentSheet"), d);
            var masters = d.masters.ToList(); d.masters.Clear();
            foreach (var me in root.Elements("Master"))
            {
                int id = (int)me.Attribute("ID");
                var m = masters.FirstOrDefault(x => x.ID == id) ?? new Master(d) { ID = id };
                m.Name = (string)me.Attribute("Name") ?? ""; m.NameU = (string)me.Attribute("NameU") ?? m.Name; m.from = (string)me.Attribute("From");
                d.masters.Add(m);
            }
            foreach (var me in root.Elements("Master"))
                FillHost(d.masters.First(x => x.ID == (int)me.Attribute("ID")), me, d);
            var pages = root.Elements("Page").ToList();
            while (d.pages.Count > pages.Count) d.pages.RemoveAt(d.pages.Count - 1);
            while (d.pages.Count < pages.Count) d.AddPage();
            for (int i = 0; i < pages.Count; i++)
            {
                d.pages[i].name = (string)pages[i].Attribute("Name");
                ReadInto(d.pages[i].PageSheet, pages[i].Element("PageSheet"), d);
                FillHost(d.pages[i], pages[i], d);
            }
        }

        /// <summary>Fills a page or master; its Shape objects are kept by ID, as Visio's outlive an undo.</summary>
        static void FillHost(IHost h, XElement e, Document d)
        {
            var old = h.AllShapes().ToDictionary(k => k.ID);
            h.Kids.Clear(); h.LayerList.Clear();
            foreach (var l in e.Elements("Layer")) h.LayerList.Add(new Layer(h, (string)l.Attribute("Name")));
            foreach (var s in e.Elements("Shape")) h.Kids.Add(ReadShape(s, h, null, d, old));
            foreach (var gone in old.Values) gone.deleted = true;
            int next = (int?)e.Attribute("NextID") ?? 1;
            int max = h.AllShapes().Select(k => k.ID).DefaultIfEmpty(0).Max();
            if (h is Page p) p.nextId = Math.Max(next, max + 1); else ((Master)h).nextId = Math.Max(next, max + 1);
        }

        // ---- shapes ----------------------------------------------------------------------------------------
        static XElement WriteShape(Shape s, string tag = "Shape")
        {
            var ms = s.masterShape;
            var e = new XElement(tag);
            if (tag == "Shape") e.Add(new XAttribute("ID", s.ID));
            if (s.name != null) e.Add(new XAttribute("Name", s.name));
            if (s.master != null) e.Add(new XAttribute("Master", s.master.ID));
            if (ms != null) e.Add(new XAttribute("MS", ms.ContainingMaster.ID + "/" + ms.ID));
            if (tag == "Shape" && (ms == null ? s.type != 3 : s.type != ms.type)) e.Add(new XAttribute("Type", s.type));
            void Attr(string n, string v, string mv) { if (ms == null ? v != "" : v != mv) e.Add(new XAttribute(n, v)); }
            Attr("Text", s.text, ms?.text); Attr("Data1", s.Data1, ms?.Data1); Attr("Data2", s.Data2, ms?.Data2); Attr("Data3", s.Data3, ms?.Data3);
            Attr("Layers", string.Join(";", s.layers), ms == null ? "" : string.Join(";", ms.layers));
            var keys = s.secs.Keys.Union(ms?.secs.Keys ?? Enumerable.Empty<short>()).OrderBy(k => k);
            foreach (var idx in keys)
            {
                s.secs.TryGetValue(idx, out var a);
                Section b = null; ms?.secs.TryGetValue(idx, out b);
                var se = new XElement("Section", new XAttribute("N", Names.SectionName(idx)));
                if (a == null) { se.Add(new XAttribute("Deleted", 1)); e.Add(se); continue; }
                bool same = b != null && a.rows.Count == b.rows.Count && a.rows.Zip(b.rows, (x, y) =>
                    (x == null) == (y == null) && (x == null || x.name == y.name && x.tag == y.tag)).All(t => t);
                if (b != null && !same) se.Add(new XAttribute("Full", 1));
                for (int r = 0; r < a.rows.Count; r++)
                {
                    var row = a.rows[r];
                    if (row == null) continue;
                    var re = new XElement("Row", new XAttribute("I", r));
                    if (!same && row.name != "") re.Add(new XAttribute("N", row.name));
                    if (!same && row.tag != 0) re.Add(new XAttribute("T", row.tag));
                    foreach (var c in row.cells.Values)
                        if (c.f != (same && b.rows[r].cells.TryGetValue(c.col, out var bc) ? bc.f : ""))
                            re.Add(new XElement("Cell", new XAttribute("I", c.col), new XAttribute("F", c.f)));
                    if (same)
                        foreach (var bc2 in b.rows[r].cells.Values.Where(x => x.f != "" && !row.cells.ContainsKey(x.col)))
                            re.Add(new XElement("Cell", new XAttribute("I", bc2.col), new XAttribute("F", "")));
                    if (!same || re.HasElements) se.Add(re);
                }
                if (!same || se.HasElements) e.Add(se);
            }
            foreach (var k in s.kids) e.Add(WriteShape(k));
            return e;
        }

        static Shape ReadShape(XElement e, IHost h, Shape parent, Document d, Dictionary<int, Shape> old)
        {
            Shape ms = null;
            var msAttr = ((string)e.Attribute("MS"))?.Split('/');
            if (msAttr != null)
                ms = d.masters.First(m => m.ID == int.Parse(msAttr[0])).AllShapes().First(k => k.ID == int.Parse(msAttr[1]));
            int id = (int)e.Attribute("ID");
            Dictionary<short, Section> before = null;
            if (old.TryGetValue(id, out var s))
            {
                old.Remove(id);
                before = new Dictionary<short, Section>(s.secs);
                s.kids.Clear(); s.secs.Clear(); s.layers = new List<string>(); s.master = null;
                s.name = null; s.text = s.Data1 = s.Data2 = s.Data3 = ""; s.type = 3;
            }
            else s = new Shape { ID = id };
            s.host = h; s.parent = parent; s.masterShape = ms;
            if (ms != null)
            {
                s.type = ms.type; s.text = ms.text; s.Data1 = ms.Data1; s.Data2 = ms.Data2; s.Data3 = ms.Data3; s.layers = new List<string>(ms.layers);
                foreach (var sec in ms.secs.Values) s.secs[sec.index] = sec.CopyTo(s);
            }
            if (e.Attribute("Type") != null) s.type = (short)(int)e.Attribute("Type");
            if (e.Attribute("Master") != null) s.master = d.masters.First(m => m.ID == (int)e.Attribute("Master"));
            if (e.Attribute("Layers") != null) s.layers = ((string)e.Attribute("Layers")).Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries).ToList();
            ReadInto(s, e, d, false, before);
            foreach (var k in e.Elements("Shape")) s.kids.Add(ReadShape(k, h, s, d, old));
            return s;
        }

        /// <summary>Reads name, text, data and sections into a shape (or a document or page sheet); the sections it had
        /// before (cleared ones, or those given) take the new content.</summary>
        static void ReadInto(Shape s, XElement e, Document d, bool clear = true, Dictionary<short, Section> before = null)
        {
            if (clear) { before = new Dictionary<short, Section>(s.secs); s.secs.Clear(); }
            if (e == null) return;
            s.name = (string)e.Attribute("Name") ?? (s.sheetDoc != null ? "TheDoc" : s.sheetPage != null ? "ThePage" : null);
            if (e.Attribute("Text") != null) s.text = (string)e.Attribute("Text");
            if (e.Attribute("Data1") != null) s.Data1 = (string)e.Attribute("Data1");
            if (e.Attribute("Data2") != null) s.Data2 = (string)e.Attribute("Data2");
            if (e.Attribute("Data3") != null) s.Data3 = (string)e.Attribute("Data3");
            foreach (var se in e.Elements("Section"))
            {
                short idx = Names.SectionIndex((string)se.Attribute("N"));
                if (se.Attribute("Deleted") != null) { s.secs.Remove(idx); continue; }
                bool patch = s.secs.ContainsKey(idx) && se.Attribute("Full") == null && s.masterShape != null;
                if (!patch) s.secs[idx] = new Section(s, idx);
                var sec = s.secs[idx];
                foreach (var re in se.Elements("Row"))
                {
                    int i = (int?)re.Attribute("I") ?? sec.rows.Count;
                    Row row;
                    if (patch) row = idx == 1 ? sec.Row((short)i) : sec.rows[i];
                    else
                    {
                        row = new Row(sec) { name = (string)re.Attribute("N") ?? "", tag = (short)((int?)re.Attribute("T") ?? 0) };
                        if (idx == 1) { while (sec.rows.Count <= i) sec.rows.Add(null); sec.rows[i] = row; } else sec.rows.Add(row);
                    }
                    foreach (var ce in re.Elements("Cell")) row.Cell((short)(int)ce.Attribute("I")).f = (string)ce.Attribute("F") ?? "";
                }
            }
            foreach (var ce in e.Elements("Cell"))
                (s.FindCell((string)ce.Attribute("N"), true) ?? throw Shape.Err("Unknown cell " + ce.Attribute("N"))).f = (string)ce.Attribute("F") ?? "";
            if (before != null) Adopt(s, before);
        }

        /// <summary>Visio's Section, Row and Cell objects outlive an undo as its Shape objects do: each restored section
        /// goes back into the Section object of that index, its rows and cells into those of the same index.</summary>
        static void Adopt(Shape s, Dictionary<short, Section> before)
        {
            foreach (var n in s.secs.Values.ToList())
            {
                if (!before.TryGetValue(n.index, out var o)) continue;
                var rows = n.rows.Select((r, i) =>
                {
                    if (r == null) return null;
                    var or = (i < o.rows.Count ? o.rows[i] : null) ?? new Row(o);
                    or.name = r.name; or.tag = r.tag;
                    var cells = r.cells.Values.Select(c => { var oc = or.Cell(c.col); oc.f = c.f; return oc; }).ToList();
                    or.cells.Clear();
                    foreach (var c in cells) or.cells[c.col] = c;
                    return or;
                }).ToList();
                o.rows.Clear(); o.rows.AddRange(rows);
                s.secs[n.index] = o;
            }
        }
    }
}
