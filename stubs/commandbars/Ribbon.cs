// Stand-in for the ribbon ActiveX control, which can't be had here: the ribbon bar, its tabs and groups. The ribbon
// is a panel docked at the top of the host's form: a strip with the tab captions, under it the groups of the
// selected tab side by side, each a panel with its controls and its caption at the bottom.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using XtremeCommandBars;

namespace CommandBarsStandIn
{
	[ClassInterface(ClassInterfaceType.None)]
	public class Ribbon : RibbonBar
	{
		internal readonly CommandBars owner;
		internal readonly RibbonPanel Panel;
		internal readonly List<Tab> tabs = new List<Tab>();
		internal readonly ToolTip ToolTip = new ToolTip();
		private readonly string name;
		private readonly TabPaint tabPaint = new TabPaint();
		private readonly RibbonPaint ribbonPaint = new RibbonPaint();
		private readonly ControlItem quickAccess;
		private Tab selectedTab;
		private XTPToolBarFlags dockingFlags;
		private bool allowQuickAccessCustomization = true, showQuickAccess = true, allowMinimize = true, customizable = true;
		private int minimumVisibleWidth, groupsHeight = 92, fontHeight;
		private bool deleted;

		internal Font ItemFont, TabFont, CaptionFont;
		internal int TabStripHeight, CaptionHeight, RowHeight;

		internal Ribbon(CommandBars owner, string name)
		{
			this.owner = owner;
			this.name = name;
			Panel = new RibbonPanel(this);
			quickAccess = new ControlItem(owner, null, XTPControlType.xtpControlButton, 0, string.Empty);
			tabPaint.OleFont.FontChanged += delegate { Relayout(); };
			ribbonPaint.OleCaptionFont.FontChanged += delegate { Relayout(); };
		}

		internal Size LargeIcon
		{
			get { return owner.options.LargeIconSize; }
		}

		internal Size SmallIcon
		{
			get { return owner.options.SmallIconSize; }
		}

		internal Tab SelectedTab
		{
			get { return selectedTab; }
			set { selectedTab = value; Relayout(); }
		}

		// Lays out the tab captions, the groups of the selected tab and their controls, and repaints.
		internal void Relayout()
		{
			if (deleted)
				return;
			OleFont itemFont = owner.options.OleFont;
			ItemFont = Cached(ItemFont, fontHeight > 0 ? new Font(itemFont.Name, fontHeight, GraphicsUnit.Pixel) : itemFont.ToFont());
			TabFont = Cached(TabFont, tabPaint.OleFont.ToFont());
			CaptionFont = Cached(CaptionFont, ribbonPaint.OleCaptionFont.ToFont());
			TabStripHeight = TabFont.Height + 10;
			CaptionHeight = CaptionFont.Height + 4;
			RowHeight = Math.Max(SmallIcon.Height + 6, ItemFont.Height + 8);
			Panel.Height = TabStripHeight + groupsHeight + 1;

			int x = 6;
			foreach (Tab tab in tabs)
			{
				int width = TextRenderer.MeasureText(tab.Text, TabFont, Size.Empty, TextFormatFlags.HidePrefix).Width + 20;
				tab.HeaderBounds = new Rectangle(x, 4, width, TabStripHeight - 4);
				x += width;
			}

			x = 2;
			foreach (Tab tab in tabs)
			{
				foreach (Group group in tab.groups)
				{
					bool shown = tab == selectedTab && group.Visible;
					if (shown)
					{
						int width = group.LayoutItems(groupsHeight);
						group.Panel.SetBounds(x, TabStripHeight + 1, width, groupsHeight - 1);
						group.Panel.Invalidate();
						x += width;
					}
					group.Panel.Visible = shown;
				}
			}
			Panel.Invalidate();
		}

		private static Font Cached(Font current, Font wanted)
		{
			if (current != null && current.Equals(wanted))
			{
				wanted.Dispose();
				return current;
			}
			return wanted;
		}

		// Gives the controls hosted in the groups back to the form and removes the ribbon from it.
		internal void Delete()
		{
			foreach (Tab tab in tabs)
				foreach (Group group in tab.groups)
					group.controls.DeleteAll();
			deleted = true;
			Panel.Dispose();
			ToolTip.Dispose();
		}

