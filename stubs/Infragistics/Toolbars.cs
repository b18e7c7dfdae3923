// Stands in for Infragistics' Windows Forms controls: the toolbars of
// Infragistics.Win.UltraWinToolbars, shown as plain ToolStrips in the form's top dock area.
// Tools with the same key share the SharedProps of the one in the manager's Tools.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public enum ToolDisplayStyle { Default, ImageAndText, ImageOnlyOnToolbars, TextOnlyAlways }
    public enum DockedPosition { Top, Bottom, Left, Right }

    public class ToolClickEventArgs : EventArgs
    {
        public ToolClickEventArgs(ToolBase tool)
        {
            Tool = tool;
        }

        public ToolBase Tool { get; }
    }

    public class BeforeToolbarListDropdownEventArgs : CancelEventArgs
    {
    }

    /// <summary>
    /// These flags are only stored in this stub, so no toolbar can be customized, docked elsewhere,
    /// floated or hidden. Infragistics honours them.
    /// </summary>
    public class ToolbarSettings
    {
        public DefaultableBoolean AllowCustomize { get; set; }
        public DefaultableBoolean AllowDockBottom { get; set; }
        public DefaultableBoolean AllowDockLeft { get; set; }
        public DefaultableBoolean AllowDockRight { get; set; }
        public DefaultableBoolean AllowDockTop { get; set; }
        public DefaultableBoolean AllowFloating { get; set; }
        public DefaultableBoolean AllowHiding { get; set; }
        public DefaultableBoolean FillEntireRow { get; set; }
    }

    public class ToolAppearances
    {
        Infragistics.Win.Appearance appearance;
        internal Action Changed;

        public Infragistics.Win.Appearance Appearance
        {
            get => appearance;
            set
            {
                if (appearance != null) appearance.Changed -= OnChanged;
                appearance = value;
                if (appearance != null) appearance.Changed += OnChanged;
                OnChanged();
            }
        }

        void OnChanged() => Changed?.Invoke();
    }

    /// <summary>The settings that every instance of a tool key shows.</summary>
    public class SharedProps
    {
        readonly ToolBase tool;
        readonly List<ToolStripItem> items = new List<ToolStripItem>();
        string caption, toolTipText;
        ToolDisplayStyle displayStyle;
        bool visible = true, enabled = true;

        internal SharedProps(ToolBase tool)
        {
            this.tool = tool;
            AppearancesSmall.Changed = Update;
        }

        public ToolAppearances AppearancesSmall { get; } = new ToolAppearances();
        public string Caption { get => caption; set { caption = value; Update(); } }
        public string ToolTipText { get => toolTipText; set { toolTipText = value; Update(); } }
        public ToolDisplayStyle DisplayStyle { get => displayStyle; set { displayStyle = value; Update(); } }
        public bool Visible { get => visible; set { visible = value; Update(); } }
        public bool Enabled { get => enabled; set { enabled = value; Update(); } }

        internal void Bind(ToolStripItem item)
        {
            items.Add(item);
            Update();
        }

        internal void Unbind() => items.Clear();

        void Update()
        {
            foreach (ToolStripItem item in items)
            {
                item.Text = caption ?? tool.Key;
                item.Image = AppearancesSmall.Appearance?.ImageValue;
                // Only TextOnlyAlways changes what is shown here. ImageOnlyOnToolbars still shows
                // image and text, unlike Infragistics, which shows only the image on toolbars.
                item.DisplayStyle = displayStyle == ToolDisplayStyle.TextOnlyAlways || item.Image == null ? ToolStripItemDisplayStyle.Text : ToolStripItemDisplayStyle.ImageAndText;
                item.AutoToolTip = false;
                item.ToolTipText = toolTipText;
                item.Visible = visible;
                item.Enabled = enabled;
            }
        }
    }

    public class InstanceProps
    {
        public bool IsFirstInGroup { get; set; }
    }

    public abstract class ToolBase
    {
        protected ToolBase(string key)
        {
            Key = key;
            SharedProps = new SharedProps(this);
        }

        public string Key { get; }
        public SharedProps SharedProps { get; }
        public InstanceProps InstanceProps { get; } = new InstanceProps();
    }

    public class ButtonTool : ToolBase
    {
        public ButtonTool(string key) : base(key)
        {
        }
    }

    public class PopupMenuTool : ToolBase
    {
        public PopupMenuTool(string key) : base(key)
        {
        }

        public ToolsCollection Tools { get; } = new ToolsCollection();
    }

    public class ToolsCollection : Collection<ToolBase>
    {
        public ToolBase this[string key] => this.FirstOrDefault(t => t.Key == key) ?? throw new KeyNotFoundException(key);

        public void AddRange(ToolBase[] tools)
        {
            foreach (ToolBase t in tools) Add(t);
        }
    }

    public class UltraToolbar
    {
        public UltraToolbar(string key)
        {
            Key = key;
        }

        public string Key { get; }
        public string Text { get; set; }
        public int DockedColumn { get; set; }
        public int DockedRow { get; set; }
        public ToolbarSettings Settings { get; } = new ToolbarSettings();
        public ToolsCollection Tools { get; } = new ToolsCollection();
    }

    /// <summary>
    /// Adding toolbars here does not itself rebuild the strips in this stub, unlike Infragistics,
    /// which shows a toolbar as soon as it is added.
    /// </summary>
    public class ToolbarsCollection : Collection<UltraToolbar>
    {
        public void AddRange(UltraToolbar[] toolbars)
        {
            foreach (UltraToolbar t in toolbars) Add(t);
        }
    }

    public class UltraToolbarsManager : Component, ISupportInitialize
    {
        internal readonly List<UltraToolbarsDockArea> Areas = new List<UltraToolbarsDockArea>();
        internal bool Built;
        readonly List<SharedProps> bound = new List<SharedProps>();

        public UltraToolbarsManager(IContainer container)
        {
            container?.Add(this);
        }

        public Control DockWithinContainer { get; set; }
        public int ShowFullMenusDelay { get; set; }
        public int DesignerFlags { get; set; }
        public ToolbarsCollection Toolbars { get; } = new ToolbarsCollection();
        public ToolbarSettings ToolbarSettings { get; } = new ToolbarSettings();
        public ToolsCollection Tools { get; } = new ToolsCollection();

        public event EventHandler<ToolClickEventArgs> ToolClick;
        /// <summary>The stand-in has no toolbar list to drop down, so this is never raised.</summary>
        public event EventHandler<BeforeToolbarListDropdownEventArgs> BeforeToolbarListDropdown { add { } remove { } }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() => Build();

        ToolBase Root(ToolBase tool) => Tools.FirstOrDefault(t => t.Key == tool.Key) ?? tool;

        /// <summary>Puts each toolbar, as a ToolStrip, into the top dock area.</summary>
        internal void Build()
        {
            Built = true;
            foreach (SharedProps p in bound) p.Unbind();
            bound.Clear();
            UltraToolbarsDockArea area = Areas.FirstOrDefault(a => a.DockedPosition == DockedPosition.Top);
            if (area == null) return;
            area.Controls.Clear();
            int height = 0;
            // Each toolbar gets a row of its own in this stub, even toolbars that share a
            // DockedRow, unlike Infragistics, which places those side by side by DockedColumn. The
            // descending order makes row 0, column 0 the topmost strip, because a Top-docked
            // control added later is placed above the earlier ones.
            foreach (UltraToolbar bar in Toolbars.OrderByDescending(b => b.DockedRow).ThenByDescending(b => b.DockedColumn))
            {
                var strip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.Top, Text = bar.Text, ShowItemToolTips = true };
                AddTools(strip.Items, bar.Tools, true);
                area.Controls.Add(strip);
                height += strip.Height;
            }
            area.Height = height;
        }

        void AddTools(ToolStripItemCollection items, ToolsCollection tools, bool onToolbar)
        {
            foreach (ToolBase tool in tools)
            {
                ToolBase root = Root(tool);
                if (tool.InstanceProps.IsFirstInGroup && items.Count > 0) items.Add(new ToolStripSeparator());
                ToolStripItem item;
                if (tool is PopupMenuTool popup)
                {
                    var menu = onToolbar ? (ToolStripDropDownItem)new ToolStripDropDownButton() : new ToolStripMenuItem();
                    PopupMenuTool source = root as PopupMenuTool;
                    AddTools(menu.DropDownItems, (source != null && source.Tools.Count > 0 ? source : popup).Tools, false);
                    item = menu;
                }
                else
                {
                    item = onToolbar ? (ToolStripItem)new ToolStripButton() : new ToolStripMenuItem();
                    // Raised once the strip is done with the click: a handler that pumps messages
                    // for long (a query run) would otherwise leave the mouse with the strip.
                    item.Click += (s, e) => DockWithinContainer.BeginInvoke(new Action(() => ToolClick?.Invoke(this, new ToolClickEventArgs(tool))));
                }
                root.SharedProps.Bind(item);
                bound.Add(root.SharedProps);
                items.Add(item);
            }
        }
    }

    /// <summary>The strip of the form where the toolbars of one side are shown.</summary>
    public class UltraToolbarsDockArea : Panel
    {
        DockedPosition position;
        UltraToolbarsManager manager;

        public DockedPosition DockedPosition
        {
            get => position;
            set
            {
                position = value;
                Dock = value == DockedPosition.Top ? DockStyle.Top : value == DockedPosition.Bottom ? DockStyle.Bottom : value == DockedPosition.Left ? DockStyle.Left : DockStyle.Right;
            }
        }

        public UltraToolbarsManager ToolbarsManager
        {
            get => manager;
            set
            {
                manager = value;
                manager?.Areas.Add(this);
            }
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            if (manager != null && !manager.Built) manager.Build();
        }
    }
}
