// Stand-in for the ribbon ActiveX control, which can't be had here: the status bar. It is one control docked at the
// bottom of the host's form that paints its panes side by side (stretched panes share the room left), hosts the
// program's controls given to panes by handle, and raises PaneClick when a pane is clicked and SliderCommand when the
// slider of a slider pane is moved (its buttons, its track or its thumb, then the end of the scroll).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using XtremeCommandBars;
using StatusBar = XtremeCommandBars.StatusBar;

namespace CommandBarsStandIn
{
	[ClassInterface(ClassInterfaceType.None)]
	public class Status : StatusBar
	{
		internal readonly CommandBars owner;
		internal readonly StatusBarWindow Window;
		internal readonly List<Pane> panes = new List<Pane>();
		private readonly OleFont font = new OleFont();
		private bool visible, allCaps;
		private string idleText = string.Empty;
		internal Font DrawFont;

		public event _DStatusBarEvents_PaneClickEventHandler PaneClick;
		public event _DStatusBarEvents_SliderCommandEventHandler SliderCommand;

		internal Status(CommandBars owner)
		{
			this.owner = owner;
			Window = new StatusBarWindow(this);
			Window.Visible = false;
			font.FontChanged += delegate { Relayout(); };
			Relayout();
		}

		internal bool AllCaps
		{
			get { return allCaps; }
		}

		internal void Relayout()
		{
			Font wanted = font.ToFont();
			if (DrawFont != null && DrawFont.Equals(wanted))
				wanted.Dispose();
			else
				DrawFont = wanted;
			Window.Height = MinHeight;
			Window.LayoutPanes();
		}

		internal void FirePaneClick(Pane pane)
		{
			_DStatusBarEvents_PaneClickEventHandler handler = PaneClick;
			if (handler != null)
				handler(pane);
		}

		internal void FireSliderCommand(SliderPane pane, XTPSliderCommand command, int position)
		{
			_DStatusBarEvents_SliderCommandEventHandler handler = SliderCommand;
			if (handler != null)
				handler(pane, command, position);
		}

		public bool Visible
		{
			get { return visible; }
			set { visible = value; Window.Visible = value; }
		}

		public string IdleText
		{
			get { return idleText; }
			set { idleText = value ?? string.Empty; }
		}

		public int hWnd
		{
			get { return Window.Handle.ToInt32(); }
		}

		public int MinHeight
		{
			get { return Math.Max(24, DrawFont.Height + 10); }
		}

		public stdole.StdFont Font
		{
			get { return font; }
		}

		public int PaneCount
		{
			get { return panes.Count; }
		}

		public StatusBarPane this[int Index]
		{
			get { return panes[Index]; }
		}

		public void SetAllCaps(bool AllCaps)
		{
			allCaps = AllCaps;
			Relayout();
		}

		public void RemoveAll()
		{
			foreach (Pane pane in panes)
				pane.Detach();
			panes.Clear();
			Relayout();
		}

		public StatusBarPane AddPane(int Id)
		{
			Pane pane = new Pane(this, Id);
			panes.Add(pane);
			Relayout();
			return pane;
		}

		public StatusBarSliderPane AddSliderPane(int Id)
		{
			SliderPane pane = new SliderPane(this, Id);
			panes.Add(pane);
			Relayout();
			return pane;
		}

		public StatusBarPane FindPane(int Id)
		{
			foreach (Pane pane in panes)
				if (pane.Id == Id)
					return pane;
			return null;
		}