		// Reads an optional argument: null when it was left out (Missing) or Nothing.
		internal static object Given(object argument)
		{
			if (argument == null || argument is Missing || argument is DBNull)
				return null;
			return argument;
		}

		public CommandBarControl FindControl(object Type, object Id, object Visible, object Recursive)
		{
			int? type = Given(Type) == null ? (int?)null : Convert.ToInt32(Type);
			int? id = Given(Id) == null ? (int?)null : Convert.ToInt32(Id);
			bool visibleOnly = Given(Visible) != null && Convert.ToBoolean(Visible);
			bool recursive = Given(Recursive) != null && Convert.ToBoolean(Recursive);
			foreach (Tab tab in tabs)
			{
				foreach (Group group in tab.groups)
				{
					ControlItem item = group.controls.Find(type, id, visibleOnly, recursive);
					if (item != null)
						return item;
				}
			}
			return null;
		}

		public RibbonGroup FindGroup(int Id)
		{
			foreach (Tab tab in tabs)
				foreach (Group group in tab.groups)
					if (group.Id == Id)
						return group;
			return null;
		}

		public RibbonTab FindTab(int Id)
		{
			foreach (Tab tab in tabs)
				if (tab.Id == Id)
					return tab;
			return null;
		}

		public RibbonTab InsertTab(int Index, string Caption)
		{
			Tab tab = new Tab(this, Caption);
			tabs.Insert(Math.Max(0, Math.Min(Index, tabs.Count)), tab);
			if (selectedTab == null)
				selectedTab = tab;
			Relayout();
			return tab;
		}

		public void EnableDocking(XTPToolBarFlags Flags)
		{
			dockingFlags = Flags;
		}

		public bool AllowQuickAccessCustomization
		{
			get { return allowQuickAccessCustomization; }
			set { allowQuickAccessCustomization = value; }
		}

		public bool ShowQuickAccess
		{
			get { return showQuickAccess; }
			set { showQuickAccess = value; }
		}

		public CommandBarControl ControlQuickAccess
		{
			get { return quickAccess; }
		}

		public bool AllowMinimize
		{
			get { return allowMinimize; }
			set { allowMinimize = value; }
		}

		public bool Customizable
		{
			get { return customizable; }
			set { customizable = value; }
		}

		public int MinimumVisibleWidth
		{
			get { return minimumVisibleWidth; }
			set { minimumVisibleWidth = value; }
		}

		public TabPaintManager TabPaintManager
		{
			get { return tabPaint; }
		}

		public RibbonPaintManager RibbonPaintManager
		{
			get { return ribbonPaint; }
		}

		// The window frame stays the form's own here: there is no themed frame to draw.
		public void EnableFrameTheme()
		{
		}

		public int GroupsHeight
		{
			get { return groupsHeight; }
			set { groupsHeight = value; Relayout(); }
		}

		public int FontHeight
		{
			get { return fontHeight; }
			set { fontHeight = value; Relayout(); }
		}
	}

	// The panel of the ribbon: the tab strip is painted on it, the group panels are its children.
	internal class RibbonPanel : Control
	{
		private static readonly Color Border = Color.FromArgb(212, 212, 212);
		private readonly Ribbon ribbon;

