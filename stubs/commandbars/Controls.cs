// Stand-in for the ribbon ActiveX control, which can't be had here: the command bar controls. In a ribbon group a
// button or popup is a painted button (icon and caption by its style, grayed when disabled, framed when hot,
// pressed or checked), a label is a Label, a custom control is the program's own control moved into the group.
// A popup opens a context menu of its command bar's controls; clicking a button or a menu item raises Execute.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using XtremeCommandBars;

namespace CommandBarsStandIn
{
	[ClassInterface(ClassInterfaceType.None)]
	public class ControlList : CommandBarControls
	{
		private readonly CommandBars owner;
		internal readonly Group group;
		internal readonly List<ControlItem> items = new List<ControlItem>();

		// The controls of a ribbon group (group) or of a popup's command bar (group null).
		internal ControlList(CommandBars owner, Group group)
		{
			this.owner = owner;
			this.group = group;
		}

		public IEnumerator GetEnumerator()
		{
			return items.ToArray().GetEnumerator();
		}

		public CommandBarControl Add(XTPControlType Type, int Id, string Caption)
		{
			ControlItem item;
			if (Type == XTPControlType.xtpControlPopup)
				item = new PopupItem(owner, this, Id, Caption);
			else if (Type == XTPControlType.xtpControlCustom)
				item = new CustomItem(owner, this, Id, Caption);
			else
				item = new ControlItem(owner, this, Type, Id, Caption);
			items.Add(item);
			if (group != null)
			{
				item.CreateView(group.Panel);
				group.ribbon.Relayout();
			}
			return item;
		}

		public void DeleteAll()
		{
			foreach (ControlItem item in items)
				item.Detach();
			items.Clear();
			if (group != null)
				group.ribbon.Relayout();
		}

