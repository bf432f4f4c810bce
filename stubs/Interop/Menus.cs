// Stand-in for Visio's legacy menu and toolbar objects (UIObject, MenuSets, MenuSet, Menus, Menu, MenuItems,
// MenuItem, ToolbarSets, ToolbarSet, Toolbars, Toolbar, ToolbarItems, ToolbarItem; Microsoft.Office.Interop.Visio).
// They are plain lists in memory; items are numbered from 0. Built-in sets hold one drawing set
// (visUIObjSetDrawing) with a few standard menus or toolbars. Set... on a document or the application keeps a copy.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Microsoft.Office.Interop.Visio
{
    /// <summary>A list of UI items, numbered from 0.</summary>
    public abstract class UIList<T> : IEnumerable where T : UIItem, new()
    {
        internal readonly List<T> list = new List<T>();
        public int Count => list.Count;
        public T this[int Index] => list[Index];
        public T Add() => AddAt(list.Count);
        public T AddAt(int lIndex)
        {
            var t = new T();
            list.Insert(Math.Max(0, Math.Min(lIndex, list.Count)), t);
            return t;
        }
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();
        internal void CopyFrom(UIList<T> o) { foreach (var t in o.list) list.Add((T)t.Copy()); }
    }

    public abstract class UIItem
    {
        public string Caption { get; set; } = "";
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
        internal virtual UIItem Copy() => (UIItem)MemberwiseClone();
    }

    public class UIObject
    {
        public MenuSets MenuSets { get; } = new MenuSets();
        public ToolbarSets ToolbarSets { get; } = new ToolbarSets();
        /// <summary>
        /// Does nothing in this stub, while Visio's UpdateUI refreshes the application's or
        /// document's menus and toolbars to match this UIObject.
        /// </summary>
        public void UpdateUI() { }
        public UIObject Clone
        {
            get { var c = new UIObject(); c.MenuSets.CopyFrom(MenuSets); c.ToolbarSets.CopyFrom(ToolbarSets); return c; }
        }

        internal static UIObject BuiltIn(bool menus)
        {
            var u = new UIObject();
            if (menus)
            {
                var set = u.MenuSets.Add(); set.SetID = (int)VisUIObjSets.visUIObjSetDrawing;
                foreach (var c in new[] { "ファイル(&F)", "編集(&E)", "表示(&V)", "挿入(&I)", "書式(&O)", "ツール(&T)", "図形(&P)", "ウィンドウ(&W)", "ヘルプ(&H)" })
                    set.Menus.Add().Caption = c;
            }
            else
            {
                var set = u.ToolbarSets.Add(); set.SetID = (int)VisUIObjSets.visUIObjSetDrawing;
                foreach (var c in new[] { "標準", "書式" }) set.Toolbars.Add().Caption = c;
            }
            return u;
        }
    }

    public class MenuSets : UIList<MenuSet>
    {
        public MenuSet ItemAtID(int lID) => list.FirstOrDefault(s => s.SetID == lID) ?? throw Shape.Err("No menu set " + lID);
    }
    public class MenuSet : UIItem
    {
        public int SetID { get; set; }
        public Menus Menus { get; private set; } = new Menus();
        internal override UIItem Copy() { var c = (MenuSet)base.Copy(); c.Menus = new Menus(); c.Menus.CopyFrom(Menus); return c; }
    }
    public class Menus : UIList<Menu> { }
    public class Menu : UIItem
    {
        public MenuItems MenuItems { get; private set; } = new MenuItems();
        internal override UIItem Copy() { var c = (Menu)base.Copy(); c.MenuItems = new MenuItems(); c.MenuItems.CopyFrom(MenuItems); return c; }
    }
    public class MenuItems : UIList<MenuItem> { }
    public class MenuItem : UIItem
    {
        public string ActionText { get; set; } = "";
        public string AddOnName { get; set; } = "";
        public string AddOnArgs { get; set; } = "";
        public int CmdNum { get; set; }
        public MenuItems MenuItems { get; private set; } = new MenuItems();
        internal override UIItem Copy() { var c = (MenuItem)base.Copy(); c.MenuItems = new MenuItems(); c.MenuItems.CopyFrom(MenuItems); return c; }
    }

    public class ToolbarSets : UIList<ToolbarSet>
    {
        public ToolbarSet ItemAtID(int lID) => list.FirstOrDefault(s => s.SetID == lID) ?? throw Shape.Err("No toolbar set " + lID);
    }
    public class ToolbarSet : UIItem
    {
        public int SetID { get; set; }
        public Toolbars Toolbars { get; private set; } = new Toolbars();
        internal override UIItem Copy() { var c = (ToolbarSet)base.Copy(); c.Toolbars = new Toolbars(); c.Toolbars.CopyFrom(Toolbars); return c; }
    }
    public class Toolbars : UIList<Toolbar> { }
    public class Toolbar : UIItem
    {
        public ToolbarItems ToolbarItems { get; private set; } = new ToolbarItems();
        internal override UIItem Copy() { var c = (Toolbar)base.Copy(); c.ToolbarItems = new ToolbarItems(); c.ToolbarItems.CopyFrom(ToolbarItems); return c; }
    }
    public class ToolbarItems : UIList<ToolbarItem> { }
    public class ToolbarItem : UIItem
    {
        public string ActionText { get; set; } = "";
        public string AddOnName { get; set; } = "";
        public string AddOnArgs { get; set; } = "";
        public short CntrlType { get; set; }
        public int FaceID { get; set; }
        /// <summary>The host's toolbar shows no icons.</summary>
        public void IconFileName(string IconFileName) { }
    }
}