		internal RibbonPanel(Ribbon ribbon)
		{
			this.ribbon = ribbon;
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
			SetStyle(ControlStyles.Selectable, false);
			BackColor = Color.FromArgb(240, 240, 240);
			Dock = DockStyle.Top;
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			Graphics g = e.Graphics;
			int top = ribbon.TabStripHeight;
			g.FillRectangle(Brushes.White, 0, top, Width, Height - top - 1);
			using (Pen pen = new Pen(Border))
			{
				g.DrawLine(pen, 0, top, Width, top);
				g.DrawLine(pen, 0, Height - 1, Width, Height - 1);
				foreach (Tab tab in ribbon.tabs)
				{
					Rectangle bounds = tab.HeaderBounds;
					if (tab == ribbon.SelectedTab)
					{
						g.FillRectangle(Brushes.White, bounds.X, bounds.Y, bounds.Width, bounds.Height + 1);
						g.DrawLine(pen, bounds.Left, bounds.Bottom, bounds.Left, bounds.Top);
						g.DrawLine(pen, bounds.Left, bounds.Top, bounds.Right, bounds.Top);
						g.DrawLine(pen, bounds.Right, bounds.Top, bounds.Right, bounds.Bottom);
					}
					TextRenderer.DrawText(g, tab.Text, ribbon.TabFont, bounds, Enabled ? Color.FromArgb(38, 38, 38) : SystemColors.GrayText,
						TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.HidePrefix | TextFormatFlags.SingleLine);
				}
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			foreach (Tab tab in ribbon.tabs)
				if (tab.HeaderBounds.Contains(e.Location) && tab != ribbon.SelectedTab)
					ribbon.SelectedTab = tab;
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class Tab : RibbonTab
	{
		private readonly Ribbon ribbon;
		private readonly GroupList groupList;
		internal readonly List<Group> groups = new List<Group>();
		internal Rectangle HeaderBounds;
		private int id;
		private string caption;

		internal Tab(Ribbon ribbon, string caption)
		{
			this.ribbon = ribbon;
			this.caption = caption ?? string.Empty;
			groupList = new GroupList(ribbon, this);
		}

		internal string Text
		{
			get { return ribbon.owner.AllCaps ? caption.ToUpper() : caption; }
		}

		public int Id
		{
			get { return id; }
			set { id = value; }
		}

		public string Caption
		{
			get { return caption; }
			set { caption = value ?? string.Empty; ribbon.Relayout(); }
		}

		public RibbonGroups Groups
		{
			get { return groupList; }
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class GroupList : RibbonGroups
	{
		private readonly Ribbon ribbon;
		private readonly Tab tab;

		internal GroupList(Ribbon ribbon, Tab tab)
		{
			this.ribbon = ribbon;
			this.tab = tab;
		}

		public RibbonGroup AddGroup(string Caption, int Index)
		{
			Group group = new Group(ribbon, Caption);
			tab.groups.Insert(Math.Max(0, Math.Min(Index, tab.groups.Count)), group);
			ribbon.Panel.Controls.Add(group.Panel);
			ribbon.Relayout();
			return group;
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class Group : RibbonGroup
	{
		private const int Padding = 3, Gap = 3;
		internal readonly Ribbon ribbon;
		internal readonly GroupPanel Panel;
		internal readonly ControlList controls;
		private int id, allowReduce = 1;
		private string caption;
		private bool visible = true, controlsCentering, controlsGrouping;
		private PopupItem groupPopup;

		internal Group(Ribbon ribbon, string caption)
		{
			this.ribbon = ribbon;
			this.caption = caption ?? string.Empty;
			Panel = new GroupPanel(this);
			controls = new ControlList(ribbon.owner, this);
		}

		// Places the visible controls: a large one takes the height of the group, small ones stack up to three
		// a column, icon-only buttons side by side in a row when the controls are grouped. Gives the group's width.
		internal int LayoutItems(int height)
		{
			int contentHeight = height - ribbon.CaptionHeight - 2 * Padding;
			int rowGap = Math.Max(0, (contentHeight - 3 * ribbon.RowHeight) / 2);
			List<List<ControlItem>> column = new List<List<ControlItem>>();
			int x = Padding + 1;
			foreach (ControlItem item in controls.items)
			{
				item.UpdateView();
				if (item.View == null || !item.Visible)
					continue;
				if (item.IsLarge)
				{
					x = PlaceColumn(column, x, rowGap);
					Size size = item.Measure();
					item.View.SetBounds(x, Padding, size.Width, contentHeight);
					x += size.Width + Gap;
					continue;
				}
				List<ControlItem> row = column.Count > 0 ? column[column.Count - 1] : null;
				bool join = row != null && controlsGrouping && item.IsIconOnly && row[row.Count - 1].IsIconOnly;
				if (!join)
				{
					if (column.Count == 3)
						x = PlaceColumn(column, x, rowGap);
					row = new List<ControlItem>();
					column.Add(row);
				}
				row.Add(item);
			}
			x = PlaceColumn(column, x, rowGap);
			int width = x - Gap + Padding + 1;
			int captionWidth = TextRenderer.MeasureText(caption, ribbon.CaptionFont, Size.Empty, TextFormatFlags.HidePrefix).Width + 12;
			if (width < captionWidth)
			{
				if (controlsCentering)
				{
					int shift = (captionWidth - width) / 2;
					foreach (ControlItem item in controls.items)
						if (item.View != null && item.Visible)
							item.View.Left += shift;
				}
				width = captionWidth;
			}
			return width;
		}

		private int PlaceColumn(List<List<ControlItem>> column, int x, int rowGap)
		{
			if (column.Count == 0)
				return x;
			int columnWidth = 0;
			for (int index = 0; index < column.Count; index++)
			{
				int left = x;
				int top = Padding + index * (ribbon.RowHeight + rowGap);
				foreach (ControlItem item in column[index])
				{
					Size size = item.Measure();
					item.View.SetBounds(left, top + (ribbon.RowHeight - size.Height) / 2, size.Width, size.Height);
					left += size.Width;
				}
				columnWidth = Math.Max(columnWidth, left - x);
			}
			column.Clear();
			return x + columnWidth + Gap;
		}

		public int Id
		{
			get { return id; }
			set { id = value; }
		}

		public string Caption
		{
			get { return caption; }
			set { caption = value ?? string.Empty; ribbon.Relayout(); }
		}

		public bool Visible
		{
			get { return visible; }
			set { visible = value; ribbon.Relayout(); }
		}

		public bool ControlsCentering
		{
			get { return controlsCentering; }
			set { controlsCentering = value; ribbon.Relayout(); }
		}

		public bool ControlsGrouping
		{
			get { return controlsGrouping; }
			set { controlsGrouping = value; ribbon.Relayout(); }
		}

		public int AllowReduce
		{
			get { return allowReduce; }
			set { allowReduce = value; }
		}

		// The popup that stands for the group when the ribbon is too narrow to show it.
		public CommandBarPopup ControlGroupPopup
		{
			get
			{
				if (groupPopup == null)
					groupPopup = new PopupItem(ribbon.owner, null, id, caption);
				return groupPopup;
			}
		}

		public CommandBarControls Controls
		{
			get { return controls; }
		}

		public void GetRect(out int Left, out int Top, out int Right, out int Bottom)
		{
			Rectangle bounds = ribbon.owner.ToContainer(Panel);
			Left = bounds.Left;
			Top = bounds.Top;
			Right = bounds.Right;
			Bottom = bounds.Bottom;
		}
	}

	// The panel of a group: the controls are its children, the caption is painted at its bottom.
	internal class GroupPanel : Control
	{
		private readonly Group group;

		internal GroupPanel(Group group)
		{
			this.group = group;
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
			SetStyle(ControlStyles.Selectable, false);
			BackColor = Color.White;
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			Rectangle caption = new Rectangle(0, Height - group.ribbon.CaptionHeight - 1, Width - 1, group.ribbon.CaptionHeight);
			TextRenderer.DrawText(e.Graphics, group.Caption, group.ribbon.CaptionFont, caption, Color.FromArgb(102, 102, 102),
				TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.HidePrefix | TextFormatFlags.SingleLine);
			using (Pen pen = new Pen(Color.FromArgb(226, 226, 226)))
				e.Graphics.DrawLine(pen, Width - 1, 4, Width - 1, Height - 5);
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class TabPaint : TabPaintManager
	{
		internal readonly OleFont OleFont = new OleFont();
		private bool clearTypeTextQuality;
		private XTPTabAppearanceStyle appearance;

		public bool ClearTypeTextQuality
		{
			get { return clearTypeTextQuality; }
			set { clearTypeTextQuality = value; }
		}

		public XTPTabAppearanceStyle Appearance
		{
			get { return appearance; }
			set { appearance = value; }
		}

		public stdole.StdFont Font
		{
			get { return OleFont; }
		}

		// Members of the tab paint manager that the program does not use.
		public bool IsColorSupported(XTPTabColorStyle Color) { throw new NotImplementedException(); }
		public void SetIconSize(int cx, int cy) { throw new NotImplementedException(); }
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class RibbonPaint : RibbonPaintManager
	{
		internal readonly OleFont OleCaptionFont = new OleFont();
		private readonly OleFont windowCaptionFont = new OleFont();

		public stdole.StdFont CaptionFont
		{
			get { return OleCaptionFont; }
		}

		public stdole.StdFont WindowCaptionFont
		{
			get { return windowCaptionFont; }
		}
	}
}