		internal ControlItem Find(int? type, int? id, bool visibleOnly, bool recursive)
		{
			foreach (ControlItem item in items)
			{
				if ((type == null || (int)item.type == type) && (id == null || item.Id == id) && (!visibleOnly || item.Visible))
					return item;
				PopupItem popup = item as PopupItem;
				if (recursive && popup != null)
				{
					ControlItem found = popup.bar.controls.Find(type, id, visibleOnly, recursive);
					if (found != null)
						return found;
				}
			}
			return null;
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class ControlItem : CommandBarControl, CommandBarButton
	{
		internal readonly CommandBars owner;
		internal readonly ControlList list;
		internal readonly XTPControlType type;
		private readonly int id;
		private string caption, tooltipText = string.Empty, parameter = string.Empty;
		private bool enabled = true, visible = true, beginGroup, isChecked;
		private XTPButtonStyle style;
		private XTPControlFlags flags;
		private int iconId;
		protected int width;

		// What shows the control in its ribbon group; null for the controls of a popup's command bar.
		internal Control View;

		internal ControlItem(CommandBars owner, ControlList list, XTPControlType type, int id, string caption)
		{
			this.owner = owner;
			this.list = list;
			this.type = type;
			this.id = id;
			this.caption = caption ?? string.Empty;
			iconId = id;
		}

		internal Ribbon Ribbon
		{
			get { return list != null && list.group != null ? list.group.ribbon : null; }
		}

		internal bool IsLarge
		{
			get { return style == XTPButtonStyle.xtpButtonIconAndCaptionBelow && (type == XTPControlType.xtpControlButton || type == XTPControlType.xtpControlPopup); }
		}

		internal bool IsIconOnly
		{
			get { return style == XTPButtonStyle.xtpButtonIcon && type == XTPControlType.xtpControlButton; }
		}

		// Lays out the ribbon again after a change of the control.
		protected void Changed()
		{
			Ribbon ribbon = Ribbon;
			if (ribbon != null)
				ribbon.Relayout();
			if (View != null)
				View.Invalidate();
		}

		internal virtual void CreateView(GroupPanel panel)
		{
			if (type == XTPControlType.xtpControlLabel)
				View = new Label { AutoSize = false, TextAlign = ContentAlignment.MiddleLeft };
			else
				View = new ItemView(this);
			panel.Controls.Add(View);
		}

		internal virtual void UpdateView()
		{
			if (View == null)
				return;
			View.Visible = visible;
			View.Enabled = enabled;
			Label label = View as Label;
			if (label != null)
			{
				label.Text = caption;
				label.Font = Ribbon.ItemFont;
			}
			if (Ribbon.ToolTip.GetToolTip(View) != tooltipText)
				Ribbon.ToolTip.SetToolTip(View, tooltipText);
		}

		internal virtual void Detach()
		{
			if (View != null)
			{
				View.Dispose();
				View = null;
			}
		}

		internal virtual void OnClick()
		{
			owner.FireExecute(this);
		}

		private static readonly TextFormatFlags TextFlags = TextFormatFlags.HidePrefix | TextFormatFlags.SingleLine | TextFormatFlags.NoPadding;

		// The caption of a large button in one line, or in two split at a space when it is wide.
		private string[] CaptionLines()
		{
			Font font = Ribbon.ItemFont;
			int full = TextRenderer.MeasureText(caption, font, Size.Empty, TextFlags).Width;
			string[] best = new string[] { caption };
			if (full <= Ribbon.LargeIcon.Width * 2)
				return best;
			int bestWidth = full;
			for (int index = caption.IndexOf(' '); index > 0; index = caption.IndexOf(' ', index + 1))
			{
				string first = caption.Substring(0, index), second = caption.Substring(index + 1);
				int width = Math.Max(TextRenderer.MeasureText(first, font, Size.Empty, TextFlags).Width, TextRenderer.MeasureText(second, font, Size.Empty, TextFlags).Width);
				if (width < bestWidth)
				{
					bestWidth = width;
					best = new string[] { first, second };
				}
			}
			return best;
		}

		// The size of the control in its group, from its icon, caption and style, or its Width when that was set.
		internal virtual Size Measure()
		{
			Ribbon ribbon = Ribbon;
			Font font = ribbon.ItemFont;
			int textWidth = caption.Length == 0 ? 0 : TextRenderer.MeasureText(caption, font, Size.Empty, TextFlags).Width;
			int measured;
			if (type == XTPControlType.xtpControlLabel)
				measured = textWidth + 6;
			else if (IsLarge)
			{
				measured = ribbon.LargeIcon.Width + 12;
				foreach (string line in CaptionLines())
					measured = Math.Max(measured, TextRenderer.MeasureText(line, font, Size.Empty, TextFlags).Width + 12);
			}
			else if (IsIconOnly)
				measured = ribbon.SmallIcon.Width + 6;
			else
				measured = 3 + ribbon.SmallIcon.Width + (textWidth > 0 ? 4 + textWidth : 0) + 6 + (type == XTPControlType.xtpControlPopup ? 10 : 0);
			return new Size(width > 0 ? width : measured, ribbon.RowHeight);
		}

		// Paints a button or popup of a ribbon group.
		internal void PaintView(Graphics g, Rectangle bounds, bool hot, bool pressed)
		{
			Ribbon ribbon = Ribbon;
			Rectangle frame = new Rectangle(bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1);
			if (enabled && (pressed || isChecked || hot))
			{
				Color back = pressed ? Color.FromArgb(204, 228, 247) : isChecked ? Color.FromArgb(221, 236, 249) : Color.FromArgb(229, 241, 251);
				using (SolidBrush brush = new SolidBrush(back))
					g.FillRectangle(brush, frame);
				using (Pen pen = new Pen(pressed || isChecked ? Color.FromArgb(84, 153, 214) : Color.FromArgb(171, 205, 235)))
					g.DrawRectangle(pen, frame);
			}

			Color textColor = enabled ? Color.FromArgb(38, 38, 38) : SystemColors.GrayText;
			bool popup = type == XTPControlType.xtpControlPopup;
			Size iconSize = IsLarge ? ribbon.LargeIcon : ribbon.SmallIcon;
			Image icon = owner.IconSet.Get(iconId, iconSize);
			if (IsLarge)
			{
				DrawIcon(g, icon, new Point(bounds.X + (bounds.Width - iconSize.Width) / 2, bounds.Y + 3));
				int y = bounds.Y + 3 + iconSize.Height + 3;
				int lineHeight = ribbon.ItemFont.Height;
				foreach (string line in CaptionLines())
				{
					TextRenderer.DrawText(g, line, ribbon.ItemFont, new Rectangle(bounds.X, y, bounds.Width, lineHeight), textColor, TextFlags | TextFormatFlags.HorizontalCenter);
					y += lineHeight;
				}
				if (popup)
					DrawArrow(g, bounds.X + bounds.Width / 2, y + 3, textColor);
			}
			else if (IsIconOnly)
				DrawIcon(g, icon, new Point(bounds.X + (bounds.Width - iconSize.Width) / 2, bounds.Y + (bounds.Height - iconSize.Height) / 2));
			else
			{
				DrawIcon(g, icon, new Point(bounds.X + 3, bounds.Y + (bounds.Height - iconSize.Height) / 2));
				int x = bounds.X + 3 + iconSize.Width + 4;
				TextRenderer.DrawText(g, caption, ribbon.ItemFont, new Rectangle(x, bounds.Y, Math.Max(0, bounds.Right - x), bounds.Height), textColor, TextFlags | TextFormatFlags.VerticalCenter);
				if (popup)
					DrawArrow(g, bounds.Right - 9, bounds.Y + bounds.Height / 2 - 1, textColor);
			}
		}

		private void DrawIcon(Graphics g, Image icon, Point location)
		{
			if (icon == null)
				return;
			if (enabled)
				g.DrawImage(icon, location.X, location.Y, icon.Width, icon.Height);
			else
				ControlPaint.DrawImageDisabled(g, icon, location.X, location.Y, Color.White);
		}

		private static void DrawArrow(Graphics g, int centerX, int top, Color color)
		{
			using (SolidBrush brush = new SolidBrush(color))
				g.FillPolygon(brush, new Point[] { new Point(centerX - 3, top), new Point(centerX + 4, top), new Point(centerX, top + 4) });
		}

		public int Id
		{
			get { return id; }
		}

		public string Caption
		{
			get { return caption; }
			set { caption = value ?? string.Empty; Changed(); }
		}

		public string TooltipText
		{
			get { return tooltipText; }
			set { tooltipText = value ?? string.Empty; Changed(); }
		}

		public bool Enabled
		{
			get { return enabled; }
			set { enabled = value; Changed(); }
		}

		public bool Visible
		{
			get { return visible; }
			set { visible = value; Changed(); }
		}

		public bool Checked
		{
			get { return isChecked; }
			set { isChecked = value; Changed(); }
		}

		public bool BeginGroup
		{
			get { return beginGroup; }
			set { beginGroup = value; Changed(); }
		}

		public string Parameter
		{
			get { return parameter; }
			set { parameter = value ?? string.Empty; }
		}

		public XTPButtonStyle Style
		{
			get { return style; }
			set { style = value; Changed(); }
		}

		public XTPControlFlags Flags
		{
			get { return flags; }
			set { flags = value; Changed(); }
		}

		public int IconId
		{
			get { return iconId; }
			set { iconId = value; Changed(); }
		}

		// Left and Width in the client coordinates of the host's form, from the control that shows it.
		public int Left
		{
			get { return View != null ? owner.ToContainer(View).Left : 0; }
		}

		public int Width
		{
			get { return View != null ? View.Width : width; }
			set { width = value; Changed(); }
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class PopupItem : ControlItem, CommandBarPopup
	{
		internal readonly Bar bar;
		private ContextMenuStrip menu;
		internal bool IsOpen;

		internal PopupItem(CommandBars owner, ControlList list, int id, string caption)
			: base(owner, list, XTPControlType.xtpControlPopup, id, caption)
		{
			bar = new Bar(owner);
		}

		public CommandBar CommandBar
		{
			get { return bar; }
		}

		// Lets the program fill the popup's command bar, then shows its controls as a menu under the popup.
		internal override void OnClick()
		{
			owner.FireInitCommandsPopup(bar);
			if (menu != null)
				menu.Dispose();
			menu = bar.CreateMenu();
			menu.Closed += delegate { IsOpen = false; if (View != null) View.Invalidate(); };
			IsOpen = true;
			View.Invalidate();
			menu.Show(View, new Point(0, View.Height));
		}

		internal override void Detach()
		{
			if (menu != null)
			{
				menu.Dispose();
				menu = null;
			}
			base.Detach();
		}

		// Members of the popup that the program does not use.
		public void Delete() { throw new NotImplementedException(); }
		public CommandBarControl Copy(CommandBar Bar, object Before) { throw new NotImplementedException(); }
		public void SetFocus() { throw new NotImplementedException(); }
		public void Execute() { throw new NotImplementedException(); }
		public void GetRect(out int Left, out int Top, out int Right, out int Bottom) { throw new NotImplementedException(); }
		public void Reset() { throw new NotImplementedException(); }
		public CommandBarControl Clone(object Recursive) { throw new NotImplementedException(); }
		public void SetIconSize(int cx, int cy) { throw new NotImplementedException(); }
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class CustomItem : ControlItem, ICommandBarControlCustom
	{
		private GroupPanel panel;

		internal CustomItem(CommandBars owner, ControlList list, int id, string caption)
			: base(owner, list, XTPControlType.xtpControlCustom, id, caption)
		{
		}

		internal override void CreateView(GroupPanel panel)
		{
			this.panel = panel;
		}

		// The program's control (by its window handle) shown in the group in the control's place.
		public int Handle
		{
			get { return View != null ? View.Handle.ToInt32() : 0; }
			set
			{
				Control control = Control.FromHandle(new IntPtr(value));
				if (control != View)
				{
					Detach();
					View = control;
					if (View != null && panel != null)
						panel.Controls.Add(View);
				}
				Changed();
			}
		}

		internal override void UpdateView()
		{
			if (View != null)
				View.Visible = Visible;
		}

		internal override Size Measure()
		{
			return new Size(width > 0 ? width : View.Width, View.Height);
		}

		// Gives the program's control back to the host's form, hidden.
		internal override void Detach()
		{
			if (View != null)
			{
				View.Visible = false;
				if (owner.Container != null)
					owner.Container.Controls.Add(View);
				View = null;
			}
		}
	}

	// The command bar of a popup: its controls, shown as a menu when the popup opens.
	[ClassInterface(ClassInterfaceType.None)]
	public class Bar : CommandBar
	{
		private readonly CommandBars owner;
		internal readonly ControlList controls;
		private int barId;

		internal Bar(CommandBars owner)
		{
			this.owner = owner;
			controls = new ControlList(owner, null);
		}

		public int BarID
		{
			get { return barId; }
			set { barId = value; }
		}

		public CommandBarControls Controls
		{
			get { return controls; }
		}

		internal ContextMenuStrip CreateMenu()
		{
			ContextMenuStrip menu = new ContextMenuStrip();
			menu.ShowItemToolTips = true;
			foreach (ControlItem item in controls.items)
			{
				if (!item.Visible)
					continue;
				if (item.BeginGroup && menu.Items.Count > 0)
					menu.Items.Add(new ToolStripSeparator());
				Image icon = owner.IconSet.Get(item.IconId, owner.options.SmallIconSize);
				ToolStripMenuItem menuItem = new ToolStripMenuItem(item.Caption, icon != null ? new Bitmap(icon) : null);
				menuItem.Enabled = item.Enabled;
				menuItem.Checked = item.Checked;
				menuItem.ToolTipText = item.TooltipText;
				ControlItem target = item;
				menuItem.Click += delegate { target.OnClick(); };
				menu.Items.Add(menuItem);
			}
			return menu;
		}
	}

	// A button or popup in a ribbon group.
	internal class ItemView : Control
	{
		private readonly ControlItem item;
		private bool hot, pressed;

		internal ItemView(ControlItem item)
		{
			this.item = item;
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
			SetStyle(ControlStyles.Selectable, false);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			PopupItem popup = item as PopupItem;
			item.PaintView(e.Graphics, ClientRectangle, hot, pressed || (popup != null && popup.IsOpen));
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
			hot = true;
			Invalidate();
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			hot = false;
			pressed = false;
			Invalidate();
		}

		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged(e);
			hot = false;
			pressed = false;
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Button != MouseButtons.Left)
				return;
			if (item is PopupItem)
				item.OnClick();
			else
			{
				pressed = true;
				Invalidate();
			}
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (e.Button != MouseButtons.Left || !pressed)
				return;
			pressed = false;
			Invalidate();
			if (ClientRectangle.Contains(e.Location))
				item.OnClick();
		}
	}
}
