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
}
