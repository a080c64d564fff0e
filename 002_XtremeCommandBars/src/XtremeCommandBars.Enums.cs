namespace XtremeCommandBars {
    [System.Runtime.InteropServices.GuidAttribute("C5631AC4-8E1C-44DC-AD4E-EFBF04DEE776")]
    public enum XTPScaleMode {
        xtpScaleTwips = 0,
        xtpScalePixel = 1,
    }

    [System.Runtime.InteropServices.GuidAttribute("0340BC87-7238-477F-892E-A1271D5F5CCC")]
    public enum XTPKeyboardCuesShow {
        xtpKeyboardCuesShowNever = 0,
        xtpKeyboardCuesShowAlways = 1,
    }

    [System.Runtime.InteropServices.GuidAttribute("126544C2-6AB5-4471-938F-797B4535288D")]
    public enum XTPKeyboardCuesUse {
        xtpKeyboardCuesUseNone = 0,
        xtpKeyboardCuesUseMenuOnly = 1,
        xtpKeyboardCuesUseAll = 2,
    }

    [System.Runtime.InteropServices.GuidAttribute("12760580-47A5-4858-8B51-D253EB874861")]
    public enum XTPImageState {
        xtpImageNormal = 0,
    }

    [System.Runtime.InteropServices.GuidAttribute("8E369F6C-F3CD-42B2-AA02-E699C9CF4EB4")]
    public enum XTPControlType {
        xtpControlButton = 1,
        xtpControlPopup = 2,
        xtpControlLabel = 3,
        xtpControlCustom = 4,
    }

    [System.Runtime.InteropServices.GuidAttribute("A1EAA577-DD7A-4FD5-80C8-6A0865212D47")]
    public enum XTPButtonStyle {
        xtpButtonIcon = 1,
        xtpButtonIconAndCaption = 2,
        xtpButtonIconAndCaptionBelow = 3,
    }

    [System.Runtime.InteropServices.GuidAttribute("34ED9252-ACF4-4484-A310-E1EE4111AE00")]
    public enum XTPControlFlags {
        xtpFlagWrapRow = 1,
        xtpFlagControlStretched = 2,
    }

    [System.Runtime.InteropServices.GuidAttribute("1F58C25F-EEF8-4D30-A5B7-A27B1CF7D3B0")]
    public enum XTPControlHideFlags {
    }

    [System.Runtime.InteropServices.GuidAttribute("2D437308-D8EB-41CE-BD20-762DB0173EFA")]
    public enum XTPBarPosition {
    }

    [System.Runtime.InteropServices.GuidAttribute("524A1C2D-202F-4B13-B940-73DA992FCC0D")]
    public enum XTPBackImage {
    }

    [System.Runtime.InteropServices.GuidAttribute("BFCCA3FF-A8D1-4496-813C-F6BEC70A187E")]
    public enum XTPColorManagerColor {
    }

    [System.Runtime.InteropServices.GuidAttribute("7A3A56C2-589D-4B8E-9E33-17EA15BC0537")]
    public enum XTPPrintOrientation {
    }

    [System.Runtime.InteropServices.GuidAttribute("25DEEB8A-FD4D-48A3-B183-8806B457D511")]
    public enum XTPBackstageSeparatorControlAppearanceStyle {
    }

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
}
