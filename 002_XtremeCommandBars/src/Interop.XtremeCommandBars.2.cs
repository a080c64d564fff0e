namespace XtremeCommandBars {
    [System.Runtime.InteropServices.GuidAttribute("64234DFF-A6AC-46F6-A791-69522EC9F482")]
    public enum XTPSliderCommand {
        XTP_SB_LINELEFT = 0,
        XTP_SB_LINERIGHT = 1,
        XTP_SB_PAGELEFT = 2,
        XTP_SB_PAGERIGHT = 3,
        XTP_SB_THUMBTRACK = 5,
        XTP_SB_LEFT = 6,
        XTP_SB_RIGHT = 7,
        XTP_SB_ENDSCROLL = 8,
    }

    [System.Runtime.InteropServices.GuidAttribute("AAADAA3A-5DA5-48E6-AA90-433DF9926E69")]
    public enum XTPStatusPaneStyle {
        SBPS_NOBORDERS = 256,
        SBPS_DISABLED = 67108864,
        SBPS_STRETCH = 134217728,
    }

    [System.Runtime.InteropServices.GuidAttribute("DEF6C7D4-A6AC-46F6-A791-69522EC9F482")]
    public enum XTPTabAppearanceStyle {
        xtpTabAppearancePropertyPage = 0,
        xtpTabAppearancePropertyPageSelected = 1,
        xtpTabAppearancePropertyPageFlat = 2,
        xtpTabAppearancePropertyPage2003 = 3,
        xtpTabAppearanceStateButtons = 4,
        xtpTabAppearanceFlat = 6,
        xtpTabThemeExcel2003 = 7,
        xtpTabAppearanceVisio = 8,
        xtpTabAppearancePropertyPage2007 = 10,
        xtpTabAppearancePropertyPageAccess2007 = 11,
        xtpTabThemeVisualStudio2003 = 5,
        xtpTabThemeVisualStudio2005 = 9,
        xtpTabThemeVisualStudio2010 = 12,
        xtpTabThemeVisualStudio2012 = 13,
        xtpTabThemeVisualStudio2015 = 15,
        xtpTabThemeOffice2013 = 14,
        xtpTabAppearanceVisualStudio = 5,
        xtpTabAppearanceVisualStudio2003 = 5,
        xtpTabAppearanceVisualStudio2005 = 9,
        xtpTabAppearanceVisualStudio2010 = 12,
        xtpTabAppearanceVisualStudio2012 = 13,
        xtpTabAppearanceVisualStudio2015 = 15,
        xtpTabAppearanceExcel = 7,
    }

    [System.Runtime.InteropServices.GuidAttribute("3333C7D4-A6AC-46F6-A791-69522EC9F482")]
    public enum XTPTabClientFrame {
        xtpTabFrameBorder = 0,
        xtpTabFrameSingleLine = 1,
        xtpTabFrameNone = 2,
    }

    [System.Runtime.InteropServices.GuidAttribute("FFF1C7D4-A6AC-46F6-A791-69522EC9F482")]
    public enum XTPTabColorStyle {
        xtpTabColorDefault = 1,
        xtpTabColorOffice2003 = 4,
        xtpTabColorWinNative = 8,
        xtpTabColorResource = 32,
        xtpTabColorOffice2007Access = 128,
        xtpTabColorVisualStudio2003 = 2,
        xtpTabColorVisualStudio2005 = 16,
        xtpTabColorVisualStudio2008 = 64,
        xtpTabColorVisualStudio2010 = 256,
        xtpTabColorVisualStudio2012 = 512,
        xtpTabColorVisualStudio2012Dark = 1024,
        xtpTabColorOffice2013 = 2048,
        xtpTabColorVisualStudio2015 = 4096,
        xtpTabColorAll = 65535,
        xtpTabColorVisualStudio = 2,
        xtpTabColorWinXP = 8,
        xtpTabColorWhidbey = 16,
        xtpTabColorAccess2007 = 128,
        xtpTabColorOffice2007 = 32,
    }

    [System.Runtime.InteropServices.GuidAttribute("9EADBCD4-A6AC-46F6-A791-69522EC9F482")]
    public enum XTPTabDrawTextFormat {
        xtpTabDrawTextLeft = 0,
        xtpTabDrawTextCenter = 1,
        xtpTabDrawTextRight = 2,
        xtpTabDrawTextVCenter = 4,
    }

    [System.Runtime.InteropServices.GuidAttribute("BCAAC7D4-A6AC-46F6-A791-69522EC9F482")]
    public enum XTPTabLayoutStyle {
        xtpTabLayoutAutoSize = 0,
        xtpTabLayoutSizeToFit = 1,
        xtpTabLayoutFixed = 2,
        xtpTabLayoutCompressed = 3,
        xtpTabLayoutMultiRow = 4,
        xtpTabLayoutRotated = 5,
    }

    [System.Runtime.InteropServices.GuidAttribute("DDCDC7D4-A6AC-4623-A691-69523EC9F428")]
    public enum XTPTabOneNoteColor {
        xtpTabColorBlue = 0x1000000,
        xtpTabColorYellow = 0x1000001,
        xtpTabColorGreen = 0x1000002,
        xtpTabColorRed = 0x1000003,
        xtpTabColorPurple = 0x1000004,
        xtpTabColorCyan = 0x1000005,
        xtpTabColorOrange = 0x1000006,
        xtpTabColorMagenta = 0x1000007,
    }

    [System.Runtime.InteropServices.GuidAttribute("ABCDC7D4-A6AC-46F6-A791-69522EC9F482")]
    public enum XTPTabPosition {
        xtpTabPositionTop = 0,
        xtpTabPositionLeft = 1,
        xtpTabPositionBottom = 2,
        xtpTabPositionRight = 3,
    }

    [System.Runtime.InteropServices.GuidAttribute("98ABC7D4-A6AC-46F6-A791-69522EC9F482")]
    public enum XTPTabToolTipBehaviour {
        xtpTabToolTipNever = 0,
        xtpTabToolTipAlways = 1,
        xtpTabToolTipShrinkedOnly = 2,
    }

    [System.Runtime.InteropServices.GuidAttribute("ADBFC7D4-A6AC-46F6-A791-FF522EC9F482")]
    public enum XTPTextAlignment {
        xtpAlignmentLeft = 0,
        xtpAlignmentCenter = 1,
        xtpAlignmentRight = 2,
        xtpAlignCenter = 1,
        xtpAlignRight = 2,
    }

    [System.Runtime.InteropServices.GuidAttribute("43AB566B-5DA5-48E6-AA90-433DF9926E69")]
    public enum XTPToolBarFlags {
        xtpFlagAlignTop = 1,
        xtpFlagAlignBottom = 2,
        xtpFlagAlignLeft = 4,
        xtpFlagAlignRight = 8,
        xtpFlagAlignAny = 15,
        xtpFlagFloating = 16,
        xtpFlagHideWrap = 32,
        xtpFlagStretched = 64,
        xtpFlagStretchedShared = 1048576,
        xtpFlagSmartLayout = 2097152,
    }

    [System.Runtime.InteropServices.GuidAttribute("1348923A-5DA5-48E6-AA90-433DF9926E69")]
    public enum XTPToolTipIcon {
        xtpToolTipIconNone = 0,
        xtpToolTipIconInfo = 1,
        xtpToolTipIconWarning = 2,
        xtpToolTipIconError = 3,
    }

    [System.Runtime.InteropServices.GuidAttribute("1238923A-5DA5-48E6-AA90-433DF9926E69")]
    public enum XTPToolTipStyle {
        xtpToolTipStandard = 0,
        xtpToolTipBalloon = 1,
        xtpToolTipOffice = 2,
        xtpToolTipRTF = 3,
        xtpToolTipLuna = 4,
        xtpToolTipResource = 5,
        xtpToolTipHTML = 6,
        xtpToolTipMarkup = 7,
        xtpToolTipOffice2013 = 8,
    }

    [System.Runtime.InteropServices.GuidAttribute("BACDAA3A-5DA5-48E6-AA90-433DF9926E69")]
    public enum XTPTrackPopupFlags {
        TPM_RETURNCMD = 256,
        TPM_RIGHTBUTTON = 2,
        TPM_RIGHTALIGN = 8,
        TPM_RECURSE = 1,
    }

    [System.Runtime.InteropServices.GuidAttribute("BFAB566B-5DA5-48E6-AA90-854969926E69")]
    public enum XTPVisualTheme {
        xtpThemeOffice2000 = 0,
        xtpThemeOfficeXP = 1,
        xtpThemeOffice2003 = 2,
        xtpThemeNativeWinXP = 3,
        xtpThemeWhidbey = 4,
        xtpThemeResource = 5,
        xtpThemeRibbon = 6,
        xtpThemeVisualStudio2008 = 7,
        xtpThemeVisualStudio6 = 8,
        xtpThemeVisualStudio2010 = 9,
        xtpThemeOffice2013 = 12,
        xtpThemeVisualStudio2012 = 13,
        xtpThemeVisualStudio2012Light = 14,
        xtpThemeVisualStudio2012Dark = 15,
        xtpThemeVisualStudio2015 = 16,
        xtpThemeVisualStudio2015Light = 17,
        xtpThemeVisualStudio2015Dark = 18,
    }

    [System.Runtime.InteropServices.GuidAttribute("BBCAAA3A-5DA5-48E6-AA90-433DF9926E69")]
    public enum XTPWorkspaceButtons {
        xtpWorkspaceHideArrows = 1,
        xtpWorkspaceHideClose = 2,
        xtpWorkspaceHideAll = 3,
        xtpWorkspaceShowActiveFiles = 4,
        xtpWorkspaceHideArrowsAlways = 9,
        xtpWorkspaceShowCloseTab = 16,
        xtpWorkspaceShowCloseSelectedTab = 32,
    }

    [System.Runtime.InteropServices.GuidAttribute("111D4331-A3F1-440B-A8BB-2C4FC8DE131A")]
    public enum XTPWorkspaceCommand {
        XTP_ID_WORKSPACE_MOVEPREVIOUS = 9155,
        XTP_ID_WORKSPACE_MOVENEXT = 9156,
        XTP_ID_WORKSPACE_NEWHORIZONTAL = 9157,
        XTP_ID_WORKSPACE_NEWVERTICAL = 9158,
    }

    [System.Runtime.InteropServices.GuidAttribute("567AAA3A-5DA5-48E6-AA90-433DF9926E69")]
    public enum XTPWorkspaceNewTabPosition {
        xtpWorkspaceNewTabRightMost = 0,
        xtpWorkspaceNewTabLeftMost = 1,
        xtpWorkspaceNewTabNextToActive = 2,
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("B85FAAA3-8BC5-4677-9999-0A29B44F3B23")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface XtremePrintPreviewOptions {
        
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        string Title {
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("D0CD337C-ED8F-4CE1-9E36-403876BEE557")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface XtremePrinterInfo {
        
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        string DeviceName {
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        string DriverName {
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        string PortName {
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("56737751-7F27-46D2-91A1-0442FD6DA0DD")]
    [System.Reflection.DefaultMemberAttribute("Value")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageButton {
        
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AboutBox();
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("5677BE9B-8784-4B18-976D-F889C1F8B1E9")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageButtonEvents {
        
        [System.Runtime.InteropServices.DispIdAttribute(-600)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Click();

        [System.Runtime.InteropServices.DispIdAttribute(-605)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseDown(
            short Button, 
            short Shift, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

        [System.Runtime.InteropServices.DispIdAttribute(-606)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseMove(
            short Button, 
            short Shift, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

        [System.Runtime.InteropServices.DispIdAttribute(-607)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseUp(
            short Button, 
            short Shift, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

        [System.Runtime.InteropServices.DispIdAttribute(-602)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void KeyDown(
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyCode, 
            short Shift);

        [System.Runtime.InteropServices.DispIdAttribute(-603)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void KeyPress(
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyAscii);

        [System.Runtime.InteropServices.DispIdAttribute(-604)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void KeyUp(
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyCode, 
            short Shift);

        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void DropDown();

        [System.Runtime.InteropServices.DispIdAttribute(300)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OLEDragOver(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.DataObject Data, 
            [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Effect, 
            short Button, 
            short Shift, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y, 
            short state);

        [System.Runtime.InteropServices.DispIdAttribute(301)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OLEDragDrop(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.DataObject Data, 
            [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Effect, 
            short Button, 
            short Shift, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

        [System.Runtime.InteropServices.DispIdAttribute(10001000)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReCreated();
    }

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_ClickEventHandler();

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_DropDownEventHandler();

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_MouseDownEventHandler(
        short Button, 
        short Shift, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_MouseMoveEventHandler(
        short Button, 
        short Shift, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_MouseUpEventHandler(
        short Button, 
        short Shift, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_KeyDownEventHandler(
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyCode, 
        short Shift);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_KeyPressEventHandler(
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyAscii);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_KeyUpEventHandler(
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyCode, 
        short Shift);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_OLEDragOverEventHandler(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.DataObject Data, 
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Effect, 
        short Button, 
        short Shift, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y, 
        short state);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_OLEDragDropEventHandler(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.DataObject Data, 
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Effect, 
        short Button, 
        short Shift, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_ReCreatedEventHandler();

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("01AFA23A-E970-416D-838B-AFF30EDC1D51")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageListBox {
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        XtremeCommandBars.XTPVisualTheme VisualTheme {
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        [System.Runtime.InteropServices.DispIdAttribute(18)]
        bool ShowScrollBarAlways {
            [System.Runtime.InteropServices.DispIdAttribute(18)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(18)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        [System.Runtime.InteropServices.DispIdAttribute(10002000)]
        bool ReCreateReparented {
            [System.Runtime.InteropServices.DispIdAttribute(10002000)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(10002000)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        [System.Runtime.InteropServices.DispIdAttribute(1)]
        XtremeCommandBars.CommandBarGalleryItems Items {
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }

        [System.Runtime.InteropServices.DispIdAttribute(2)]
        XtremeCommandBars.CommandBarGallery Gallery {
            [System.Runtime.InteropServices.DispIdAttribute(2)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }

        [System.Runtime.InteropServices.DispIdAttribute(3)]
        XtremeCommandBars.ImageManagerIcons Icons {
            [System.Runtime.InteropServices.DispIdAttribute(3)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }

        [System.Runtime.InteropServices.DispIdAttribute(14)]
        XtremeCommandBars.ToolTipContext ToolTipContext {
            [System.Runtime.InteropServices.DispIdAttribute(14)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }

        [System.Runtime.InteropServices.DispIdAttribute(16)]
        XtremeCommandBars.PaintManager PaintManager {
            [System.Runtime.InteropServices.DispIdAttribute(16)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CreateRecentFileListItems(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.RecentFileList RecentFileList);
        
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        XtremeCommandBars.CommandBarGalleryItem HitTest(
                        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);
        
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AboutBox();
    }

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("FF56B3BE-A9B6-458C-8DBE-71B544CD06B4")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageListBoxEvents {
        
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ItemClick(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.CommandBarGalleryItem Item);

        [System.Runtime.InteropServices.DispIdAttribute(-605)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseDown(
            short Button, 
            short Shift, 
            int x, 
            int y);

        [System.Runtime.InteropServices.DispIdAttribute(-607)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseUp(
            short Button, 
            short Shift, 
            int x, 
            int y);

        [System.Runtime.InteropServices.DispIdAttribute(10001000)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReCreated();
    }

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageListBoxEvents_ItemClickEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.CommandBarGalleryItem Item);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageListBoxEvents_MouseDownEventHandler(
        short Button, 
        short Shift, 
        int x, 
        int y);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageListBoxEvents_MouseUpEventHandler(
        short Button, 
        short Shift, 
        int x, 
        int y);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageListBoxEvents_ReCreatedEventHandler();

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("0607A23A-E970-416D-838B-AFF30EDC1D51")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageSeparator {
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        bool Vertical {
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        [System.Runtime.InteropServices.DispIdAttribute(6)]
        XtremeCommandBars.XTPBackstageSeparatorControlAppearanceStyle Appearance {
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        [System.Runtime.InteropServices.DispIdAttribute(-518)]
        string MarkupText {
            [System.Runtime.InteropServices.DispIdAttribute(-518)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(-518)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        [System.Runtime.InteropServices.DispIdAttribute(10002000)]
        bool ReCreateReparented {
            [System.Runtime.InteropServices.DispIdAttribute(10002000)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(10002000)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AboutBox();
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("C746B3BE-A9B6-458C-8DBE-71B544CD06B4")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageSeparatorEvents {

        [System.Runtime.InteropServices.DispIdAttribute(10001000)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReCreated();
    }

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageSeparatorEvents_ReCreatedEventHandler();
}
