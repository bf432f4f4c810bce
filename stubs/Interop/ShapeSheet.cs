// Stand-in for Visio's Shape, Shapes, Section, Row, Cell and Characters objects (Microsoft.Office.Interop.Visio).
// Shapes live in memory: a shape holds its ShapeSheet sections (rows kept in order, cells created on first
// use) and its sub-shapes. Cells are found by name ("PinX", "User.X", "Prop.Row_1.Label", "Controls.Row_1.Y",
// "Char.Size", "Geometry1.Y2", "Scratch.A1", "Connections.X1") or by section/row/cell index; a missing shape,
// section, row or cell throws COMException as Visio does. Formulas are evaluated when a result is read
// (Formula.cs).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

namespace Microsoft.Office.Interop.Visio
{
    /// <summary>What holds top-level shapes: a Page or a Master.</summary>
    internal interface IHost
    {
        List<Shape> Kids { get; }
        List<Layer> LayerList { get; }
        Document Doc { get; }
        int NewID();
    }

    internal static class HostShapes
    {
        /// <summary>Every shape of a page or master, the members of groups included.</summary>
        internal static IEnumerable<Shape> AllShapes(this IHost host) => host.Kids.SelectMany(k => k.Deep());
    }

    internal static class Names
    {
        static string[] S(string s) => s.Split(' ');
        // Cell names of the Object section's rows, in cell-index order ("-" = no name here).
        internal static readonly Dictionary<short, string[]> ObjectRows = new Dictionary<short, string[]>
        {
            [1] = S("PinX PinY Width Height LocPinX LocPinY Angle FlipX FlipY ResizeMode"),
            [2] = S("LineWeight LineColor LinePattern Rounding EndArrowSize BeginArrow EndArrow LineCap BeginArrowSize LineColorTrans CompoundType"),
            [3] = S("FillForegnd FillBkgnd FillPattern ShdwForegnd ShdwBkgnd ShdwPattern FillForegndTrans FillBkgndTrans ShdwForegndTrans ShdwBkgndTrans ShapeShdwType ShapeShdwOffsetX ShapeShdwOffsetY ShapeShdwObliqueAngle ShapeShdwScaleFactor - ShapeShdwShow"),
            [4] = S("BeginX BeginY EndX EndY"),
            [5] = S("TheText EventDblClick EventXFMod EventDrop"),
            [11] = S("LeftMargin RightMargin TopMargin BottomMargin VerticalAlign TextBkgnd DefaultTabStop TextDirection TextBkgndTrans"),
            [12] = S("TxtPinX TxtPinY TxtWidth TxtHeight TxtLocPinX TxtLocPinY TxtAngle"),
            [15] = S("LockWidth LockHeight LockMoveX LockMoveY LockAspect LockDelete LockBegin LockEnd LockRotate LockCrop LockVtxEdit LockTextEdit LockFormat LockGroup LockCalcWH LockSelect LockCustProp"),
            [17] = S("NoObjHandles NoCtlHandles NoAlignBox NonPrinting HideText UpdateAlignBox DynFeedback NoLiveDynamics IsDropSource ObjType LangID Calendar DropOnPageScale LocalizeMerge - - Comment"),
            [22] = S("SelectMode DisplayMode IsDropTarget IsSnapTarget IsTextEditTarget DontMoveChildren"),
        };
        // Object rows that exist only once added (1-D end points, text transform, group).
        internal static readonly short[] OptionalObjectRows = { 4, 12, 22 };
        // Sections whose rows are named: name prefix, section index, cell names.
        internal static readonly (string P, short S, string[] C)[] Named =
        {
            ("User", 242, S("Value Prompt")),
            ("Prop", 243, S("Value Prompt Label Format SortKey Type Invisible Verify - - - - - - LangID Calendar")),
            ("Actions", 240, S("Action Menu Help Checked Disabled ReadOnly Invisible BeginGroup TagName ButtonFace SortKey")),
            ("Controls", 9, S("X Y XDyn YDyn XCon YCon CanGlue Prompt")),
            ("Connections", 7, S("X Y DirX DirY Type")),
            ("Hyperlink", 244, S("Description Address SubAddress ExtraInfo Frame NewWindow Default Invisible SortKey")),
            ("SmartTags", 247, S("TagName X Y ButtonFace DisplayMode Disabled Description")),
        };
        // Sections whose rows are numbered in names: "Scratch.A1", "Char.Size", "Fields.Value", "Geometry1.X2".
        internal static readonly string[] Scratch = S("X Y A B C D"), Char = S("Font Color Style Case Pos FontScale Letterspace Size DblUnderline Overline Strikethru ColorTrans DoubleStrikethrough AsianFont ComplexScriptFont LocalizeFont ComplexScriptSize LangID"),
            Fields = S("Value Format Calendar ObjectKind"), GeoComponent = S("NoFill NoLine NoShow NoSnap"), GeoVertex = S("X Y A B C D E");
        internal static bool IsNamedSection(short s) => Named.Any(n => n.S == s);

