// Stand-in for the ribbon ActiveX control, which can't be had here: the control itself (_DCommandBars), created by
// ActiveXHost through its CLSID. It puts its ribbon bars and its status bar on the form that holds the host, keeps
// the icons, options, paint manager and fonts, and raises the control's events through its connection point.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;
using XtremeCommandBars;
using StatusBar = XtremeCommandBars.StatusBar;

namespace CommandBarsStandIn
{
	[Guid("9a8b1301-1c4d-4de8-bc4a-5240617d4930"), ClassInterface(ClassInterfaceType.None)]
	public class CommandBars : _DCommandBars, IConnectionPointContainer, IHostedControl
	{
		private readonly ConnectionPoint<_DCommandBarsEvents> events;
		private readonly List<Ribbon> ribbons = new List<Ribbon>();
		private Control site, attachedTo;
		private ImageManagerIcons icons;
		private Status statusBar;
		private XTPVisualTheme visualTheme;
		private XTPScaleMode scaleMode;
		private bool rightToLeft, allCaps, allowFrameTransparency;

		internal readonly Options options;
		internal readonly Paint paintManager;

		public CommandBars()
		{
			events = new ConnectionPoint<_DCommandBarsEvents>(this);
			icons = new Icons(this);
			options = new Options(this);
			paintManager = new Paint(this);
		}

		// The form (or other control) that holds the host: the ribbon and the status bar go on it.
		internal Control Container
		{
			get { return site != null ? site.Parent : null; }
		}

		internal Icons IconSet
		{
			get { return icons as Icons; }
		}

		internal bool AllCaps
		{
			get { return allCaps; }
		}

		public void SetClientSite(Control site)
		{
			this.site = site;
			site.Visible = false;
			site.ParentChanged += delegate { AttachViews(); };
			site.EnabledChanged += delegate { AttachViews(); };
			AttachViews();
		}

		public void Close()
		{
			// Closed with its form, which disposes the ribbon and the status bar with its other controls: leave them be.
			if (attachedTo != null && (attachedTo.Disposing || attachedTo.IsDisposed))
				return;
			DeleteAll();
			if (statusBar != null)
			{
				statusBar.RemoveAll();
				statusBar.Window.Dispose();
				statusBar = null;
			}
		}

		// Puts a view of the control (the panel of a ribbon bar, the status bar) on the container, enabled as the host.
		internal void Attach(Control view)
		{
			if (site == null)
				return;
			if (Container != null && view.Parent != Container)
			{
				attachedTo = Container;
				Container.Controls.Add(view);
			}
			view.Enabled = site.Enabled;
		}

		private void AttachViews()
		{
			foreach (Ribbon ribbon in ribbons)
				Attach(ribbon.Panel);
			if (statusBar != null)
				Attach(statusBar.Window);
		}

		// The bounds of a view in the client coordinates of the container.
		internal Rectangle ToContainer(Control view)
		{
			Rectangle bounds = view.Bounds;
			for (Control parent = view.Parent; parent != null && parent != Container; parent = parent.Parent)
				bounds.Offset(parent.Left, parent.Top);
			return bounds;
		}

		// Lays out and repaints what shows icons, fonts or metrics.
		internal void Relayout()
		{
			foreach (Ribbon ribbon in ribbons)
				ribbon.Relayout();
			if (statusBar != null)
				statusBar.Relayout();
		}

		internal void FireExecute(CommandBarControl control)
		{
			foreach (_DCommandBarsEvents sink in events.Sinks)
				sink.Execute(control);
		}

		internal void FireInitCommandsPopup(CommandBar commandBar)
		{
			foreach (_DCommandBarsEvents sink in events.Sinks)
				sink.InitCommandsPopup(commandBar);
		}

		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
		{
			throw new NotImplementedException();
		}

		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
		{
			if (riid != typeof(_DCommandBarsEvents).GUID)
				throw new COMException("No connection point for this interface.", unchecked((int)0x80040200));
			ppCP = events;
		}

