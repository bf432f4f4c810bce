// Stand-in for Visio.exe, the host program. It creates the stand-in Application (stubs/Interop), loads the add-in
// named on the command line and connects it as Visio connects a registered COM add-in (the class whose ProgId is
// Solrivel.ViscoBBAddin.Connect), then opens the document, or creates one from the template, named after it.
// Its one main window stands for Visio's window: the ribbon tab that the add-in registered (labels through the
// add-in's getLabel callback, a click calls its onAction callback) and a command line. What a Visio user does with
// the mouse is typed, one command a line, in that window or on standard input:
//   drop <stencil> <master> <page> [shape path]   drop a stencil master onto a shape (path "3/5": shape 5 in group 3),
//                                                 or without a path onto the page, 1 inch in from its lower left
//   action <page> <shape path> <row or menu text> run a shape's right-click action
//   select <page> <shape path>...                 select shapes (none: deselect all)
//   page <name>                                   turn the page
//   click <button label or id>                    click a ribbon button
//   undo | redo | save [file] | close | quit
//   show <page> [cell...]                         print the page's shapes with their text and the chosen cells
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Linq;
using Extensibility;
using Microsoft.Office.Core;
using Visio = Microsoft.Office.Interop.Visio;

namespace VisioHost
{
    public static class Program
    {
        const string ProgId = "Solrivel.ViscoBBAddin.Connect";

        [STAThread]
        static int Main(string[] args)
        {
            if (args.Length < 1)
            {
                Console.Error.WriteLine("usage: VISIO.exe <add-in assembly> [document or template]");
                return 2;
            }
            using (var window = Start(args[0]))
            {
                if (args.Length > 1) window.Run("open \"" + args[1] + "\"");
                new Thread(() =>
                {
                    string line;
                    while ((line = Console.ReadLine()) != null) window.Post(line);
                    window.Post("quit");
                }) { IsBackground = true }.Start();
                Application.Run(window);
            }
            return 0;
        }