        internal static string SectionName(short s) =>
            s == 1 ? "Object" : s == 3 ? "Char" : s == 6 ? "Scratch" : s == 8 ? "Fields" :
            s >= 10 && s < 240 ? "Geometry" + (s - 9) : Named.FirstOrDefault(n => n.S == s).P ?? s.ToString();

        internal static short SectionIndex(string name)
        {
            if (short.TryParse(name, out var i)) return i;
            switch (name) { case "Object": return 1; case "Char": return 3; case "Scratch": return 6; case "Fields": return 8; }
            if (name.StartsWith("Geometry")) return (short)(9 + int.Parse(name.Substring(8)));
            return Named.First(n => n.P == name).S;
        }

        /// <summary>The name of a cell, as used in formulas ("" when it has none here).</summary>
        internal static string CellName(Cell c)
        {
            short s = c.row.sec.index; int r = c.row.Index; string[] t;
            if (s == 1) return ObjectRows.TryGetValue((short)r, out t) && c.col < t.Length && t[c.col] != "-" ? t[c.col] : "";
            var n = Named.FirstOrDefault(x => x.S == s);
            if (n.P != null) return n.P + "." + (c.row.name == "" ? (n.C[0] + (r + 1)) : c.row.name) + (c.col == 0 ? "" : c.col < n.C.Length ? "." + n.C[c.col] : "");
            if (s == 3) return c.col < Char.Length ? "Char." + Char[c.col] + (r == 0 ? "" : "[" + (r + 1) + "]") : "";
            if (s == 6) return c.col < Scratch.Length ? "Scratch." + Scratch[c.col] + (r + 1) : "";
            if (s == 8) return c.col < Fields.Length ? "Fields." + Fields[c.col] : "";
            t = r == 0 ? GeoComponent : GeoVertex;
            return s >= 10 && c.col < t.Length ? "Geometry" + (s - 9) + "." + t[c.col] + (r == 0 ? "" : r.ToString()) : "";
        }
    }

    public class Shapes : IEnumerable
    {
        internal readonly List<Shape> list; readonly object owner;
        internal Shapes(List<Shape> list, object owner) { this.list = list; this.owner = owner; }
        public short Count => (short)list.Count;

        /// <summary>By 1-based index, by name, or by NameID "Sheet.N" (on a page, any shape of the page).</summary>
        public Shape this[object index]
        {
            get
            {
                if (!(index is string key)) return list[Convert.ToInt32(index) - 1];
                var s = list.FirstOrDefault(x => string.Equals(x.Name, key, StringComparison.OrdinalIgnoreCase));
                var m = Regex.Match(key, @"^Sheet\.(\d+)$", RegexOptions.IgnoreCase);
                if (s == null && m.Success)
                    s = owner is Page p ? p.FindById(int.Parse(m.Groups[1].Value)) : list.FirstOrDefault(x => x.ID == int.Parse(m.Groups[1].Value));
                return s ?? throw Shape.Err("Object name not found: " + key);
            }
        }
        public Shape ItemFromID(int id) => list.FirstOrDefault(x => x.ID == id) ?? (owner as Page)?.FindById(id) ?? throw Shape.Err("No shape with ID " + id);
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();
    }

    public class Shape
    {
        internal IHost host;                 // page or master the shape is on (null for a document or page sheet)
        internal Document sheetDoc;          // the document of a DocumentSheet
        internal Page sheetPage;             // the page of a PageSheet
        internal Shape parent;               // containing group
        internal readonly List<Shape> kids = new List<Shape>();
        internal readonly SortedDictionary<short, Section> secs = new SortedDictionary<short, Section>();
        internal Master master;              // master this shape is an instance of
        internal Shape masterShape;          // the master's shape this one was copied from
        internal List<string> layers = new List<string>();
        internal string name, text = "", uid;
        internal short type = 3;
        internal bool deleted;

        internal static COMException Err(string message) => new COMException(message, unchecked((int)0x86DB0C5B));
        internal Shape() { }