		public XTPVisualTheme VisualTheme
		{
			get { return visualTheme; }
			set { visualTheme = value; }
		}

		public ImageManagerIcons Icons
		{
			get { return icons; }
			set { icons = value; Relayout(); }
		}

		public XTPScaleMode ScaleMode
		{
			get { return scaleMode; }
			set { scaleMode = value; }
		}

		public bool RightToLeft
		{
			get { return rightToLeft; }
			set { rightToLeft = value; }
		}

		public bool IsAllCaps
		{
			get { return allCaps; }
			set { SetAllCaps(value); }
		}

		public bool IsAllowFrameTransparency
		{
			get { return allowFrameTransparency; }
			set { allowFrameTransparency = value; }
		}

		public CommandBarsOptions Options
		{
			get { return options; }
		}

		public StatusBar StatusBar
		{
			get
			{
				if (statusBar == null)
				{
					statusBar = new Status(this);
					Attach(statusBar.Window);
				}
				return statusBar;
			}
		}

		public PaintManager PaintManager
		{
			get { return paintManager; }
		}

		public RibbonBar AddRibbonBar(string Name)
		{
			Ribbon ribbon = new Ribbon(this, Name);
			ribbons.Add(ribbon);
			Attach(ribbon.Panel);
			ribbon.Relayout();
			return ribbon;
		}

		public void DeleteAll()
		{
			foreach (Ribbon ribbon in ribbons)
				ribbon.Delete();
			ribbons.Clear();
		}

		public CommandBarControl FindControl(object Type, object Id, object Visible, object Recursive)
		{
			foreach (Ribbon ribbon in ribbons)
			{
				CommandBarControl control = ribbon.FindControl(Type, Id, Visible, Recursive);
				if (control != null)
					return control;
			}
			return null;
		}

		// The window frame stays the form's own here: there is no themed frame to draw.
		public void EnableOffice2007Frame(bool Enable)
		{
		}

		public void SetAllCaps(bool AllCaps)
		{
			allCaps = AllCaps;
			Relayout();
		}

		public void AllowFrameTransparency(bool Allow)
		{
			allowFrameTransparency = Allow;
		}