        /// <summary>Creates the Application and its main window, and connects the add-in of the assembly as Visio
        /// connects a registered COM add-in; closing the window closes the documents and disconnects it.</summary>
        public static HostWindow Start(string addInAssembly)
        {
            var folder = Path.GetDirectoryName(Path.GetFullPath(addInAssembly));
            var app = new Visio.Application { StencilPaths = folder };
            // The add-in's own dependencies load from its folder, whatever version they are asked for under.
            AppDomain.CurrentDomain.AssemblyResolve += (s, e) =>
            {
                var file = Path.Combine(folder, new AssemblyName(e.Name).Name + ".dll");
                return File.Exists(file) ? Assembly.LoadFrom(file) : null;
            };
            var type = Assembly.LoadFrom(addInAssembly).GetTypes().First(t => t.GetCustomAttribute<ProgIdAttribute>()?.Value == ProgId);
            var addIn = (IDTExtensibility2)Activator.CreateInstance(type);
            var window = new HostWindow(app);
            app.WindowHandle32 = window.Handle.ToInt32();
            Array custom = new object[0];
            addIn.OnConnection(app, ext_ConnectMode.ext_cm_Startup, null, ref custom);
            window.FormClosed += (s, e) =>
            {
                foreach (Visio.Document doc in app.Documents) doc.Close();
                addIn.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, ref custom);
            };
            return window;
        }
    }

    /// <summary>Visio's main window: the registered ribbon tab, a command line and what the commands print.</summary>
    public class HostWindow : Form, IRibbonUI
    {
        readonly Visio.Application app;
        public Visio.Application App => app;
        /// <summary>What the commands printed.</summary>
        public string Output => output.Text;
        readonly ToolStrip ribbon = new ToolStrip { Dock = DockStyle.Top };
        readonly TextBox input = new TextBox { Dock = DockStyle.Bottom };
        readonly TextBox output = new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both };
        object ribbonObject;
        XElement ribbonXml;

        public HostWindow(Visio.Application app)
        {
            this.app = app;
            Text = "Visio";
            Width = 900; Height = 600;
            Controls.Add(output); Controls.Add(input); Controls.Add(ribbon);
            input.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) { Run(input.Text); input.Clear(); e.SuppressKeyPress = true; } };
            Application.Idle += (s, e) => AfterCommand();
        }

        public void Post(string line)
        {
            try { BeginInvoke((Action)(() => Run(line))); } catch (InvalidOperationException) { }
        }

        void Print(string text)
        {
            Console.WriteLine(text);
            output.AppendText(text + Environment.NewLine);
        }

        /// <summary>Runs one command line, then delivers the markers it queued and shows the ribbon the add-in registered.</summary>
        public void Run(string line)
        {
            var words = Split(line);
            if (words.Count == 0) return;
            try
            {
                Execute(words[0].ToLowerInvariant(), words.Skip(1).ToList());
            }
            catch (Exception ex)
            {
                Print("error: " + ex.Message);
            }
            AfterCommand();
        }

        void AfterCommand()
        {
            if (IsDisposed) return;
            app.PumpMarkers();
            if (!ReferenceEquals(ribbonObject, app.RibbonExtensibility)) LoadRibbon();
        }

        void Execute(string command, List<string> a)
        {
            switch (command)
            {
                case "open":
                    var ext = Path.GetExtension(a[0]).ToLowerInvariant();
                    var doc = ext.StartsWith(".vst") ? app.Documents.Add(a[0]) : app.Documents.OpenEx(a[0], 0);
                    Print("opened " + doc.Name);
                    break;
                case "drop":
                    var stencil = OpenStencil(a[0]);
                    var master = int.TryParse(a[1], out var id) ? stencil.Masters.ItemFromID(id) : stencil.Masters[a[1]];
                    if (a.Count < 4) { var p = app.ActiveDocument.Pages[a[2]]; Print("dropped " + master.Name + " as " + app.DropByUser(master, p, 1, 1).NameID); break; }
                    var target = FindShape(a[2], a[3]);
                    var dropped = app.DropByUser(master, target, target.Cells("Width").ResultIU / 2, target.Cells("Height").ResultIU / 2);
                    Print("dropped " + master.Name + " as " + dropped.NameID);
                    break;
                case "action":
                    RunAction(FindShape(a[0], a[1]), string.Join(" ", a.Skip(2)));
                    break;
                case "select":
                    app.ActiveWindow.DeselectAll();
                    for (int i = 1; i < a.Count; i++) app.ActiveWindow.Select(FindShape(a[0], a[i]), (short)Visio.VisSelectArgs.visSelect);
                    break;
                case "page":
                    app.ActiveWindow.Page = a[0];
                    break;
                case "click":
                    Click(string.Join(" ", a));
                    break;
                case "undo": app.Undo(); break;
                case "redo": app.Redo(); break;
                case "save":
                    if (a.Count > 0) app.ActiveDocument.SaveAs(Path.GetFullPath(a[0])); else app.ActiveDocument.Save();
                    Print("saved " + app.ActiveDocument.FullName);
                    break;
                case "close":
                    app.ActiveDocument.Close();
                    break;
                case "quit":
                    Close();
                    break;
                case "show":
                    foreach (Visio.Shape s in app.ActiveDocument.Pages[a[0]].Shapes) Show(s, a.Skip(1).ToList(), "");
                    break;
                default:
                    Print("unknown command: " + command);
                    break;
            }
        }

        Visio.Document OpenStencil(string name)
        {
            foreach (Visio.Document d in app.Documents)
                if (string.Equals(Path.GetFileNameWithoutExtension(d.Name), Path.GetFileNameWithoutExtension(name), StringComparison.OrdinalIgnoreCase)) return d;
            return app.Documents.OpenEx(name, (short)Visio.VisOpenSaveArgs.visOpenDocked);
        }

        Visio.Shape FindShape(string page, string path)
        {
            var parts = path.Split('/');
            var shape = app.ActiveDocument.Pages[page].Shapes[parts[0]];
            foreach (var part in parts.Skip(1)) shape = shape.Shapes[part];
            return shape;
        }

        void RunAction(Visio.Shape shape, string which)
        {
            var section = shape.Section((short)Visio.VisSectionIndices.visSectionAction);
            for (short r = 0; r < section.Count; r++)
            {
                var row = section.Row(r);
                if (which == (r + 1).ToString() || row.Cell((short)Visio.VisCellIndices.visActionMenu).ResultStr("") == which)
                {
                    row.Cell((short)Visio.VisCellIndices.visActionAction).Trigger();
                    return;
                }
            }
            throw new ArgumentException("no action " + which + " on " + shape.Name);
        }

        void Show(Visio.Shape shape, List<string> cells, string indent)
        {
            var values = cells.Where(c => shape[c, 0] != 0).Select(c => c + "=" + shape.Cells(c).ResultStr(""));
            Print(indent + shape.Name + " (" + shape.NameID + ")" + (shape.Text == "" ? "" : " \"" + shape.Text + "\"") + string.Concat(values.Select(v => " " + v)));
            foreach (Visio.Shape s in shape.Shapes) Show(s, cells, indent + "  ");
        }

        #region ribbon
        void LoadRibbon()
        {
            ribbonObject = app.RibbonExtensibility;
            ribbonXml = ribbonObject == null ? null : XElement.Parse(app.RibbonXml);
            var onLoad = (string)ribbonXml?.Attribute("onLoad");
            if (onLoad != null) Callback(onLoad, this);
            Invalidate();
        }

        object Callback(string name, object argument) =>
            ribbonObject.GetType().GetMethod(name).Invoke(ribbonObject, new[] { argument });

        IEnumerable<XElement> Buttons => ribbonXml?.Descendants().Where(e => e.Name.LocalName == "button") ?? Enumerable.Empty<XElement>();

        string Label(XElement e, string attribute)
        {
            var callback = (string)e.Attribute("get" + char.ToUpper(attribute[0]) + attribute.Substring(1));
            return callback != null ? (string)Callback(callback, new Control(e)) : (string)e.Attribute(attribute) ?? (string)e.Attribute("id");
        }

        public new void Invalidate()
        {
            ribbon.Items.Clear();
            if (ribbonXml == null) return;
            var tab = ribbonXml.Descendants().FirstOrDefault(e => e.Name.LocalName == "tab");
            if (tab != null) ribbon.Items.Add(new ToolStripLabel("[" + Label(tab, "label") + "]"));
            foreach (var b in Buttons)
            {
                var button = new ToolStripButton(Label(b, "label")) { Tag = b };
                var enabled = (string)b.Attribute("getEnabled");
                if (enabled != null) button.Enabled = (bool)Callback(enabled, new Control(b));
                button.Click += (s, e) => { Callback((string)b.Attribute("onAction"), new Control(b)); AfterCommand(); };
                ribbon.Items.Add(button);
            }
        }

        public void InvalidateControl(string ControlID) => Invalidate();

        void Click(string which)
        {
            var b = Buttons.FirstOrDefault(e => (string)e.Attribute("id") == which || Label(e, "label") == which)
                ?? throw new ArgumentException("no ribbon button " + which);
            Callback((string)b.Attribute("onAction"), new Control(b));
        }

        class Control : IRibbonControl
        {
            readonly XElement e;
            public Control(XElement e) { this.e = e; }
            public string Id => (string)e.Attribute("id");
            public object Context => null;
            public string Tag => (string)e.Attribute("tag");
        }
        #endregion

        /// <summary>Splits a command line on spaces; "double quotes" keep spaces in one word.</summary>
        static List<string> Split(string line)
        {
            var words = new List<string>();
            foreach (System.Text.RegularExpressions.Match m in System.Text.RegularExpressions.Regex.Matches(line ?? "", "\"([^\"]*)\"|(\\S+)"))
                words.Add(m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value);
            return words;
        }
    }
}