        public int ID { get; internal set; }
        public string Name { get => name ?? NameID; set => name = value; }
        public string NameU { get => Name; set => name = value; }
        public string NameID => "Sheet." + ID;
        public short Type => type;
        public string Text { get => text; set { text = value ?? ""; Touch(); } }
        public string Data1 { get; set; } = "";
        public string Data2 { get; set; } = "";
        public string Data3 { get; set; } = "";
        /// <summary>2 once the shape is deleted, 0 otherwise.</summary>
        public short Stat => (short)(deleted ? 2 : 0);
        public Document Document => host?.Doc ?? sheetDoc ?? sheetPage?.doc;
        public Application Application => Document?.app;
        public Page ContainingPage => Top.host as Page;
        public Master ContainingMaster => Top.host as Master;
        /// <summary>The group holding the shape, or the page sheet for a shape at the top of a page.</summary>
        public Shape ContainingShape => parent ?? ContainingPage?.PageSheet;
        public Master Master => master;
        public Shapes Shapes => new Shapes(kids, this);
        public Characters Characters => new Characters(this);
        internal Shape Top => parent == null ? this : parent.Top;
        internal List<Shape> Siblings => parent != null ? parent.kids : host?.Kids;
        internal void Touch() { var d = Document; if (d != null) d.Saved = false; }
        internal IEnumerable<Shape> Deep() => new[] { this }.Concat(kids.SelectMany(k => k.Deep()));

        public void Delete()
        {
            Siblings?.Remove(this);
            foreach (var s in Deep()) s.deleted = true;
            Touch();
        }

        // ---- cells -------------------------------------------------------------------------------------------
        public Cell Cells(string name) => FindCell(name, false) ?? throw Err("Cell not found: " + name);
        public Cell CellsU(string name) => Cells(name);
        public Cell CellsSRC(short section, short row, short column) => Section(section).Row(row).Cell(column);

        /// <summary>CellExistsU(name, flags): -1 when the cell exists, 0 otherwise. Also the default member.</summary>
        [IndexerName("CellExistsU")]
        public short this[string name, short fExistsLocally] => (short)(FindCell(name, false) != null ? -1 : 0);

        /// <summary>Finds a cell by name; with create, a missing named row (User.X, Prop.X, ...) is added.</summary>
        internal Cell FindCell(string name, bool create)
        {
            var parts = name.Trim().Split('.');
            if (parts.Length == 1)
            {
                foreach (var r in Names.ObjectRows)
                {
                    int c = Array.FindIndex(r.Value, x => x.Equals(parts[0], StringComparison.OrdinalIgnoreCase));
                    if (c < 0) continue;
                    if (Array.IndexOf(Names.OptionalObjectRows, r.Key) >= 0 && !HasRow(1, r.Key))
                    {
                        if (!create) return null;
                        AddRow(1, r.Key, 0);
                    }
                    return CellsSRC(1, r.Key, (short)c);
                }
                return null;
            }
            string head = parts[0];
            var named = Names.Named.FirstOrDefault(n => n.P.Equals(head, StringComparison.OrdinalIgnoreCase));
            if (named.P != null && parts.Length <= 3)
            {
                int c = parts.Length == 3 ? Array.FindIndex(named.C, x => x.Equals(parts[2], StringComparison.OrdinalIgnoreCase)) : 0;
                if (c < 0) return null;
                secs.TryGetValue(named.S, out var sec);
                var row = sec?.rows.FirstOrDefault(r => r.name.Equals(parts[1], StringComparison.OrdinalIgnoreCase));
                if (row == null && parts.Length == 2)
                {
                    var m = Regex.Match(parts[1], @"^([A-Za-z]+)(\d+)$");       // Connections.X1
                    int ci = m.Success ? Array.FindIndex(named.C, x => x.Equals(m.Groups[1].Value, StringComparison.OrdinalIgnoreCase)) : -1;
                    int ri = m.Success ? int.Parse(m.Groups[2].Value) - 1 : -1;
                    if (ci >= 0 && sec != null && ri < sec.rows.Count && sec.rows[ri].name == "") return sec.rows[ri].Cell((short)ci);
                }
                if (row == null)
                {
                    if (!create) return null;
                    if (sec == null) AddSection(named.S);
                    row = secs[named.S].rows[AddNamedRow(named.S, parts[1], 0)];
                }
                return row.Cell((short)c);
            }
            if (parts.Length != 2) return null;
            var mm = Regex.Match(parts[1], @"^([A-Za-z]+)(\d*)(?:\[(\d+)\])?$");
            if (!mm.Success) return null;
            string cell = mm.Groups[1].Value; int num = mm.Groups[2].Value == "" ? -1 : int.Parse(mm.Groups[2].Value);
            short s; string[] names; int rowIndex;
            if (head.Equals("Char", StringComparison.OrdinalIgnoreCase) && num < 0) { s = 3; names = Names.Char; rowIndex = mm.Groups[3].Value == "" ? 0 : int.Parse(mm.Groups[3].Value) - 1; }
            else if (head.Equals("Fields", StringComparison.OrdinalIgnoreCase) && num < 0) { s = 8; names = Names.Fields; rowIndex = 0; }
            else if (head.Equals("Scratch", StringComparison.OrdinalIgnoreCase) && num > 0) { s = 6; names = Names.Scratch; rowIndex = num - 1; }
            else if (head.StartsWith("Geometry", StringComparison.OrdinalIgnoreCase) && int.TryParse(head.Substring(8), out int g))
            {
                s = (short)(9 + g); rowIndex = Math.Max(num, 0); names = num < 0 ? Names.GeoComponent : Names.GeoVertex;
            }
            else return null;
            int col = Array.FindIndex(names, x => x.Equals(cell, StringComparison.OrdinalIgnoreCase));
            if (col < 0 || !HasRow(s, (short)rowIndex)) return null;
            return CellsSRC(s, (short)rowIndex, (short)col);
        }