		// Members of the control that the program does not use.
		public IEnumerator GetEnumerator() { throw new NotImplementedException(); }
		public bool ReCreateReparented { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
		public int Count { get { throw new NotImplementedException(); } }
		public CommandBar this[int Index] { get { throw new NotImplementedException(); } }
		public MenuBar ActiveMenuBar { get { throw new NotImplementedException(); } }
		public KeyBindings KeyBindings { get { throw new NotImplementedException(); } }
		public TabWorkspace TabWorkspace { get { throw new NotImplementedException(); } }
		public MessageBar MessageBar { get { throw new NotImplementedException(); } }
		public CommandBarControls DesignerControls { get { throw new NotImplementedException(); } }
		public CommandBarsGlobalSettings GlobalSettings { get { throw new NotImplementedException(); } }
		public CommandBarControl CustomizedControl { get { throw new NotImplementedException(); } }
		public ToolTipContext ToolTipContext { get { throw new NotImplementedException(); } }
		public bool TrackingMode { get { throw new NotImplementedException(); } }
		public CommandBar FocusedCommandBar { get { throw new NotImplementedException(); } }
		public CommandBarActions Actions { get { throw new NotImplementedException(); } }
		public CommandBarsContextMenus ContextMenus { get { throw new NotImplementedException(); } }
		public RecentFileList RecentFileList { get { throw new NotImplementedException(); } }
		public CommandBar Add(string Name, XTPBarPosition Position) { throw new NotImplementedException(); }
		public CommandBar AddMenuBar(string Name) { throw new NotImplementedException(); }
		public TabToolBar AddTabToolBar(string Name) { throw new NotImplementedException(); }
		public MiniToolBar AddMiniToolBar(string Name) { throw new NotImplementedException(); }
		public DialogBar AddDialogBar(string Name, XTPBarPosition Position) { throw new NotImplementedException(); }
		public void AddCustomBar(CommandBar CommandBar, string Name, XTPBarPosition Position) { throw new NotImplementedException(); }
		public void DockToolBar(CommandBar ToolBar, int x, int y, XTPBarPosition Position) { throw new NotImplementedException(); }
		public CommandBarControl CreateCommandBarControl(string ClassName) { throw new NotImplementedException(); }
		public CommandBar CreateCommandBar(string ClassName) { throw new NotImplementedException(); }
		public CommandBarGalleryItems CreateGalleryItems(int Id) { throw new NotImplementedException(); }
		public void AddImageList(object ImageList) { throw new NotImplementedException(); }
		public void AddIconHandle(int hIcon, int Command, int ImageState, bool Alpha) { throw new NotImplementedException(); }
		public void AttachToWindow(int hWnd) { throw new NotImplementedException(); }
		public void SetMDIClient(int hWnd) { throw new NotImplementedException(); }
		public void RecalcLayout() { throw new NotImplementedException(); }
		public void GetClientRect(out int Left, out int Top, out int Right, out int Bottom) { throw new NotImplementedException(); }
		public void MoveAlignedControl(object Control, out int Left, out int Top, out int Right, out int Bottom) { throw new NotImplementedException(); }
		public void ClosePopups() { throw new NotImplementedException(); }
		public int ContextHelp() { throw new NotImplementedException(); }
		public void OLEDrag() { throw new NotImplementedException(); }
		public object GetDispatch() { throw new NotImplementedException(); }
		public void EnableActions() { throw new NotImplementedException(); }
		public void EnableCustomization(bool Enable) { throw new NotImplementedException(); }
		public void ShowCustomizeDialog(int ActiveTab) { throw new NotImplementedException(); }
		public void EnableDefaultResetCustomizedToolbarChoice(bool Enable, bool DefaultYes) { throw new NotImplementedException(); }
		public void EnableToolbarComposition(bool Enable) { throw new NotImplementedException(); }
		public void EnableOffice2007FrameHandle(int hWnd) { throw new NotImplementedException(); }
		public void DisableOffice2007FrameHandle(int hWnd) { throw new NotImplementedException(); }
		public bool SetOfficeSetBackImage(XTPBackImage BackImage) { throw new NotImplementedException(); }
		public TabWorkspace ShowTabWorkspace(bool Show) { throw new NotImplementedException(); }
		public void SetSpecialColor(XTPColorManagerColor Index, uint Color) { throw new NotImplementedException(); }
		public uint GetSpecialColor(XTPColorManagerColor Index) { throw new NotImplementedException(); }
		public void LoadStateFromString(string Profile, bool RestoreControls, bool RestoreOptions, bool Silent) { throw new NotImplementedException(); }
		public string SaveStateToString(bool SaveControls, bool SaveOnlyCustomized, bool SaveOptions) { throw new NotImplementedException(); }
		public void LoadStateFromXMLString(string Profile, string State, StateOptions Options) { throw new NotImplementedException(); }
		public string SaveStateToXMLString(string Profile, StateOptions Options) { throw new NotImplementedException(); }
		public StateOptions CreateStateOptions() { throw new NotImplementedException(); }
		public void DoPropExchange(PropExchange pPX, StateOptions Options) { throw new NotImplementedException(); }
		public void SaveCommandBars(object RegistryKey, object AppName, object Section) { throw new NotImplementedException(); }
		public void LoadCommandBars(object RegistryKey, object AppName, object Section) { throw new NotImplementedException(); }
		public void LoadDesignerBars(object FileNameOrResource, object Instance) { throw new NotImplementedException(); }
		public void AboutBox() { throw new NotImplementedException(); }
	}

	// The settings shared by all command bars of the process; CommandBarsGlobalSettingsClass (002) creates it by CLSID.
	[Guid("3946CA15-0161-4DE9-9FC6-0A306B24704C"), ClassInterface(ClassInterfaceType.None)]
	public class GlobalSettings : ICommandBarsGlobalSettings
	{
		private static readonly StyleImages resourceImages = new StyleImages();

