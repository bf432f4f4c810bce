// Stand-in for Visio's Application, EventList, Event, IVisEventProc, Windows, Window, Selection, MouseEvent and
// Connects objects (Microsoft.Office.Interop.Visio). Besides Visio's own members, Application has a few for the
// program that stands in for Visio.exe (the host):
//   PumpMarkers()       delivers the markers queued by QueueMarkerEvent (call it after each command / when idle);
//   DropByUser(...)     drops a master as a user would: the dropped shapes' EventDrop cells then run (Cell.Trigger);
//   Undo() / Redo()     the Edit menu's undo and redo of the undo scopes;
//   RibbonExtensibility, RibbonXml, RibbonCaption, RibbonDocument   what RegisterRibbonX registered;
//   StencilPaths        folders (";"-separated) where bare file names of stencils and documents are looked up.
// A shape's action runs with shape.CellsSRC(240, row, 0).Trigger() (or Cells("Actions.Row_1.Action").Trigger()).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Visio
{
    public interface IVisEventProc
    {
        object VisEventProc(short nEventCode, object pSourceObj, int nEventID, int nEventSeqNum, object pSubjectObj, object vMoreInfo);
    }

    public class Application
    {
        readonly Queue<KeyValuePair<int, string>> markers = new Queue<KeyValuePair<int, string>>();
        readonly List<KeyValuePair<Document, XElement>> undo = new List<KeyValuePair<Document, XElement>>(), redo = new List<KeyValuePair<Document, XElement>>();
        readonly List<Tuple<object, Document, string>> ribbons = new List<Tuple<object, Document, string>>();
        readonly Dictionary<int, string> scopeNames = new Dictionary<int, string>();
        int seq, nextScope = 1, scopeDepth;
        bool pumping;
        string eventInfo;
        XElement scopeState; Document scopeDoc;
        UIObject customMenus, customToolbars;

        public Application()
        {
            Documents = new Documents(this);
            Windows = new Windows(this);
            EventList = new EventList(this);
        }

        public Documents Documents { get; }
        public Windows Windows { get; }
        public EventList EventList { get; }
        public Window ActiveWindow { get; internal set; }
        public Document ActiveDocument => ActiveWindow?.Document;
        public Page ActivePage => ActiveWindow?.page;
        public string Version => "16.0";
        public bool Visible { get; set; } = true;
        public bool ShowChanges { get; set; } = true;
        public short DeferRecalc { get; set; }
        public int OnDataChangeDelay { get; set; }
        public short AlertResponse { get; set; }
        /// <summary>Handle of Visio's main window; the host sets it to its own main window.</summary>
        public int WindowHandle32 { get; set; }
        /// <summary>Folders (";"-separated) searched for bare file names of stencils, templates and drawings.</summary>
        public string StencilPaths { get; set; } = "";

        /// <summary>EventInfo(0): the context string of the marker event being delivered ("" otherwise).</summary>
        [IndexerName("EventInfo")]
        public string this[int eventId] => eventInfo ?? "";

        // ---- events ------------------------------------------------------------------------------------------
        internal object Fire(short code, object source, object subject, object moreInfo, int seqNum = 0)
        {
            if (seqNum == 0) seqNum = ++seq;
            object result = null;
            foreach (var e in EventList.list.ToList())
                if (e.EventCode == code && !e.deleted && e.sink is IVisEventProc sink)
                    result = sink.VisEventProc(code, source, e.ID, seqNum, subject, moreInfo) ?? result;
            return result;
        }

        /// <summary>Queues a marker event; it is delivered by PumpMarkers, after the current call has returned.</summary>
        public int QueueMarkerEvent(string ContextString)
        {
            markers.Enqueue(new KeyValuePair<int, string>(++seq, ContextString ?? ""));
            return seq;
        }

        /// <summary>Host: delivers the queued markers (App|Marker event, 4352) one after another, including those
        /// queued meanwhile; EventInfo(0) gives each one's context while its sinks run. Returns how many.</summary>
        public int PumpMarkers()
        {
            if (pumping) return 0;
            pumping = true;
            int n = 0;
            try
            {
                while (markers.Count > 0)
                {
                    var m = markers.Dequeue();
                    eventInfo = m.Value;
                    try { Fire((short)(VisEventCodes.visEvtApp | VisEventCodes.visEvtMarker), this, this, m.Value, m.Key); }
                    finally { eventInfo = null; }
                    n++;
                }
            }
            finally { pumping = false; }
            return n;
        }

        /// <summary>Host: drops a master onto a page or into a group (a Shape) as a user does, then runs the
        /// EventDrop cells of the dropped shapes.</summary>
        public Shape DropByUser(object master, object target, double x, double y)
        {
            var s = target is Shape g ? g.Drop(master, x, y) : ((Page)target).Drop(master, x, y);
            foreach (var t in s.Deep().ToList()) t.CellsSRC(1, (short)VisRowIndices.visRowEvent, (short)VisCellIndices.visEvtCellDrop).Trigger();
            return s;
        }

        // ---- undo ----------------------------------------------------------------------------------------------
        public bool IsUndoingOrRedoing { get; private set; }
        /// <summary>How many undo steps are kept.</summary>
        const int UndoLevels = 20;

        public int BeginUndoScope(string bstrUndoScopeName)
        {
            int id = nextScope++;
            scopeNames[id] = bstrUndoScopeName ?? "";
            if (scopeDepth++ == 0) { scopeDoc = ActiveDocument; scopeState = scopeDoc == null ? null : Store.Snapshot(scopeDoc); }
            return id;
        }

        /// <summary>Commit keeps the changes as one undo step; otherwise they are rolled back. Raises ExitScope
        /// with "scopeId;0|1;name".</summary>
        public void EndUndoScope(int nScopeID, bool bCommit)
        {
            if (scopeDepth == 0) throw Shape.Err("No open undo scope");
            if (--scopeDepth == 0 && scopeState != null && Documents.list.Contains(scopeDoc))
            {
                if (bCommit)
                {
                    undo.Add(new KeyValuePair<Document, XElement>(scopeDoc, scopeState)); redo.Clear();
                    if (undo.Count > UndoLevels) undo.RemoveAt(0);
                }
                else Store.Restore(scopeDoc, scopeState);
                scopeState = null;
            }
            scopeNames.TryGetValue(nScopeID, out var name);
            scopeNames.Remove(nScopeID);
            Fire((short)VisEventCodes.visEvtCodeExitScope, this, this, nScopeID + ";" + (bCommit ? 0 : 1) + ";" + name);
        }

        public void PurgeUndo() { undo.Clear(); redo.Clear(); }

        /// <summary>Host: undoes the last committed undo scope; raises ExitScope with visCmdEditUndo.</summary>
        public bool Undo() => Step(undo, redo, VisUICmds.visCmdEditUndo);
        /// <summary>Host: redoes the last undone step; raises ExitScope with visCmdEditRedo.</summary>
        public bool Redo() => Step(redo, undo, VisUICmds.visCmdEditRedo);

        bool Step(List<KeyValuePair<Document, XElement>> from, List<KeyValuePair<Document, XElement>> to, VisUICmds cmd)
        {
            if (from.Count == 0) return false;
            var st = from[from.Count - 1];
            from.RemoveAt(from.Count - 1);
            IsUndoingOrRedoing = true;
            try
            {
                to.Add(new KeyValuePair<Document, XElement>(st.Key, Store.Snapshot(st.Key)));
                Store.Restore(st.Key, st.Value);
            }
            finally { IsUndoingOrRedoing = false; }
            Fire((short)VisEventCodes.visEvtCodeExitScope, this, this, (int)cmd + ";0;" + cmd);
            return true;
        }

        internal void Forget(Document d)
        {
            undo.RemoveAll(x => x.Key == d); redo.RemoveAll(x => x.Key == d);
            ribbons.RemoveAll(r => r.Item2 == d);
        }

        // ---- ribbon ------------------------------------------------------------------------------------------
        public void RegisterRibbonX(object pRibbon, Document pTargetDocument, VisRibbonXModes nModes, string bstrCaption) =>
            ribbons.Add(Tuple.Create(pRibbon, pTargetDocument, bstrCaption));

        public void UnregisterRibbonX(object pRibbon, Document pTargetDocument) =>
            ribbons.RemoveAll(r => r.Item1 == pRibbon && (pTargetDocument == null || r.Item2 == pTargetDocument));

        Tuple<object, Document, string> Ribbon =>
            ribbons.LastOrDefault(r => r.Item2 == null || r.Item2 == ActiveDocument) ?? ribbons.LastOrDefault();
        /// <summary>Host: the ribbon object registered for the active document (else the last one registered).</summary>
        public object RibbonExtensibility => Ribbon?.Item1;
        public Document RibbonDocument => Ribbon?.Item2;
        public string RibbonCaption => Ribbon?.Item3;
        /// <summary>Host: the ribbon's XML, from its IRibbonExtensibility.GetCustomUI.</summary>
        public string RibbonXml => (RibbonExtensibility as Core.IRibbonExtensibility)?.GetCustomUI("Microsoft.Visio.Drawing");

        // ---- legacy menus and toolbars -------------------------------------------------------------------------
        public UIObject BuiltInMenus => UIObject.BuiltIn(true);
        public UIObject BuiltInToolbars(short fWhichToolbars) => UIObject.BuiltIn(false);
        public UIObject CustomMenus => customMenus;
        public UIObject CustomToolbars => customToolbars;
        public void SetCustomMenus(UIObject MenusObject) => customMenus = MenusObject?.Clone;
        public void SetCustomToolbars(UIObject ToolbarsObject) => customToolbars = ToolbarsObject?.Clone;
    }

    public class EventList : IEnumerable
    {
        readonly Application app;
        internal readonly List<Event> list = new List<Event>();
        int nextId = 1;
        internal EventList(Application a) { app = a; }
        public short Count => (short)list.Count;
        public Event this[int index] => list[index - 1];
        /// <summary>Several sinks may advise one code; each receives it, in the order of advising.</summary>
        public Event AddAdvise(short EventCode, object SinkIUnkOrIDisp, string IIDSink, string TargetArgs)
        {
            var e = new Event(this) { EventCode = EventCode, ID = nextId++, sink = SinkIUnkOrIDisp, TargetArgs = TargetArgs };
            list.Add(e);
            return e;
        }
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();
    }

    public class Event
    {
        readonly EventList owner;
        internal object sink; internal bool deleted;
        internal Event(EventList o) { owner = o; }
        public short EventCode { get; internal set; }
        public int ID { get; internal set; }
        public string TargetArgs { get; internal set; }
        public void Delete() { deleted = true; owner.list.Remove(this); }
    }

    public class Windows : IEnumerable
    {
        readonly Application app; readonly Window owner;
        internal readonly List<Window> list = new List<Window>();
        internal Windows(Application a, Window o = null) { app = a; owner = o; }
        public short Count => (short)list.Count;
        public Window this[object index] => list[Convert.ToInt32(index) - 1];
        /// <summary>A window by its ID (e.g. visWinIDCustProp, the shape data window of a drawing window).</summary>
        public Window ItemFromID(int nID)
        {
            var w = list.FirstOrDefault(x => x.ID == nID);
            if (w == null && owner != null) list.Add(w = new Window(app, owner.Document) { ID = nID, Visible = false });
            return w ?? throw Shape.Err("No window with ID " + nID);
        }
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();

        internal void Open(Document d)
        {
            var w = new Window(app, d) { ID = list.Count == 0 ? 1 : list.Max(x => x.ID) + 1 };
            w.page = d.pages.FirstOrDefault();
            list.Add(w);
            app.ActiveWindow = w;
        }

        internal void CloseAll(Document d)
        {
            list.RemoveAll(w => w.Document == d);
            if (app.ActiveWindow?.Document == d) app.ActiveWindow = list.LastOrDefault();
        }
    }

    public class Window
    {
        readonly Application app;
        internal Page page;
        internal Window(Application a, Document d) { app = a; Document = d; Selection = new Selection(null, this); Windows = new Windows(a, this); }
        public Application Application => app;
        public Document Document { get; }
        public int ID { get; internal set; }
        public bool Visible { get; set; } = true;
        public Selection Selection { get; }
        public Windows Windows { get; }
        public string Caption => Document?.Name;

        /// <summary>Turning the page clears the selection and raises WinPageTurn (704) with this window.</summary>
        public object Page
        {
            get => page;
            set
            {
                var p = value as Page ?? Document.Pages[value];
                if (p == page) return;
                page = p;
                Selection.DeselectAll();
                app.Fire((short)VisEventCodes.visEvtCodeWinPageTurn, this, this, null);
            }
        }
        public void DeselectAll() => Selection.DeselectAll();
        public void Select(Shape SheetObject, short SelectAction) => Selection.Select(SheetObject, SelectAction);
    }

    public class Selection : IEnumerable
    {
        readonly Page page; readonly Window window;
        internal readonly List<Shape> items = new List<Shape>();
        readonly HashSet<Shape> grouped = new HashSet<Shape>();   // shapes this selection grouped: still reported as its items
        internal Selection(Page p, Window w = null) { page = p; window = w; }

        /// <summary>visSelModeSkipSub leaves sub-shapes out, visSelModeOnlySub keeps only them; as in Visio a selection starts with SkipSub + SkipSuper.</summary>
        public int IterationMode { get; set; } = (int)(VisSelectMode.visSelModeSkipSuper | VisSelectMode.visSelModeSkipSub);
        public Page ContainingPage => window?.page ?? page;
        public Document Document => ContainingPage?.doc;
        public Application Application => Document?.app;

        IEnumerable<Shape> Shown => items.Where(s => !s.deleted
            && ((IterationMode & (int)VisSelectMode.visSelModeSkipSub) == 0 || s.parent == null || grouped.Contains(s))
            && ((IterationMode & (int)VisSelectMode.visSelModeOnlySub) == 0 || s.parent != null));
        public int Count => Shown.Count();
        public Shape this[int Index] => Shown.ElementAtOrDefault(Index - 1) ?? throw Shape.Err("Selection index out of range: " + Index);
        public IEnumerator GetEnumerator() => Shown.ToList().GetEnumerator();

        public void Select(Shape SheetObject, short SelectAction)
        {
            if ((SelectAction & (short)VisSelectArgs.visDeselectAll) != 0) DeselectAll();
            if ((SelectAction & (short)VisSelectArgs.visDeselect) != 0) items.Remove(SheetObject);
            if ((SelectAction & (short)VisSelectArgs.visSelect) != 0 && !items.Contains(SheetObject)) items.Add(SheetObject);
        }
        public void DeselectAll() { items.Clear(); grouped.Clear(); }
        /// <summary>Groups the selected shapes (they stay selected, now as sub-shapes, and this selection still reports
        /// them as its items, as createPage names them through it) and returns the group.</summary>
        public Shape Group() { grouped.UnionWith(items); return Shape.MakeGroup(items); }
        public void Delete()
        {
            foreach (var s in items.ToList()) if (!s.deleted) s.Delete();
            items.Clear();
        }
    }

    public class MouseEvent
    {
        public int Button { get; set; }
        public int KeyButtonState { get; set; }
        public double x { get; set; }
        public double y { get; set; }
        public Window Window { get; set; }
    }

    public class Connects
    {
        public short Count => 0;
    }
}