        internal double Num(string cellName) => Cells(cellName).ResultIU;
        internal void SetNum(string cellName, double v) => FindCell(cellName, true).Formula = Cell.Num(v);
        internal void SetF(string cellName, string f) => FindCell(cellName, true).Formula = f;

        // ---- sections and rows -------------------------------------------------------------------------------
        internal bool HasRow(short s, short r)
        {
            if (s == 1) return Array.IndexOf(Names.OptionalObjectRows, r) < 0 ? Names.ObjectRows.ContainsKey(r) : secs.TryGetValue(1, out var o) && r < o.rows.Count && o.rows[r] != null;
            if (s == 3 && r == 0) return true;
            return secs.TryGetValue(s, out var sec) && r >= 0 && r < sec.rows.Count;
        }

        /// <summary>
        /// The fExistsLocally flag is ignored here, as it is in RowExists below, so a section or
        /// row counts no matter where it comes from; in Visio a nonzero flag counts only what the
        /// shape holds locally and not what it inherits from its master.
        /// </summary>
        public short SectionExists(short section, short fExistsLocally) => (short)(section == 1 || section == 3 || secs.ContainsKey(section) ? -1 : 0);
        public short RowExists(short section, short row, short fExistsLocally) => (short)(HasRow(section, row) ? -1 : 0);
        public short GeometryCount => (short)secs.Keys.Count(k => k >= 10 && k < 240);

        public Section Section(short index)
        {
            if (!secs.TryGetValue(index, out var sec))
            {
                if (index != 1 && index != 3) throw Err("Section does not exist: " + index);
                secs[index] = sec = new Section(this, index);
            }
            return sec;
        }

        public short AddSection(short section)
        {
            if (section >= 10 && section < 240) section = (short)(10 + GeometryCount);
            if (!secs.ContainsKey(section)) secs[section] = new Section(this, section);
            Touch();
            return section;
        }

        public void DeleteSection(short section)
        {
            if (!secs.Remove(section)) return;
            if (section >= 10 && section < 240)            // geometry sections stay numbered 10, 11, ...
                foreach (var k in secs.Keys.Where(k => k > section && k < 240).ToList())
                {
                    var sec = secs[k]; secs.Remove(k); sec.index = (short)(k - 1); secs[sec.index] = sec;
                }
            Touch();
        }

        /// <summary>Adds a row at the index (visRowLast = append); in the Object section, at its fixed index.</summary>
        public short AddRow(short section, short row, short rowTag)
        {
            if (section == 1)
            {
                var o = Section(1);
                while (o.rows.Count <= row) o.rows.Add(null);
                if (o.rows[row] == null) o.rows[row] = new Row(o) { tag = rowTag };
                Touch();
                return row;
            }
            if (!secs.TryGetValue(section, out var sec)) throw Err("Section does not exist: " + section);
            var r = new Row(sec) { tag = rowTag };
            int at = row < 0 || row > sec.rows.Count ? sec.rows.Count : row;
            sec.rows.Insert(at, r);
            if (Names.IsNamedSection(section) && section != 7) r.name = sec.FreeName();
            Touch();
            return (short)at;
        }

        public short AddNamedRow(short section, string rowName, short rowTag)
        {
            if (!secs.TryGetValue(section, out var sec)) throw Err("Section does not exist: " + section);
            if (sec.rows.Any(r => r.name.Equals(rowName, StringComparison.OrdinalIgnoreCase))) throw Err("Row name already exists: " + rowName);
            sec.rows.Add(new Row(sec) { tag = rowTag, name = rowName });
            Touch();
            return (short)(sec.rows.Count - 1);
        }