		public ResourceImages ResourceImages
		{
			get { return resourceImages; }
		}

		public PropExchange CreatePropExchange() { throw new NotImplementedException(); }
	}

	// The resource images (a style file beside the program): the file's data when there is one, else none.
	[ClassInterface(ClassInterfaceType.None)]
	public class StyleImages : ResourceImages
	{
		private byte[] data;

		public void LoadFromFile(string Path, string FileName)
		{
			string file = System.IO.Path.Combine(Path, FileName);
			if (File.Exists(file))
				data = File.ReadAllBytes(file);
		}
	}

	// The icons by command id, from bitmap handles. A handle of 0 (a picture Mono could not give a handle) adds nothing;
	// so does any handle off Windows: there a bitmap's handle is a pointer to a GDI+ object that does not fit the 32-bit
	// handle, and libgdiplus crashes the process on a number that is not one.
	[ClassInterface(ClassInterfaceType.None)]
	public class Icons : ImageManagerIcons
	{
		private readonly CommandBars owner;
		private readonly Dictionary<int, Image> images = new Dictionary<int, Image>();
		private readonly Dictionary<string, Image> sized = new Dictionary<string, Image>();

		internal Icons(CommandBars owner)
		{
			this.owner = owner;
		}

		public void RemoveAll()
		{
			foreach (Image image in images.Values)
				image.Dispose();
			foreach (Image image in sized.Values)
				image.Dispose();
			images.Clear();
			sized.Clear();
			owner.Relayout();
		}

		public void AddBitmap(int hBmp, int Command, XTPImageState ImageState, bool Alpha)
		{
			if (hBmp == 0 || Environment.OSVersion.Platform != PlatformID.Win32NT)
				return;
			Image image;
			try
			{
				image = Image.FromHbitmap(new IntPtr(hBmp));
			}
			catch (Exception)
			{
				return;
			}
			Image old;
			if (images.TryGetValue(Command, out old))
				old.Dispose();
			images[Command] = image;
			foreach (string key in new List<string>(sized.Keys))
			{
				if (key.StartsWith(Command + ":"))
				{
					sized[key].Dispose();
					sized.Remove(key);
				}
			}
			owner.Relayout();
		}

