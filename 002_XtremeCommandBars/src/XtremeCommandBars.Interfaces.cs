using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	[ComImport, Guid("8D067E55-AA05-4D21-828F-40C9339C2657"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DCommandBars : IEnumerable
	{
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();

		[DispId(5)]
		XTPVisualTheme VisualTheme
		{
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(29)]
		ImageManagerIcons Icons
		{
			[DispId(29), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(29), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(30)]
		XTPScaleMode ScaleMode
		{
			[DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(46)]
		bool RightToLeft
		{
			[DispId(46), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(46), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(69)]
		bool IsAllCaps
		{
			[DispId(69), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(69), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(71)]
		bool IsAllowFrameTransparency
		{
			[DispId(71), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(71), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(10002000)]
		bool ReCreateReparented
		{
			[DispId(10002000), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(10002000), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(1)]
		int Count
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(0)]
		CommandBar this[int Index]
		{
			[DispId(0), MethodImpl(MethodImplOptions.InternalCall)]
			[return: MarshalAs(UnmanagedType.Interface)] get;
		}

		[DispId(4)]
		MenuBar ActiveMenuBar
		{
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(10)]
		KeyBindings KeyBindings
		{
			[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(12)]
		CommandBarsOptions Options
		{
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(22)]
		TabWorkspace TabWorkspace
		{
			[DispId(22), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(25)]
		StatusBar StatusBar
		{
			[DispId(25), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(28)]
		MessageBar MessageBar
		{
			[DispId(28), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(27)]
		CommandBarControls DesignerControls
		{
			[DispId(27), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(33)]
		CommandBarsGlobalSettings GlobalSettings
		{
			[DispId(33), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(40)]
		CommandBarControl CustomizedControl
		{
			[DispId(40), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(42)]
		ToolTipContext ToolTipContext
		{
			[DispId(42), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(43)]
		bool TrackingMode
		{
			[DispId(43), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(44)]
		CommandBar FocusedCommandBar
		{
			[DispId(44), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(54)]
		CommandBarActions Actions
		{
			[DispId(54), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(55)]
		PaintManager PaintManager
		{
			[DispId(55), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(61)]
		CommandBarsContextMenus ContextMenus
		{
			[DispId(61), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(64)]
		RecentFileList RecentFileList
		{
			[DispId(64), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(100)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBar Add([MarshalAs(UnmanagedType.BStr)] string Name, XTPBarPosition Position);

		[DispId(101)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBar AddMenuBar([MarshalAs(UnmanagedType.BStr)] string Name);

		[DispId(102)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		TabToolBar AddTabToolBar([MarshalAs(UnmanagedType.BStr)] string Name);

		[DispId(103)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		RibbonBar AddRibbonBar([MarshalAs(UnmanagedType.BStr)] string Name);

		[DispId(104)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		MiniToolBar AddMiniToolBar([MarshalAs(UnmanagedType.BStr)] string Name);

		[DispId(105)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		DialogBar AddDialogBar([MarshalAs(UnmanagedType.BStr)] string Name, XTPBarPosition Position);

		[DispId(106)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddCustomBar([MarshalAs(UnmanagedType.Interface)] CommandBar CommandBar, [MarshalAs(UnmanagedType.BStr)] string Name, XTPBarPosition Position);

		[DispId(107)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DockToolBar([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar, int x, int y, XTPBarPosition Position);

		[DispId(108)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DeleteAll();

		[DispId(109)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarControl CreateCommandBarControl([MarshalAs(UnmanagedType.BStr)] string ClassName);

		[DispId(110)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBar CreateCommandBar([MarshalAs(UnmanagedType.BStr)] string ClassName);

		[DispId(111)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarGalleryItems CreateGalleryItems(int Id);

		[DispId(112)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarControl FindControl([MarshalAs(UnmanagedType.Struct), In, Optional] object Type, [MarshalAs(UnmanagedType.Struct), In, Optional] object Id, [MarshalAs(UnmanagedType.Struct), In, Optional] object Visible, [MarshalAs(UnmanagedType.Struct), In, Optional] object Recursive);

		[DispId(113)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddImageList([MarshalAs(UnmanagedType.Struct)] object ImageList);

		[DispId(114)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddIconHandle([ComAliasName("stdole.OLE_HANDLE")] int hIcon, int Command, int ImageState, bool Alpha);

		[DispId(115)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AttachToWindow([ComAliasName("stdole.OLE_HANDLE")] int hWnd);

		[DispId(116)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetMDIClient([ComAliasName("stdole.OLE_HANDLE")] int hWnd);

		[DispId(117)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void RecalcLayout();

		[DispId(118)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetClientRect(out int Left, out int Top, out int Right, out int Bottom);

		[DispId(119)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void MoveAlignedControl([MarshalAs(UnmanagedType.Struct)] object Control, out int Left, out int Top, out int Right, out int Bottom);

		[DispId(120)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ClosePopups();

		[DispId(121)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int ContextHelp();

		[DispId(122)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OLEDrag();

		[DispId(123)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetDispatch();

		[DispId(124)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableActions();

		[DispId(125)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableCustomization(bool Enable);

		[DispId(126)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ShowCustomizeDialog(int ActiveTab);

		[DispId(127)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableDefaultResetCustomizedToolbarChoice(bool Enable, bool DefaultYes);

		[DispId(128)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableToolbarComposition(bool Enable);

		[DispId(129)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableOffice2007Frame(bool Enable);

		[DispId(130)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableOffice2007FrameHandle([ComAliasName("stdole.OLE_HANDLE")] int hWnd);

		[DispId(131)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DisableOffice2007FrameHandle([ComAliasName("stdole.OLE_HANDLE")] int hWnd);

		[DispId(132)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetAllCaps(bool AllCaps);

		[DispId(133)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AllowFrameTransparency(bool Allow);

		[DispId(134)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool SetOfficeSetBackImage(XTPBackImage BackImage);

		[DispId(135)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		TabWorkspace ShowTabWorkspace(bool Show);

		[DispId(136)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetSpecialColor(XTPColorManagerColor Index, [ComAliasName("stdole.OLE_COLOR")] uint Color);

		[DispId(137)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		uint GetSpecialColor(XTPColorManagerColor Index);

		[DispId(138)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LoadStateFromString([MarshalAs(UnmanagedType.BStr)] string Profile, bool RestoreControls, bool RestoreOptions, bool Silent);

		[DispId(139)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string SaveStateToString(bool SaveControls, bool SaveOnlyCustomized, bool SaveOptions);

		[DispId(140)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LoadStateFromXMLString([MarshalAs(UnmanagedType.BStr)] string Profile, [MarshalAs(UnmanagedType.BStr)] string State, [MarshalAs(UnmanagedType.Interface)] StateOptions Options);

		[DispId(141)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string SaveStateToXMLString([MarshalAs(UnmanagedType.BStr)] string Profile, [MarshalAs(UnmanagedType.Interface)] StateOptions Options);

		[DispId(142)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StateOptions CreateStateOptions();

		[DispId(143)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DoPropExchange([MarshalAs(UnmanagedType.Interface)] PropExchange pPX, [MarshalAs(UnmanagedType.Interface)] StateOptions Options);

		[DispId(144)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SaveCommandBars([MarshalAs(UnmanagedType.Struct), In, Optional] object RegistryKey, [MarshalAs(UnmanagedType.Struct), In, Optional] object AppName, [MarshalAs(UnmanagedType.Struct), In, Optional] object Section);

		[DispId(145)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LoadCommandBars([MarshalAs(UnmanagedType.Struct), In, Optional] object RegistryKey, [MarshalAs(UnmanagedType.Struct), In, Optional] object AppName, [MarshalAs(UnmanagedType.Struct), In, Optional] object Section);

		[DispId(146)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LoadDesignerBars([MarshalAs(UnmanagedType.Struct), In, Optional] object FileNameOrResource, [MarshalAs(UnmanagedType.Struct), In, Optional] object Instance);

		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AboutBox();
	}

	[ComImport, Guid("FE068148-5A29-4FD3-9DB6-B86D1E9F8131"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DCommandBarsEvents
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Execute([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Update([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control);

		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Resize();

		[DispId(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetClientBordersWidth([In, Out] ref int Left, [In, Out] ref int Top, [In, Out] ref int Right, [In, Out] ref int Bottom);

		[DispId(5)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ControlSelected([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control);

		[DispId(6)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void InitCommandsPopup([MarshalAs(UnmanagedType.Interface)] CommandBar CommandBar);

		[DispId(7)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ResizeClient(int Left, int Top, int Right, int Bottom);

		[DispId(8)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SpecialColorChanged();

		[DispId(9)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void RepositionAlignedControls([In, Out] ref int Left, [In, Out] ref int Top, [In, Out] ref int Right, [In, Out] ref int Bottom);

		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Customization([MarshalAs(UnmanagedType.Interface)] CustomizeOptions Options);

		[DispId(11)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ToolBarVisibleChanged([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar);

		[DispId(12)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ControlRButtonUp([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control);

		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationDone();

		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CommandBarKeyDown([MarshalAs(UnmanagedType.Interface)] CommandBar CommandBar, [In, Out] ref int KeyCode, short Shift);

		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ToolBarContextMenu([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar, [MarshalAs(UnmanagedType.Interface)] CommandBar ContextMenu);

		[DispId(16)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void TrackingModeChanged([MarshalAs(UnmanagedType.Interface)] CommandBar CommandBar, bool Mode);

		[DispId(17)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationResetToolBar([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar);

		[DispId(18)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationAddToolBar([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar);

		[DispId(19)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationDeleteToolBar([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar);

		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ControlNotify([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control, int Code, [MarshalAs(UnmanagedType.Struct)] object NotifyData, [MarshalAs(UnmanagedType.Struct), In, Out] ref object Handled);

		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetActiveDocumentID([In, Out] ref int Id);

		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationResetAll();

		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void MessageBarClosed(int Id);

		[DispId(24)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OLEStartDrag([MarshalAs(UnmanagedType.Interface), In, Out] ref DataObject Data, [In, Out] ref int AllowedEffects);

		[DispId(25)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OLECompleteDrag([In, Out] ref int Effect);

		[DispId(10001000)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ReCreated();
	}

	[ComImport, Guid("5FA387C4-2ADA-46B8-B3EE-37749523132D"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DCommandBarsFrame : IEnumerable
	{
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();

		[DispId(5)]
		XTPVisualTheme VisualTheme
		{
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(29)]
		ImageManagerIcons Icons
		{
			[DispId(29), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(29), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(30)]
		XTPScaleMode ScaleMode
		{
			[DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(46)]
		bool RightToLeft
		{
			[DispId(46), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(46), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(10002000)]
		bool ReCreateReparented
		{
			[DispId(10002000), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(10002000), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(1)]
		int Count
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(0)]
		CommandBar this[int Index]
		{
			[DispId(0), MethodImpl(MethodImplOptions.InternalCall)]
			[return: MarshalAs(UnmanagedType.Interface)] get;
		}

		[DispId(4)]
		MenuBar ActiveMenuBar
		{
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(10)]
		KeyBindings KeyBindings
		{
			[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(12)]
		CommandBarsOptions Options
		{
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(22)]
		TabWorkspace TabWorkspace
		{
			[DispId(22), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(25)]
		StatusBar StatusBar
		{
			[DispId(25), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(28)]
		MessageBar MessageBar
		{
			[DispId(28), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(27)]
		CommandBarControls DesignerControls
		{
			[DispId(27), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(33)]
		CommandBarsGlobalSettings GlobalSettings
		{
			[DispId(33), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(40)]
		CommandBarControl CustomizedControl
		{
			[DispId(40), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(42)]
		ToolTipContext ToolTipContext
		{
			[DispId(42), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(43)]
		bool TrackingMode
		{
			[DispId(43), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(44)]
		CommandBar FocusedCommandBar
		{
			[DispId(44), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(54)]
		CommandBarActions Actions
		{
			[DispId(54), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(55)]
		PaintManager PaintManager
		{
			[DispId(55), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(61)]
		CommandBarsContextMenus ContextMenus
		{
			[DispId(61), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(64)]
		RecentFileList RecentFileList
		{
			[DispId(64), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(100)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBar Add([MarshalAs(UnmanagedType.BStr)] string Name, XTPBarPosition Position);

		[DispId(101)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBar AddMenuBar([MarshalAs(UnmanagedType.BStr)] string Name);

		[DispId(102)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		TabToolBar AddTabToolBar([MarshalAs(UnmanagedType.BStr)] string Name);

		[DispId(103)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		RibbonBar AddRibbonBar([MarshalAs(UnmanagedType.BStr)] string Name);

		[DispId(104)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		MiniToolBar AddMiniToolBar([MarshalAs(UnmanagedType.BStr)] string Name);

		[DispId(105)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		DialogBar AddDialogBar([MarshalAs(UnmanagedType.BStr)] string Name, XTPBarPosition Position);

		[DispId(106)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddCustomBar([MarshalAs(UnmanagedType.Interface)] CommandBar CommandBar, [MarshalAs(UnmanagedType.BStr)] string Name, XTPBarPosition Position);

		[DispId(107)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DockToolBar([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar, int x, int y, XTPBarPosition Position);

		[DispId(108)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DeleteAll();

		[DispId(109)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarControl CreateCommandBarControl([MarshalAs(UnmanagedType.BStr)] string ClassName);

		[DispId(110)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBar CreateCommandBar([MarshalAs(UnmanagedType.BStr)] string ClassName);

		[DispId(111)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarGalleryItems CreateGalleryItems(int Id);

		[DispId(112)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarControl FindControl([MarshalAs(UnmanagedType.Struct), In, Optional] object Type, [MarshalAs(UnmanagedType.Struct), In, Optional] object Id, [MarshalAs(UnmanagedType.Struct), In, Optional] object Visible, [MarshalAs(UnmanagedType.Struct), In, Optional] object Recursive);

		[DispId(113)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddImageList([MarshalAs(UnmanagedType.Struct)] object ImageList);

		[DispId(114)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddIconHandle([ComAliasName("stdole.OLE_HANDLE")] int hIcon, int Command, int ImageState, bool Alpha);

		[DispId(115)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AttachToWindow([ComAliasName("stdole.OLE_HANDLE")] int hWnd);

		[DispId(116)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetMDIClient([ComAliasName("stdole.OLE_HANDLE")] int hWnd);

		[DispId(117)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void RecalcLayout();

		[DispId(118)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetClientRect(out int Left, out int Top, out int Right, out int Bottom);

		[DispId(119)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void MoveAlignedControl([MarshalAs(UnmanagedType.Struct)] object Control, out int Left, out int Top, out int Right, out int Bottom);

		[DispId(120)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ClosePopups();

		[DispId(121)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int ContextHelp();

		[DispId(122)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OLEDrag();

		[DispId(123)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object GetDispatch();

		[DispId(124)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableActions();

		[DispId(125)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableCustomization(bool Enable);

		[DispId(126)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ShowCustomizeDialog(int ActiveTab);

		[DispId(129)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableOffice2007Frame(bool Enable);

		[DispId(130)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableOffice2007FrameHandle([ComAliasName("stdole.OLE_HANDLE")] int hWnd);

		[DispId(131)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DisableOffice2007FrameHandle([ComAliasName("stdole.OLE_HANDLE")] int hWnd);

		[DispId(135)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		TabWorkspace ShowTabWorkspace(bool Show);

		[DispId(136)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetSpecialColor(XTPColorManagerColor Index, [ComAliasName("stdole.OLE_COLOR")] uint Color);

		[DispId(137)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		uint GetSpecialColor(XTPColorManagerColor Index);

		[DispId(138)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LoadStateFromString([MarshalAs(UnmanagedType.BStr)] string Profile, bool RestoreControls, bool RestoreOptions, bool Silent);

		[DispId(139)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string SaveStateToString(bool SaveControls, bool SaveOnlyCustomized, bool SaveOptions);

		[DispId(140)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LoadStateFromXMLString([MarshalAs(UnmanagedType.BStr)] string Profile, [MarshalAs(UnmanagedType.BStr)] string State, [MarshalAs(UnmanagedType.Interface)] StateOptions Options);

		[DispId(141)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string SaveStateToXMLString([MarshalAs(UnmanagedType.BStr)] string Profile, [MarshalAs(UnmanagedType.Interface)] StateOptions Options);

		[DispId(142)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StateOptions CreateStateOptions();

		[DispId(143)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DoPropExchange([MarshalAs(UnmanagedType.Interface)] PropExchange pPX, [MarshalAs(UnmanagedType.Interface)] StateOptions Options);

		[DispId(144)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SaveCommandBars([MarshalAs(UnmanagedType.Struct), In, Optional] object RegistryKey, [MarshalAs(UnmanagedType.Struct), In, Optional] object AppName, [MarshalAs(UnmanagedType.Struct), In, Optional] object Section);

		[DispId(145)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LoadCommandBars([MarshalAs(UnmanagedType.Struct), In, Optional] object RegistryKey, [MarshalAs(UnmanagedType.Struct), In, Optional] object AppName, [MarshalAs(UnmanagedType.Struct), In, Optional] object Section);

		[DispId(146)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LoadDesignerBars([MarshalAs(UnmanagedType.Struct), In, Optional] object FileNameOrResource, [MarshalAs(UnmanagedType.Struct), In, Optional] object Instance);

		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AboutBox();
	}

	[ComImport, Guid("02AE9729-CE52-4DC9-A7D3-839F7581A33F"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DCommandBarsFrameEvents
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Execute([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Update([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control);

		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Resize();

		[DispId(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetClientBordersWidth([In, Out] ref int Left, [In, Out] ref int Top, [In, Out] ref int Right, [In, Out] ref int Bottom);

		[DispId(5)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ControlSelected([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control);

		[DispId(6)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void InitCommandsPopup([MarshalAs(UnmanagedType.Interface)] CommandBar CommandBar);

		[DispId(7)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ResizeClient(int Left, int Top, int Right, int Bottom);

		[DispId(8)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SpecialColorChanged();

		[DispId(9)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void RepositionAlignedControls([In, Out] ref int Left, [In, Out] ref int Top, [In, Out] ref int Right, [In, Out] ref int Bottom);

		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Customization([MarshalAs(UnmanagedType.Interface)] CustomizeOptions Options);

		[DispId(11)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ToolBarVisibleChanged([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar);

		[DispId(12)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ControlRButtonUp([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control);

		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationDone();

		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CommandBarKeyDown([MarshalAs(UnmanagedType.Interface)] CommandBar CommandBar, [In, Out] ref int KeyCode, short Shift);

		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ToolBarContextMenu([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar, [MarshalAs(UnmanagedType.Interface)] CommandBar ContextMenu);

		[DispId(16)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void TrackingModeChanged([MarshalAs(UnmanagedType.Interface)] CommandBar CommandBar, bool Mode);

		[DispId(17)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationResetToolBar([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar);

		[DispId(18)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationAddToolBar([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar);

		[DispId(19)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationDeleteToolBar([MarshalAs(UnmanagedType.Interface)] CommandBar ToolBar);

		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ControlNotify([MarshalAs(UnmanagedType.Interface)] CommandBarControl Control, int Code, [MarshalAs(UnmanagedType.Struct)] object NotifyData, [MarshalAs(UnmanagedType.Struct), In, Out] ref object Handled);

		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetActiveDocumentID([In, Out] ref int Id);

		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CustomizationResetAll();

		[DispId(24)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OLEStartDrag([MarshalAs(UnmanagedType.Interface), In, Out] ref DataObject Data, [In, Out] ref int AllowedEffects);

		[DispId(25)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OLECompleteDrag([In, Out] ref int Effect);

		[DispId(10001000)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ReCreated();
	}

	[ComImport, Guid("62F28764-9E60-450D-9F91-1B09149DBDD0"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DImageManager
	{
		[DispId(1)]
		ImageManagerIcons Icons
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool IsAlphaIconsSupported();

		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AboutBox();
	}

	[ComImport, Guid("F8B5A2CA-A85E-453B-B977-73D98F324C3E"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DImageManagerEvents
	{
	}

	[ComImport, Guid("F453CEBD-4500-4B71-A28A-9E2D23C79926"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DPrintPreview
	{
		[DispId(1)]
		string Title
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(2)]
		IPrintView PrintView
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		XTPVisualTheme VisualTheme
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(4)]
		int ZoomState
		{
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(5)]
		bool ToolBarVisible
		{
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(9)]
		CommandBar ToolBar
		{
			[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(10)]
		XTPPrintOrientation Orientation
		{
			[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(12)]
		bool ShowBorder
		{
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(-501), ComAliasName("stdole.OLE_COLOR")]
		uint BackColor
		{
			[DispId(-501), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(-501), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(10002000)]
		bool ReCreateReparented
		{
			[DispId(10002000), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(10002000), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IPrintView CreateMarkupPrintView([MarshalAs(UnmanagedType.BStr)] string MarkupText);

		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IPrintView CreateRichEditPrintView([MarshalAs(UnmanagedType.BStr)] string Text);

		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ShowPrintDialog();

		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void PrintDirect([ComAliasName("stdole.OLE_HANDLE")] int hDC);

		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AboutBox();
	}

	[ComImport, Guid("9F985B8F-403B-41C9-9729-7C965ECCA543"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DPrintPreviewEvents
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CloseClick();

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void PrintClick();

		[DispId(10001000)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ReCreated();
	}

	[ComImport, Guid("9AE1C15D-D6D6-4864-B5F3-15251597F732"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface CommandBar
	{
		[DispId(1)]
		int BarID
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(2)]
		CommandBarControls Controls
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}
	}

	[ComImport, Guid("4A87023C-C74D-41FC-AF8A-32BE9EC38152"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface CommandBarControls : IEnumerable
	{
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();

		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarControl Add(XTPControlType Type, int Id, [MarshalAs(UnmanagedType.BStr)] string Caption);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DeleteAll();
	}

	[ComImport, Guid("FA775D93-0081-43C3-8CBF-A528529689D6"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface CommandBarControl
	{
		[DispId(1)]
		int Id
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(2)]
		string Caption
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		string TooltipText
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(4)]
		bool Enabled
		{
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(5)]
		bool Visible
		{
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(6)]
		bool BeginGroup
		{
			[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(7)]
		string Parameter
		{
			[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(8)]
		XTPButtonStyle Style
		{
			[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(9)]
		XTPControlFlags Flags
		{
			[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(10)]
		int IconId
		{
			[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(11)]
		int Left
		{
			[DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(12)]
		int Width
		{
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}
	}

	[ComImport, Guid("E2A4DD7D-BE0A-4631-84CA-F0EE9D087DA0"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface CommandBarButton
	{
		[DispId(1)]
		int Id
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(2)]
		string Caption
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		string TooltipText
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(4)]
		bool Enabled
		{
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(13)]
		bool Checked
		{
			[DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}
	}

	[ComImport, Guid("D68EFAE0-44B3-487C-8862-1D4ECB49BFC9"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface ICommandBarControlCustom
	{
		[DispId(12)]
		int Width
		{
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(20), ComAliasName("stdole.OLE_HANDLE")]
		int Handle
		{
			[DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}
	}

	[ComImport, Guid("92E4AB92-DA3C-43D3-B659-5579F7C527FE"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface RibbonBar
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableDocking(XTPToolBarFlags Flags);

		[DispId(2)]
		bool AllowQuickAccessCustomization
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		bool ShowQuickAccess
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(4)]
		CommandBarControl ControlQuickAccess
		{
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(5)]
		bool AllowMinimize
		{
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(6)]
		bool Customizable
		{
			[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(7)]
		int MinimumVisibleWidth
		{
			[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(8)]
		TabPaintManager TabPaintManager
		{
			[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(9)]
		RibbonPaintManager RibbonPaintManager
		{
			[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableFrameTheme();

		[DispId(11)]
		int GroupsHeight
		{
			[DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(12)]
		int FontHeight
		{
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarControl FindControl([MarshalAs(UnmanagedType.Struct), In, Optional] object Type, [MarshalAs(UnmanagedType.Struct), In, Optional] object Id, [MarshalAs(UnmanagedType.Struct), In, Optional] object Visible, [MarshalAs(UnmanagedType.Struct), In, Optional] object Recursive);

		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		RibbonGroup FindGroup(int Id);

		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		RibbonTab FindTab(int Id);

		[DispId(16)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		RibbonTab InsertTab(int Index, [MarshalAs(UnmanagedType.BStr)] string Caption);
	}

	[ComImport, Guid("224831F5-BC58-46F5-8B6A-D75A82A48688"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface RibbonTab
	{
		[DispId(1)]
		int Id
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(2)]
		string Caption
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		RibbonGroups Groups
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}
	}

	[ComImport, Guid("BAA4A9BA-8E4E-4D92-925F-2770993E1346"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface RibbonGroups
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		RibbonGroup AddGroup([MarshalAs(UnmanagedType.BStr)] string Caption, int Index);
	}

	[ComImport, Guid("BDF2F2D8-C3BB-4545-9429-BEA7FEB30F81"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface RibbonGroup
	{
		[DispId(8)]
		int Id
		{
			[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(1)]
		string Caption
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(2)]
		bool Visible
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		bool ControlsCentering
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(4)]
		bool ControlsGrouping
		{
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(5)]
		int AllowReduce
		{
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(6)]
		CommandBarPopup ControlGroupPopup
		{
			[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(9)]
		CommandBarControls Controls
		{
			[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(7)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetRect(out int Left, out int Top, out int Right, out int Bottom);
	}

	[ComImport, Guid("63FC2540-2A39-41D8-94A4-43D02B188A34"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface RibbonPaintManager
	{
		[DispId(1)]
		stdole.StdFont CaptionFont
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(2)]
		stdole.StdFont WindowCaptionFont
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}
	}

	[ComImport, Guid("AF83D327-B6BA-4728-B520-4C7C6ABEA87A"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DStatusBarEvents
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void PaneClick([MarshalAs(UnmanagedType.Interface)] StatusBarPane Pane);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SliderCommand([MarshalAs(UnmanagedType.Interface)] StatusBarSliderPane Pane, XTPSliderCommand Command, int Position);
	}

	[ComImport, Guid("526C9904-4ADF-4A3E-8D7D-D71094F2622B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface StatusBar : _DStatusBarEvents_Event
	{
		[DispId(1)]
		bool Visible
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(2)]
		string IdleText
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3), ComAliasName("stdole.OLE_HANDLE")]
		int hWnd
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(4)]
		int MinHeight
		{
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(5)]
		stdole.StdFont Font
		{
			[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(6)]
		int PaneCount
		{
			[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(7), IndexerName("Pane")]
		StatusBarPane this[int Index]
		{
			[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
			[return: MarshalAs(UnmanagedType.Interface)] get;
		}

		[DispId(8)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetAllCaps(bool AllCaps);

		[DispId(9)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void RemoveAll();

		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StatusBarPane AddPane(int Id);

		[DispId(11)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StatusBarSliderPane AddSliderPane(int Id);

		[DispId(12)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StatusBarPane FindPane(int Id);

		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		StatusBarPane HitTest(int x, int y);
	}

	[ComImport, Guid("4748D9E2-B31B-47C0-9EE2-695D5A328390"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface StatusBarPane
	{
		[DispId(2)]
		int Width
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		XTPStatusPaneStyle Style
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(4)]
		int Id
		{
			[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(7)]
		bool Visible
		{
			[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(10), ComAliasName("stdole.OLE_HANDLE")]
		int Handle
		{
			[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(11)]
		string ToolTip
		{
			[DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(20)]
		string Text
		{
			[DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(21)]
		XTPTextAlignment Alignment
		{
			[DispId(21), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(21), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(22)]
		int IconIndex
		{
			[DispId(22), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(22), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(23), ComAliasName("stdole.OLE_COLOR")]
		uint BackgroundColor
		{
			[DispId(23), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(23), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(24)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetPadding(int Left, int Top, int Right, int Bottom);
	}

	[ComImport, Guid("307070FA-B4CC-4911-B276-EF9DD6480910"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface ImageManagerIcons
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void RemoveAll();

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddBitmap([ComAliasName("stdole.OLE_HANDLE")] int hBmp, int Command, XTPImageState ImageState, bool Alpha);
	}

	[ComImport, Guid("F0A1B46C-DAF1-4C35-8633-04CD831C0A21"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface PaintManager
	{
		[DispId(1)]
		bool AutoResizeIcons
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(2)]
		bool ClearTypeTextQuality
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void RefreshMetrics();
	}

	[ComImport, Guid("66C95189-5D5A-4A20-82B5-82026A5EAE12"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface ResourceImages
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void LoadFromFile([MarshalAs(UnmanagedType.BStr)] string Path, [MarshalAs(UnmanagedType.BStr)] string FileName);
	}

	[ComImport, Guid("60EBE14C-68AD-4C4D-AE7E-D4E9C4B22614"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface ITabPaintManager
	{
		[DispId(1)]
		bool ClearTypeTextQuality
		{
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(2)]
		XTPTabAppearanceStyle Appearance
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		stdole.StdFont Font
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}

		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool IsColorSupported(XTPTabColorStyle Color);

		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetIconSize(int cx, int cy);
	}

	[ComImport, Guid("662429D5-39BB-4F60-8791-D6D397961D8C"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface ITabManagerMargin
	{
		[DispId(5)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetRect(int Left, int Top, int Right, int Bottom);
	}

	[ComImport, Guid("55C7461E-F46E-4637-A4A0-F280D64C8B54"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface ITabControlItem
	{
		[DispId(11)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Move(int Index);

		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetRect(out int Left, out int Top, out int Right, out int Bottom);

		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnsureVisible();
	}

	[ComImport, Guid("30DC6993-F7BA-4893-8E10-774A6262935E"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface CommandBarGallery
	{
	}

	[ComImport, Guid("84B03A37-AE07-47FA-B6A3-C623862D98B8"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface CommandBarGalleryItem
	{
	}

	[ComImport, Guid("B18EC0CF-4092-4832-8AF7-E5CA1E5706BF"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface DataObject
	{
	}

	[ComImport, Guid("402E04DB-BA41-4257-A153-68805C1BF89D"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface PropExchange
	{
	}

	[ComImport, Guid("39C88569-B9C2-4C25-B2FA-4DC742A8F102"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface RecentFileList
	{
	}

	[ComImport, Guid("229485BA-C691-466D-906D-FDF1D6FEA4D2"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface MenuBar
	{
	}

	[ComImport, Guid("1B4FD2F5-82F0-4260-8823-5139410B76CD"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface KeyBindings
	{
	}

	[ComImport, Guid("9C3C75BB-1418-4B5A-B26F-C0D1BC366241"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface TabWorkspace
	{
	}

	[ComImport, Guid("DEFD4976-04C4-4573-897A-4091D605FD08"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface MessageBar
	{
	}

	[ComImport, Guid("2556BE8D-AB1E-4AE2-B942-95342836E99F"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface ToolTipContext
	{
	}

	[ComImport, Guid("70182959-DA18-4544-BBB2-7E830B455740"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface CommandBarActions
	{
	}

	[ComImport, Guid("848E0B92-32D1-4297-8DF9-52C67044644D"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface MiniToolBar
	{
	}

	[ComImport, Guid("886062DA-5989-4B73-AC5D-25A76C3607E6"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface TabToolBar
	{
	}

	[ComImport, Guid("F5EFDC34-9A43-40B1-8651-7CFB1A5DE1A4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface StateOptions
	{
	}

	[ComImport, Guid("6CB73FE3-E34E-4B15-AE7C-B05C7185FBCC"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface IPrintView
	{
	}

	[ComImport, Guid("1D62A760-C65B-4FA2-9E0F-E58AC4314D58")]
	public interface CommandBarPopup : ICommandBarPopup
	{
	}

	[ComImport, Guid("3DFA230E-F004-4BB9-807B-8C970B2DDE92")]
	public interface CommandBarsOptions : ICommandBarsOptions
	{
	}

	[ComImport, Guid("E9807B17-8361-4AA4-AF95-78F0D5BD9F08"), CoClass(typeof(CommandBarsGlobalSettingsClass))]
	public interface CommandBarsGlobalSettings : ICommandBarsGlobalSettings
	{
	}

	[ComImport, Guid("E8D6A8DB-C085-41C4-891E-F8FDF8E8568A")]
	public interface TabPaintManager : ITabPaintManager
	{
	}

	[ComImport, Guid("1E0E1ED6-475F-45E1-AF98-EBB550C5F7AD")]
	public interface TabManagerMargin : ITabManagerMargin
	{
	}

	[ComImport, Guid("FE66BA90-DADF-4A13-AC31-7A33201D42D5")]
	public interface TabControlItem : ITabControlItem
	{
	}

	[ComImport, Guid("F9DD08AB-8F9B-4CB0-ADA1-2C8BB82FB519")]
	public interface CustomizeOptions : ICustomizeOptions
	{
	}

	[ComImport, Guid("1EF0E29B-505A-4D99-87FC-95C803A50D59")]
	public interface DialogBar : IDialogBar
	{
	}

	[ComImport, Guid("BA83745B-519E-44C1-9F00-D192F32786E7")]
	public interface FrameShadow : IFrameShadow
	{
	}

	[ComImport, Guid("CDBDBE84-97F9-4FB6-B384-D5C625546FE2")]
	public interface CommandBarsContextMenus : ICommandBarsContextMenus
	{
	}

	[ComImport, Guid("2C35CC1F-5386-4D1B-B2DC-8434DF4FC73F")]
	public interface CommandBarGalleryItems : ICommandBarGalleryItems
	{
	}
}