        public void DeleteRow(short section, short row)
        {
            if (!HasRow(section, row)) throw Err("Row does not exist: " + section + "," + row);
            var sec = Section(section);
            if (section == 1) sec.rows[row] = null; else sec.rows.RemoveAt(row);
            Touch();
        }

        public short RowType(short section, short row) => Section(section).Row(row).tag;

        // ---- many cells at once ----------------------------------------------------------------------------
        /// <summary>SRC stream: (section, row, cell) triples. Flags: visGetStrings, visGetFormulas, visGetFloats...</summary>
        public void GetResults(ref Array SRCStream, short Flags, ref Array UnitsNamesOrCodes, out Array ResultArray)
        {
            int n = SRCStream.Length / 3; var r = new object[n];
            for (int i = 0; i < n; i++)
                r[i] = Get(CellsSRC(S(SRCStream, 3 * i), S(SRCStream, 3 * i + 1), S(SRCStream, 3 * i + 2)), Flags, UnitsNamesOrCodes?.GetValue(i));
            ResultArray = r;
        }

        public short SetResults(ref Array SRCStream, ref Array UnitsNamesOrCodes, ref Array ResultArray, short Flags)
        {
            int n = SRCStream.Length / 3;
            for (int i = 0; i < n; i++)
                Set(CellsSRC(S(SRCStream, 3 * i), S(SRCStream, 3 * i + 1), S(SRCStream, 3 * i + 2)), ResultArray.GetValue(i), Flags, UnitsNamesOrCodes?.GetValue(i));
            return (short)n;
        }

        internal static short S(Array a, int i) => Convert.ToInt16(a.GetValue(i));
        internal static object Get(Cell c, short flags, object unit)
        {
            switch (flags)
            {
                case 3: return c.ResultStr(unit ?? 0);
                case 4: case 5: return c.Formula;
                case 1: return (int)Math.Truncate(c.Result(unit ?? 0));
                case 2: return (int)Math.Round(c.Result(unit ?? 0));
                default: return c.Result(unit ?? 0);
            }
        }
        internal static void Set(Cell c, object v, short flags, object unit)
        {
            // Only bit 1 (visSetFormulas) of Flags is read in this stub, so visSetBlastGuards,
            // visSetTestCircular and visSetUniversalSyntax have no effect, unlike Visio, which
            // honours them.
            if ((flags & 1) != 0) c.Formula = v is string s ? s : v is bool b ? (b ? "TRUE" : "FALSE") : Cell.Num(Convert.ToDouble(v));
            else c[unit ?? 0] = Convert.ToDouble(v);
        }

        // ---- drawing ---------------------------------------------------------------------------------------
        /// <summary>Drops a copy of a master (or shape) into this group, at (x, y) in the group's coordinates.</summary>
        public Shape Drop(object ObjectToDrop, double xPos, double yPos) => Page.DropInto(host, this, ObjectToDrop, xPos, yPos);

        /// <summary>Converts a point in this shape's own coordinates to page coordinates (rotation is ignored).</summary>
        public void XYToPage(double x, double y, out double xPage, out double yPage)
        {
            // FlipX and FlipY are left out as well, so each level only adds its PinX − LocPinX and
            // PinY − LocPinY offset; Visio applies the full transform of each shape and group.
            // Example: x 0.25 in a shape with PinX 2 and LocPinX 0.5, inside a group with PinX 4
            // and LocPinX 1, gives 0.25 + 1.5 + 3 = 4.75.
            for (var s = this; s != null; s = s.parent)
            {
                x += s.Num("PinX") - s.Num("LocPinX");
                y += s.Num("PinY") - s.Num("LocPinY");
            }
            xPage = x; yPage = y;
        }

        public Shape Group() => MakeGroup(new List<Shape> { this });

        public void Ungroup()
        {
            if (type != 2) return;
            double ox = Num("PinX") - Num("LocPinX"), oy = Num("PinY") - Num("LocPinY");
            var sib = Siblings; int at = sib.IndexOf(this);
            foreach (var k in kids.ToList())
            {
                double x = k.Num("PinX") + ox, y = k.Num("PinY") + oy;
                k.parent = parent; sib.Insert(++at, k); k.SetNum("PinX", x); k.SetNum("PinY", y);
            }
            kids.Clear();
            Delete();
        }