		// The icon of the id at the size (its own size for Size.Empty), or null when there is none.
		internal Image Get(int id, Size size)
		{
			Image image;
			if (!images.TryGetValue(id, out image))
				return null;
			if (size.IsEmpty || image.Size == size)
				return image;
			string key = id + ":" + size.Width + "x" + size.Height;
			Image result;
			if (!sized.TryGetValue(key, out result))
			{
				result = new Bitmap(image, size);
				sized[key] = result;
			}
			return result;
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class Paint : PaintManager
	{
		private readonly CommandBars owner;
		private bool autoResizeIcons, clearTypeTextQuality;

		internal Paint(CommandBars owner)
		{
			this.owner = owner;
		}

		public bool AutoResizeIcons
		{
			get { return autoResizeIcons; }
			set { autoResizeIcons = value; }
		}

		public bool ClearTypeTextQuality
		{
			get { return clearTypeTextQuality; }
			set { clearTypeTextQuality = value; }
		}

		public void RefreshMetrics()
		{
			owner.Relayout();
		}
	}

	[ClassInterface(ClassInterfaceType.None)]
	public class Options : CommandBarsOptions
	{
		private readonly CommandBars owner;
		private readonly OleFont font = new OleFont();
		private Size largeIconSize = new Size(32, 32), smallIconSize = new Size(16, 16);
		private bool scaleGalleryItems, scaleToolbarIcons, showExpandButtonAlways;
		private XTPKeyboardCuesShow keyboardCuesShow;
		private XTPKeyboardCuesUse keyboardCuesUse;

		internal Options(CommandBars owner)
		{
			this.owner = owner;
			font.FontChanged += delegate { owner.Relayout(); };
		}

		internal Size LargeIconSize
		{
			get { return largeIconSize; }
		}

		internal Size SmallIconSize
		{
			get { return smallIconSize; }
		}

		internal OleFont OleFont
		{
			get { return font; }
		}

		public void SetIconSize(bool LargeIcons, int cx, int cy)
		{
			if (LargeIcons)
				largeIconSize = new Size(cx, cy);
			else
				smallIconSize = new Size(cx, cy);
			owner.Relayout();
		}

		public void SetDPIScallingOptions(bool bScaleGalleryItems, bool bScaleToolbarIcons)
		{
			scaleGalleryItems = bScaleGalleryItems;
			scaleToolbarIcons = bScaleToolbarIcons;
		}

		public XTPKeyboardCuesShow KeyboardCuesShow
		{
			get { return keyboardCuesShow; }
			set { keyboardCuesShow = value; }
		}

		public XTPKeyboardCuesUse KeyboardCuesUse
		{
			get { return keyboardCuesUse; }
			set { keyboardCuesUse = value; }
		}

		public bool ShowExpandButtonAlways
		{
			get { return showExpandButtonAlways; }
			set { showExpandButtonAlways = value; }
		}

		public stdole.StdFont Font
		{
			get { return font; }
		}

		// Members of the options that the program does not use.
		public int GetIconWidth(bool LargeIcons) { throw new NotImplementedException(); }
		public int GetIconHeight(bool LargeIcons) { throw new NotImplementedException(); }
		public void AddHiddenCommand(int Command) { throw new NotImplementedException(); }
		public void SetPopupIconSize(int cx, int cy) { throw new NotImplementedException(); }
		public int GetPopupIconWidth() { throw new NotImplementedException(); }
		public int GetPopupIconHeight() { throw new NotImplementedException(); }
		public void RemoveHiddenCommands() { throw new NotImplementedException(); }
		public bool IsDPIScallingEnabled() { throw new NotImplementedException(); }
	}

	// An OLE font (stdole.StdFont) that says when it changes; ToFont gives the font to draw with.
	[ClassInterface(ClassInterfaceType.None)]
	public class OleFont : stdole.StdFont
	{
		private string name = Control.DefaultFont.Name;
		private decimal size = 9;
		private bool bold, italic, underline, strikethrough;
		private short weight = 400, charset = 1;

		public event stdole.FontEvents_FontChangedEventHandler FontChanged;

		private void Changed(string propertyName)
		{
			stdole.FontEvents_FontChangedEventHandler handler = FontChanged;
			if (handler != null)
				handler(propertyName);
		}

		internal Font ToFont()
		{
			FontStyle style = FontStyle.Regular;
			if (bold) style |= FontStyle.Bold;
			if (italic) style |= FontStyle.Italic;
			if (underline) style |= FontStyle.Underline;
			if (strikethrough) style |= FontStyle.Strikeout;
			return new Font(name, (float)(size > 0 ? size : 1), style);
		}

		public string Name
		{
			get { return name; }
			set { name = value; Changed("Name"); }
		}

		public decimal Size
		{
			get { return size; }
			set { size = value; Changed("Size"); }
		}

		public bool Bold
		{
			get { return bold; }
			set { bold = value; weight = (short)(value ? 700 : 400); Changed("Bold"); }
		}

		public bool Italic
		{
			get { return italic; }
			set { italic = value; Changed("Italic"); }
		}

		public bool Underline
		{
			get { return underline; }
			set { underline = value; Changed("Underline"); }
		}

		public bool Strikethrough
		{
			get { return strikethrough; }
			set { strikethrough = value; Changed("Strikethrough"); }
		}

		public short Weight
		{
			get { return weight; }
			set { weight = value; bold = value >= 600; Changed("Weight"); }
		}

		public short Charset
		{
			get { return charset; }
			set { charset = value; Changed("Charset"); }
		}
	}
}
