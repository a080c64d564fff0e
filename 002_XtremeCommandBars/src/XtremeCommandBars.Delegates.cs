namespace XtremeCommandBars {
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DPrintPreviewEvents_CloseClickEventHandler();

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DPrintPreviewEvents_PrintClickEventHandler();

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DPrintPreviewEvents_ReCreatedEventHandler();

    // Added and removed by _DPrintPreviewEvents_EventProvider through its add_/remove_ methods.
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface _DPrintPreviewEvents_Event {
        void add_CloseClick(_DPrintPreviewEvents_CloseClickEventHandler handler);
        void remove_CloseClick(_DPrintPreviewEvents_CloseClickEventHandler handler);
        void add_PrintClick(_DPrintPreviewEvents_PrintClickEventHandler handler);
        void remove_PrintClick(_DPrintPreviewEvents_PrintClickEventHandler handler);
        void add_ReCreated(_DPrintPreviewEvents_ReCreatedEventHandler handler);
        void remove_ReCreated(_DPrintPreviewEvents_ReCreatedEventHandler handler);
    }

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DStatusBarEvents_PaneClickEventHandler(StatusBarPane Pane);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DStatusBarEvents_SliderCommandEventHandler(StatusBarSliderPane Pane, XTPSliderCommand Command, int Position);

    // The events of _DStatusBarEvents, raised by the status bar itself (StatusBar derives from this interface).
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface _DStatusBarEvents_Event {
        event _DStatusBarEvents_PaneClickEventHandler PaneClick;
        event _DStatusBarEvents_SliderCommandEventHandler SliderCommand;
    }
}