        /// <summary>Groups shapes that share one parent; the group is as big as their bounding box.</summary>
        internal static Shape MakeGroup(List<Shape> members)
        {
            members = members.Where(m => !m.deleted).ToList();
            if (members.Count == 0) throw Err("Nothing to group");
            var sib = members[0].Siblings;
            if (members.Any(m => m.Siblings != sib)) throw Err("Shapes to group must share one parent");
            var g = new Shape { host = members[0].host, parent = members[0].parent, type = 2 };
            g.ID = g.host.NewID();
            double l = double.MaxValue, b = double.MaxValue, r = double.MinValue, t = double.MinValue;
            foreach (var m in members)
            {
                double x0 = m.Num("PinX") - m.Num("LocPinX"), y0 = m.Num("PinY") - m.Num("LocPinY");
                l = Math.Min(l, x0); b = Math.Min(b, y0); r = Math.Max(r, x0 + m.Num("Width")); t = Math.Max(t, y0 + m.Num("Height"));
            }
            sib.Insert(members.Max(m => sib.IndexOf(m)) + 1, g);
            g.SetRect(l, b, r, t);
            g.AddRow(1, 22, 0);
            foreach (var m in members.OrderBy(m => sib.IndexOf(m)).ToList())
            {
                double x = m.Num("PinX") - l, y = m.Num("PinY") - b;
                sib.Remove(m); g.kids.Add(m); m.parent = g;
                m.SetNum("PinX", x); m.SetNum("PinY", y);
            }
            g.Touch();
            return g;
        }

        internal void SetRect(double x1, double y1, double x2, double y2)
        {
            SetNum("Width", Math.Abs(x2 - x1)); SetNum("Height", Math.Abs(y2 - y1));
            SetNum("PinX", (x1 + x2) / 2); SetNum("PinY", (y1 + y2) / 2);
            SetF("LocPinX", "Width*0.5"); SetF("LocPinY", "Height*0.5");
        }

        /// <summary>Draws a rectangle into this group (coordinates of the group); Page.DrawRectangle on a page.</summary>
        public Shape DrawRectangle(double x1, double y1, double x2, double y2) => Rectangle(host, this, x1, y1, x2, y2);

        internal static Shape Rectangle(IHost host, Shape parent, double x1, double y1, double x2, double y2)
        {
            var s = new Shape { host = host, parent = parent };
            s.ID = host.NewID();
            (parent?.kids ?? host.Kids).Add(s);
            s.SetRect(x1, y1, x2, y2);
            short g = s.AddSection(10);
            s.AddRow(g, -2, (short)VisRowTags.visTagComponent);
            string[] xs = { "0", "Width", "Width", "0", "0" }, ys = { "0", "0", "Height", "Height", "0" };
            for (int i = 0; i < 5; i++)
            {
                var row = s.secs[g].rows[s.AddRow(g, -2, (short)(i == 0 ? VisRowTags.visTagMoveTo : VisRowTags.visTagLineTo))];
                row.Cell(0).Formula = xs[i]; row.Cell(1).Formula = ys[i];
            }
            return s;
        }

        public void BringToFront() { var sib = Siblings; sib.Remove(this); sib.Add(this); Touch(); }

        public string UniqueID(short fUniqueID)
        {
            if (fUniqueID == 0) { uid = null; return ""; }
            if (uid == null && fUniqueID == 2) uid = "{" + Guid.NewGuid().ToString().ToUpperInvariant() + "}";
            return uid ?? "";
        }

        /// <summary>Deep copy onto a host; ID changes are recorded in map (old ID to new ID).</summary>
        internal Shape CopyTo(IHost h, Shape parent, Dictionary<int, int> map, bool fromMaster)
        {
            var c = new Shape
            {
                host = h, parent = parent, type = type, name = name, text = text, layers = new List<string>(layers),
                Data1 = Data1, Data2 = Data2, Data3 = Data3,
                master = fromMaster || master?.doc != h?.Doc ? null : master,
                masterShape = fromMaster ? this : masterShape?.ContainingMaster?.doc == h?.Doc ? masterShape : null,
            };
            c.ID = h?.NewID() ?? ID;
            if (map != null) map[ID] = c.ID;
            foreach (var s in secs.Values) c.secs[s.index] = s.CopyTo(c);
            foreach (var k in kids) c.kids.Add(k.CopyTo(h, c, map, fromMaster));
            return c;
        }