		// The visible pane at the point, in the client coordinates of the status bar.
		public StatusBarPane HitTest(int x, int y)
		{
			return Window.PaneAt(new Point(x, y));
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class Pane : StatusBarPane
	{
		internal const uint NoColor = 0xFFFFFFFF;
		internal readonly Status statusBar;
		private readonly int id;
		protected int width;
		private int iconIndex = -1;
		private XTPStatusPaneStyle style;
		private bool visible = true;
		private Control hosted;
		private string toolTip = string.Empty, text = string.Empty;
		private XTPTextAlignment alignment;
		private uint backgroundColor = NoColor;
		private Padding padding = new Padding(2, 0, 2, 0);
		internal Rectangle Bounds;

		internal Pane(Status statusBar, int id)
		{
			this.statusBar = statusBar;
			this.id = id;
		}

		internal bool IsStretched
		{
			get { return (style & XTPStatusPaneStyle.SBPS_STRETCH) != 0; }
		}

		internal bool IsDisabled
		{
			get { return (style & XTPStatusPaneStyle.SBPS_DISABLED) != 0; }
		}

		internal Control Hosted
		{
			get { return hosted; }
		}

		internal Rectangle Content
		{
			get { return new Rectangle(Bounds.X + padding.Left, Bounds.Y + padding.Top, Math.Max(0, Bounds.Width - padding.Horizontal), Math.Max(0, Bounds.Height - padding.Vertical)); }
		}

		private string Shown
		{
			get { return statusBar.AllCaps ? text.ToUpper() : text; }
		}

		private Image Icon
		{
			get { return iconIndex >= 0 ? statusBar.owner.IconSet.Get(iconIndex, Size.Empty) : null; }
		}

		// The width the pane wants: its Width when set, else its padding, icon and text.
		internal virtual int PreferredWidth()
		{
			if (width > 0)
				return width;
			Image icon = Icon;
			int textWidth = text.Length == 0 ? 0 : TextRenderer.MeasureText(Shown, statusBar.DrawFont, Size.Empty, TextFormatFlags.NoPrefix | TextFormatFlags.SingleLine).Width;
			return padding.Horizontal + (icon != null ? icon.Width : 0) + (icon != null && textWidth > 0 ? 4 : 0) + textWidth + 4;
		}

		internal virtual void Paint(Graphics g)
		{
			if (backgroundColor != NoColor)
				using (SolidBrush brush = new SolidBrush(ColorTranslator.FromOle(unchecked((int)backgroundColor))))
					g.FillRectangle(brush, Bounds);
			Rectangle content = Content;
			Image icon = Icon;
			string shown = Shown;
			int textWidth = shown.Length == 0 ? 0 : TextRenderer.MeasureText(shown, statusBar.DrawFont, Size.Empty, TextFormatFlags.NoPrefix | TextFormatFlags.SingleLine).Width;
			int blockWidth = (icon != null ? icon.Width : 0) + (icon != null && textWidth > 0 ? 4 : 0) + textWidth;
			int x = content.X + 2;
			if (alignment == XTPTextAlignment.xtpAlignCenter)
				x = content.X + (content.Width - blockWidth) / 2;
			else if (alignment == XTPTextAlignment.xtpAlignRight)
				x = content.Right - blockWidth - 2;
			if (icon != null)
			{
				g.DrawImage(icon, x, content.Y + (content.Height - icon.Height) / 2, icon.Width, icon.Height);
				x += icon.Width + 4;
			}
			if (textWidth > 0)
				TextRenderer.DrawText(g, shown, statusBar.DrawFont, new Rectangle(x, content.Y, Math.Max(0, content.Right - x), content.Height),
					IsDisabled ? SystemColors.GrayText : Color.FromArgb(38, 38, 38), TextFormatFlags.NoPrefix | TextFormatFlags.SingleLine | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
			if ((style & XTPStatusPaneStyle.SBPS_NOBORDERS) == 0)
				using (Pen pen = new Pen(Color.FromArgb(212, 212, 212)))
					g.DrawLine(pen, Bounds.Right - 1, Bounds.Top + 4, Bounds.Right - 1, Bounds.Bottom - 5);
		}

		// Gives a hosted control back to the host's form, hidden.
		internal void Detach()
		{
			if (hosted != null)
			{
				hosted.Visible = false;
				if (statusBar.owner.Container != null)
					statusBar.owner.Container.Controls.Add(hosted);
				hosted = null;
			}
		}

		protected void Changed()
		{
			statusBar.Window.LayoutPanes();
		}

		public int Width
		{
			get { return width > 0 ? width : Bounds.Width; }
			set { width = value; Changed(); }
		}

		public XTPStatusPaneStyle Style
		{
			get { return style; }
			set { style = value; Changed(); }
		}

		public int Id
		{
			get { return id; }
		}

		public bool Visible
		{
			get { return visible; }
			set { visible = value; Changed(); }
		}

		// The program's control (by its window handle) shown in the pane.
		public int Handle
		{
			get { return hosted != null ? hosted.Handle.ToInt32() : 0; }
			set
			{
				Control control = Control.FromHandle(new IntPtr(value));
				if (control != hosted)
				{
					Detach();
					hosted = control;
					if (hosted != null)
						statusBar.Window.Controls.Add(hosted);
				}
				Changed();
			}
		}

		public string ToolTip
		{
			get { return toolTip; }
			set { toolTip = value ?? string.Empty; statusBar.Window.UpdateToolTip(); }
		}

		public string Text
		{
			get { return text; }
			set { text = value ?? string.Empty; Changed(); }
		}

		public XTPTextAlignment Alignment
		{
			get { return alignment; }
			set { alignment = value; Changed(); }
		}

		public int IconIndex
		{
			get { return iconIndex; }
			set { iconIndex = value; Changed(); }
		}

		public uint BackgroundColor
		{
			get { return backgroundColor; }
			set { backgroundColor = value; Changed(); }
		}

		public void SetPadding(int Left, int Top, int Right, int Bottom)
		{
			padding = new Padding(Left, Top, Right, Bottom);
			Changed();
		}
	}

	// A pane with a slider: a minus button, a track with ticks and a thumb, a plus button.
	[ClassInterface(ClassInterfaceType.None)]
	public class SliderPane : Pane, StatusBarSliderPane
	{
		private int min, max = 100, value;
		private int[] ticks = new int[0];
		private bool active, tracking;
		private int trackPosition;

		internal SliderPane(Status statusBar, int id)
			: base(statusBar, id)
		{
		}

		private int ButtonSize
		{
			get { return Math.Max(8, Math.Min(16, Content.Height - 8)); }
		}

		private Rectangle MinusBounds
		{
			get { Rectangle c = Content; int b = ButtonSize; return new Rectangle(c.X + 2, c.Y + (c.Height - b) / 2, b, b); }
		}

		private Rectangle PlusBounds
		{
			get { Rectangle c = Content; int b = ButtonSize; return new Rectangle(c.Right - 2 - b, c.Y + (c.Height - b) / 2, b, b); }
		}

		private Rectangle TrackBounds
		{
			get { Rectangle minus = MinusBounds, plus = PlusBounds; return new Rectangle(minus.Right + 8, minus.Y, Math.Max(1, plus.Left - 8 - minus.Right - 8), minus.Height); }
		}

		private int XOf(int position)
		{
			Rectangle track = TrackBounds;
			return max > min ? track.X + (int)((long)(Math.Max(min, Math.Min(max, position)) - min) * track.Width / (max - min)) : track.X;
		}

		private int PositionAt(int x)
		{
			Rectangle track = TrackBounds;
			int position = min + (int)Math.Round((double)(x - track.X) * (max - min) / track.Width);
			return Math.Max(min, Math.Min(max, position));
		}

		private Rectangle ThumbBounds(int position)
		{
			Rectangle track = TrackBounds;
			return new Rectangle(XOf(position) - 4, track.Y, 9, track.Height);
		}

		internal override int PreferredWidth()
		{
			return width > 0 ? width : 120;
		}

		internal override void Paint(Graphics g)
		{
			Color color = Color.FromArgb(96, 96, 96);
			using (Pen pen = new Pen(color))
			{
				Rectangle minus = MinusBounds, plus = PlusBounds, track = TrackBounds;
				int middle = minus.Y + minus.Height / 2;
				g.DrawLine(pen, minus.X + 3, middle, minus.Right - 4, middle);
				g.DrawLine(pen, plus.X + 3, middle, plus.Right - 4, middle);
				g.DrawLine(pen, plus.X + plus.Width / 2, plus.Y + 3, plus.X + plus.Width / 2, plus.Bottom - 4);
				g.DrawLine(pen, track.X, middle, track.Right, middle);
				foreach (int tick in ticks)
					g.DrawLine(pen, XOf(tick), middle - 4, XOf(tick), middle + 4);
				Rectangle thumb = ThumbBounds(tracking ? trackPosition : value);
				using (SolidBrush brush = new SolidBrush(tracking ? Color.FromArgb(38, 38, 38) : color))
					g.FillRectangle(brush, thumb.X + 2, thumb.Y + 1, thumb.Width - 4, thumb.Height - 2);
			}
		}

		internal void MouseDown(Point point)
		{
			active = true;
			if (MinusBounds.Contains(point))
				statusBar.FireSliderCommand(this, XTPSliderCommand.XTP_SB_LINELEFT, value);
			else if (PlusBounds.Contains(point))
				statusBar.FireSliderCommand(this, XTPSliderCommand.XTP_SB_LINERIGHT, value);
			else if (ThumbBounds(value).Contains(point))
			{
				tracking = true;
				trackPosition = value;
			}
			else if (point.X >= TrackBounds.Left - 4 && point.X <= TrackBounds.Right + 4)
				statusBar.FireSliderCommand(this, point.X < XOf(value) ? XTPSliderCommand.XTP_SB_PAGELEFT : XTPSliderCommand.XTP_SB_PAGERIGHT, value);
			else
				active = false;
		}

		internal void MouseMove(Point point)
		{
			if (!tracking)
				return;
			int position = PositionAt(point.X);
			if (position == trackPosition)
				return;
			trackPosition = position;
			statusBar.Window.Invalidate(Bounds);
			statusBar.FireSliderCommand(this, XTPSliderCommand.XTP_SB_THUMBTRACK, position);
		}

		internal void MouseUp()
		{
			if (!active)
				return;
			int position = tracking ? trackPosition : value;
			active = false;
			tracking = false;
			statusBar.Window.Invalidate(Bounds);
			statusBar.FireSliderCommand(this, XTPSliderCommand.XTP_SB_ENDSCROLL, position);
		}

		public int Min
		{
			get { return min; }
			set { min = value; Changed(); }
		}

		public int Max
		{
			get { return max; }
			set { max = value; Changed(); }
		}

		public int Value
		{
			get { return value; }
			set { this.value = Math.Max(min, Math.Min(max, value)); Changed(); }
		}

		// Ticks: a number of ticks spread evenly over the range, or the positions of the ticks.
		public void SetTicks(object Ticks)
		{
			List<int> positions = new List<int>();
			IEnumerable list = Ticks as IEnumerable;
			if (list != null && !(Ticks is string))
			{
				foreach (object tick in list)
					positions.Add(Convert.ToInt32(tick));
			}
			else
			{
				int count = Convert.ToInt32(Ticks);
				for (int index = 0; index < count; index++)
					positions.Add(count == 1 ? min : min + (int)((long)(max - min) * index / (count - 1)));
			}
			ticks = positions.ToArray();
			Changed();
		}

		// Members of the slider pane that the program does not use.
		public bool BeginGroup { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
		public string Caption { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
		public bool Enabled { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
		public bool Customizable { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
		public XTPControlHideFlags HideFlags { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
		public bool Dark { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
		public int Index { get { throw new NotImplementedException(); } }
		public void Remove() { throw new NotImplementedException(); }
		public void GetRect(out int Left, out int Top, out int Right, out int Bottom) { throw new NotImplementedException(); }
		public void RedrawPane() { throw new NotImplementedException(); }
		public void SetTooltipPart(XTPSliderCommand Command, string ToolTip) { throw new NotImplementedException(); }
	}

	// The status bar's window: paints the panes, places the hosted controls, turns mouse clicks into pane events.
	internal class StatusBarWindow : Control
	{
		private readonly Status status;
		private readonly ToolTip toolTip = new ToolTip();
		private Pane pressedPane, tipPane;
		private SliderPane slider;

		internal StatusBarWindow(Status status)
		{
			this.status = status;
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
			SetStyle(ControlStyles.Selectable, false);
			BackColor = Color.FromArgb(240, 240, 240);
			Dock = DockStyle.Bottom;
		}

		internal Pane PaneAt(Point point)
		{
			foreach (Pane pane in status.panes)
				if (pane.Visible && pane.Bounds.Contains(point))
					return pane;
			return null;
		}

		// Gives the fixed panes their width and the stretched ones an equal share of the rest.
		internal void LayoutPanes()
		{
			int fixedWidth = 0, stretched = 0;
			foreach (Pane pane in status.panes)
			{
				if (!pane.Visible)
					continue;
				if (pane.IsStretched)
					stretched++;
				else
					fixedWidth += pane.PreferredWidth();
			}
			int room = Math.Max(0, ClientSize.Width - fixedWidth);
			int x = 0;
			foreach (Pane pane in status.panes)
			{
				if (!pane.Visible)
				{
					pane.Bounds = Rectangle.Empty;
				}
				else
				{
					int width = pane.IsStretched ? room / stretched : pane.PreferredWidth();
					pane.Bounds = new Rectangle(x, 1, width, Math.Max(0, ClientSize.Height - 1));
					x += width;
				}
				if (pane.Hosted != null)
				{
					pane.Hosted.Bounds = Rectangle.Inflate(pane.Bounds, -1, -1);
					pane.Hosted.Visible = pane.Visible;
				}
			}
			Invalidate();
		}

		internal void UpdateToolTip()
		{
			string text = tipPane != null ? tipPane.ToolTip : string.Empty;
			if (toolTip.GetToolTip(this) != text)
				toolTip.SetToolTip(this, text);
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			LayoutPanes();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			using (Pen pen = new Pen(Color.FromArgb(212, 212, 212)))
				e.Graphics.DrawLine(pen, 0, 0, Width, 0);
			foreach (Pane pane in status.panes)
				if (pane.Visible && pane.Bounds.Width > 0)
					pane.Paint(e.Graphics);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Button != MouseButtons.Left)
				return;
			Pane pane = PaneAt(e.Location);
			slider = pane as SliderPane;
			if (slider != null)
				slider.MouseDown(e.Location);
			else
				pressedPane = pane;
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (slider != null)
				slider.MouseMove(e.Location);
			Pane pane = PaneAt(e.Location);
			if (pane != tipPane)
			{
				tipPane = pane;
				UpdateToolTip();
			}
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (e.Button != MouseButtons.Left)
				return;
			if (slider != null)
			{
				SliderPane released = slider;
				slider = null;
				released.MouseUp();
				return;
			}
			Pane pane = pressedPane;
			pressedPane = null;
			if (pane != null && !pane.IsDisabled && PaneAt(e.Location) == pane)
				status.FirePaneClick(pane);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				toolTip.Dispose();
			base.Dispose(disposing);
		}
	}
}