        /// <summary>Rewrites Sheet.N! references after a copy gave the shapes new IDs.</summary>
        internal void Remap(Dictionary<int, int> map)
        {
            foreach (var cell in secs.Values.SelectMany(s => s.rows).Where(r => r != null).SelectMany(r => r.cells.Values))
                cell.f = Regex.Replace(cell.f, @"Sheet\.(\d+)!", m => map.TryGetValue(int.Parse(m.Groups[1].Value), out int n) ? "Sheet." + n + "!" : m.Value);
            foreach (var k in kids) k.Remap(map);
        }
    }

    public class Characters
    {
        readonly Shape shape;
        internal Characters(Shape s) { shape = s; }
        public string Text { get => shape.Text; set => shape.Text = value; }
        /// <summary>Adds a text field row whose value cell holds the formula.</summary>
        public void AddCustomField(string Formula, short Format)
        {
            // Only a Fields row is added and the shape's text stays as it was; in Visio,
            // AddCustomField also puts the field into the text, in place of the Characters range.
            shape.AddSection(8);
            var row = shape.secs[8].rows[shape.AddRow(8, -2, 0)];
            row.Cell(0).Formula = Formula ?? "";
            row.Cell(1).Formula = Format.ToString(CultureInfo.InvariantCulture);
        }
    }

    public class Section
    {
        internal readonly Shape shape; internal short index;
        internal readonly List<Row> rows = new List<Row>();     // Object section: slot = row index, null = absent
        internal Section(Shape s, short i) { shape = s; index = i; }
        public Shape Shape => shape;
        public short Index => index;
        public short Count => (short)rows.Count;

        public Row Row(short index)
        {
            if (this.index == 1 && !shape.HasRow(1, index)) throw Shape.Err("Row does not exist: " + index);
            if (this.index == 1 || (this.index == 3 && index == 0 && rows.Count == 0))
            {
                while (rows.Count <= index) rows.Add(null);
                return rows[index] ?? (rows[index] = new Row(this));
            }
            if (index < 0 || index >= rows.Count) throw Shape.Err("Row does not exist: " + index);
            return rows[index];
        }

        internal string FreeName()
        {
            for (int n = rows.Count; ; n++)
                if (!rows.Any(r => r.name.Equals("Row_" + n, StringComparison.OrdinalIgnoreCase))) return "Row_" + n;
        }

        internal Section CopyTo(Shape s)
        {
            var c = new Section(s, index);
            foreach (var r in rows) c.rows.Add(r?.CopyTo(c));
            return c;
        }
    }

    public class Row
    {
        internal readonly Section sec;
        internal string name = "";
        internal short tag;
        internal readonly SortedDictionary<short, Cell> cells = new SortedDictionary<short, Cell>();
        internal Row(Section s) { sec = s; }

        public string Name
        {
            get => name;
            set
            {
                if (sec.rows.Any(r => r != this && r != null && r.name.Equals(value, StringComparison.OrdinalIgnoreCase))) throw Shape.Err("Row name already exists: " + value);
                name = value ?? ""; sec.shape?.Touch();
            }
        }
        public short Index => (short)sec.rows.IndexOf(this);
        public Shape Shape => sec.shape;
        public Section ContainingSection => sec;
        /// <summary>
        /// Cells come into being only when first used, so this is one more than the highest cell
        /// index touched so far; Visio reports the full number of cells that the row type has.
        /// </summary>
        public short Count => (short)(cells.Count == 0 ? 0 : cells.Keys.Max() + 1);

        public Cell Cell(short index)
        {
            if (!cells.TryGetValue(index, out var c)) cells[index] = c = new Cell(this, index);
            return c;
        }

        internal Row CopyTo(Section s)
        {
            var c = new Row(s) { name = name, tag = tag };
            foreach (var x in cells.Values) c.cells[x.col] = new Cell(c, x.col) { f = x.f };
            return c;
        }
    }

    public class Cell
    {
        internal readonly Row row; internal readonly short col; internal string f = "";
        internal Cell(Row r, short c) { row = r; col = c; }

        internal static string Num(double v) => v.ToString("R", CultureInfo.InvariantCulture);
        void SetFormula(string value) { f = value ?? ""; row.sec.shape?.Touch(); }

        public string Formula { get => f; set => SetFormula(value); }
        /// <summary>
        /// Behaves exactly as Formula in this stub, which has no GUARD protection; in Visio only
        /// FormulaForce can replace a formula protected by GUARD.
        /// </summary>
        public string FormulaForce { get => f; set => SetFormula(value); }
        public double ResultIU { get => Value.N; set => SetFormula(Num(value)); }
        public double ResultIUForce { get => ResultIU; set => ResultIU = value; }
        /// <summary>Result(unit) = value, in that unit ("10 mm", "90 deg").</summary>
        [IndexerName("ResultForce")]
        public double this[object UnitsNameOrCode]
        {
            get => Result(UnitsNameOrCode);
            set => SetFormula(Num(value) + Units.Suffix(Units.Code(UnitsNameOrCode)));
        }
        public double Result(object UnitsNameOrCode) => Units.FromIU(Units.Code(UnitsNameOrCode), Value.N);
        public int ResultInt(object UnitsNameOrCode, short fRound) =>
            (int)(fRound != 0 ? Math.Round(Result(UnitsNameOrCode)) : Math.Truncate(Result(UnitsNameOrCode)));

        /// <summary>The result as text: strings without their quotes, TRUE/FALSE, dates in the current culture.</summary>
        public string ResultStr(object UnitsNameOrCode)
        {
            var v = Value; int u = Units.Code(UnitsNameOrCode);
            switch (v.K)
            {
                case VKind.Str: return v.S;
                case VKind.Bool: return v.N != 0 ? "TRUE" : "FALSE";
                case VKind.Date: return DateTime.FromOADate(v.N).ToString(CultureInfo.CurrentCulture);
                default: return Math.Round(Units.FromIU(u, v.N), 6).ToString(CultureInfo.CurrentCulture) + Units.Suffix(u);
            }
        }

        internal Val Value => Evaluator.Eval(this);
        public short Section => row.sec.index;
        public short Row => row.Index;
        public short Column => col;
        public Shape Shape => row.sec.shape;
        public string Name => Names.CellName(this);
        public Application Application => Shape?.Application;

        /// <summary>Glues a 1-D end point (BeginX/EndX) to a connection point: the end moves onto that point.</summary>
        public void GlueTo(Cell CellObject)
        {
            // The end point is moved only once and no connection is kept, so a later move of the
            // target leaves the end behind; in Visio a glued end stays attached and follows the
            // connection point.
            var target = CellObject.Shape; var cp = CellObject.row;
            target.XYToPage(cp.Cell(0).ResultIU, cp.Cell(1).ResultIU, out double x, out double y);
            var me = Shape; double ox = 0, oy = 0;
            if (me.parent != null) me.parent.XYToPage(0, 0, out ox, out oy);
            me.CellsSRC(1, 4, col).ResultIU = x - ox;
            me.CellsSRC(1, 4, (short)(col + 1)).ResultIU = y - oy;
        }

        /// <summary>Runs an event or action cell: RUNADDONWARGS("QueueMarkerEvent","args") queues a marker
        /// whose context is args completed with /doc, /page and /shape (NameID) of this cell's shape.</summary>
        public void Trigger()
        {
            var m = Regex.Match(f, "^\\s*=?\\s*RUNADDONWARGS\\(\\s*\"QueueMarkerEvent\"\\s*,\\s*\"((?:[^\"]|\"\")*)\"\\s*\\)\\s*$", RegexOptions.IgnoreCase);
            // Any other formula does nothing here, while Visio's Trigger evaluates whatever
            // formula the cell holds.
            if (!m.Success) return;
            var s = Shape; var page = s.ContainingPage;
            string ctx = m.Groups[1].Value.Replace("\"\"", "\"").TrimEnd() + " /doc=" + s.Document.Index +
                         (page != null ? " /page=" + page.Index : "") + " /shape=" + s.NameID;
            s.Application.QueueMarkerEvent(ctx);
        }
    }

    internal static class Units
    {
        internal static int Code(object u)
        {
            if (u is string s)
                switch (s.Trim().ToLowerInvariant())
                {
                    case "mm": return 70; case "cm": return 69; case "in": case "in.": return 65; case "pt": return 50;
                    // Any other unit name, such as "ft" or "m", falls to 0, and the value then
                    // stays in internal units; Visio accepts these names and converts to them.
                    case "deg": return 81; case "rad": return 83; case "%": return 33; default: return 0;
                }
            return u == null ? 0 : Convert.ToInt32(u);
        }
        internal static double FromIU(int code, double v)
        {
            switch (code)
            {
                case 70: return v * 25.4; case 69: return v * 2.54; case 50: return v * 72; case 81: return v * 180 / Math.PI; case 33: return v * 100;
                // Codes that are not listed, visFeet for example, give the value in internal units
                // (inches for lengths, radians for angles) without converting it, where Visio
                // would convert to the unit asked for.
                default: return v;
            }
        }
        internal static string Suffix(int code)
        {
            switch (code)
            {
                case 70: return " mm"; case 69: return " cm"; case 65: return " in"; case 50: return " pt"; case 81: return " deg"; case 83: return " rad"; case 33: return "%";
                default: return "";
            }
        }
    }
}
