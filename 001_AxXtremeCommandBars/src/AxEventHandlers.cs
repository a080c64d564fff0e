namespace AxXtremeCommandBars
{
    // DBackstageButtonEvents_KeyDownEventHandler
    public delegate void _DBackstageButtonEvents_KeyDownEventHandler(object sender, _DBackstageButtonEvents_KeyDownEvent e);

    // DBackstageButtonEvents_KeyPressEvent
    public delegate void _DBackstageButtonEvents_KeyPressEventHandler(object sender, _DBackstageButtonEvents_KeyPressEvent e);

    // DBackstageButtonEvents_KeyUpEvent
    public delegate void _DBackstageButtonEvents_KeyUpEventHandler(object sender, _DBackstageButtonEvents_KeyUpEvent e);

    // DBackstageButtonEvents_MouseDownEvent
    public delegate void _DBackstageButtonEvents_MouseDownEventHandler(object sender, _DBackstageButtonEvents_MouseDownEvent e);

    // DBackstageButtonEvents_MouseMoveEvent
    public delegate void _DBackstageButtonEvents_MouseMoveEventHandler(object sender, _DBackstageButtonEvents_MouseMoveEvent e);

    // DBackstageButtonEvents_MouseUpEvent
    public delegate void _DBackstageButtonEvents_MouseUpEventHandler(object sender, _DBackstageButtonEvents_MouseUpEvent e);

    // DBackstageButtonEvents_OLEDragDropEvent
    public delegate void _DBackstageButtonEvents_OLEDragDropEventHandler(object sender, _DBackstageButtonEvents_OLEDragDropEvent e);

    // DBackstageButtonEvents_OLEDragOverEvent
    public delegate void _DBackstageButtonEvents_OLEDragOverEventHandler(object sender, _DBackstageButtonEvents_OLEDragOverEvent e);

    // _DBackstageListBoxEvents_ItemClickEvent
    public delegate void _DBackstageListBoxEvents_ItemClickEventHandler(object sender, _DBackstageListBoxEvents_ItemClickEvent e);

    // DBackstageListBoxEvents_MouseDownEvent
    public delegate void _DBackstageListBoxEvents_MouseDownEventHandler(object sender, _DBackstageListBoxEvents_MouseDownEvent e);

    // DBackstageListBoxEvents_MouseUpEvent
    public delegate void _DBackstageListBoxEvents_MouseUpEventHandler(object sender, _DBackstageListBoxEvents_MouseUpEvent e);

    // DCommandBarsEvents_CommandBarKeyDownEvent
    public delegate void _DCommandBarsEvents_CommandBarKeyDownEventHandler(object sender, _DCommandBarsEvents_CommandBarKeyDownEvent e);

    // DCommandBarsEvents_ControlNotifyEvent
    public delegate void _DCommandBarsEvents_ControlNotifyEventHandler(object sender, _DCommandBarsEvents_ControlNotifyEvent e);

    // DCommandBarsEvents_ControlRButtonUpEvent
    public delegate void _DCommandBarsEvents_ControlRButtonUpEventHandler(object sender, _DCommandBarsEvents_ControlRButtonUpEvent e);

    // DCommandBarsEvents_ControlSelectedEvent
    public delegate void _DCommandBarsEvents_ControlSelectedEventHandler(object sender, _DCommandBarsEvents_ControlSelectedEvent e);

    // DCommandBarsEvents_CustomizationAddToolBarEvent
    public delegate void _DCommandBarsEvents_CustomizationAddToolBarEventHandler(object sender, _DCommandBarsEvents_CustomizationAddToolBarEvent e);

    // DCommandBarsEvents_CustomizationDeleteToolBarEvent
    public delegate void _DCommandBarsEvents_CustomizationDeleteToolBarEventHandler(object sender, _DCommandBarsEvents_CustomizationDeleteToolBarEvent e);

    // DCommandBarsEvents_CustomizationEvent
    public delegate void _DCommandBarsEvents_CustomizationEventHandler(object sender, _DCommandBarsEvents_CustomizationEvent e);

    // DCommandBarsEvents_CustomizationResetToolBarEvent
    public delegate void _DCommandBarsEvents_CustomizationResetToolBarEventHandler(object sender, _DCommandBarsEvents_CustomizationResetToolBarEvent e);

    // DCommandBarsEvents_ExecuteEvent
    public delegate void _DCommandBarsEvents_ExecuteEventHandler(object sender, _DCommandBarsEvents_ExecuteEvent e);

    // DCommandBarsEvents_GetActiveDocumentIDEvent
    public delegate void _DCommandBarsEvents_GetActiveDocumentIDEventHandler(object sender, _DCommandBarsEvents_GetActiveDocumentIDEvent e);

    // DCommandBarsEvents_GetClientBordersWidthEvent
    public delegate void _DCommandBarsEvents_GetClientBordersWidthEventHandler(object sender, _DCommandBarsEvents_GetClientBordersWidthEvent e);

    // DCommandBarsEvents_InitCommandsPopupEvent
    public delegate void _DCommandBarsEvents_InitCommandsPopupEventHandler(object sender, _DCommandBarsEvents_InitCommandsPopupEvent e);

    // DCommandBarsEvents_MessageBarClosedEvent
    public delegate void _DCommandBarsEvents_MessageBarClosedEventHandler(object sender, _DCommandBarsEvents_MessageBarClosedEvent e);

    // DCommandBarsEvents_OLECompleteDragEvent
    public delegate void _DCommandBarsEvents_OLECompleteDragEventHandler(object sender, _DCommandBarsEvents_OLECompleteDragEvent e);

    // DCommandBarsEvents_OLEStartDragEvent
    public delegate void _DCommandBarsEvents_OLEStartDragEventHandler(object sender, _DCommandBarsEvents_OLEStartDragEvent e);

    // DCommandBarsEvents_RepositionAlignedControlsEvent
    public delegate void _DCommandBarsEvents_RepositionAlignedControlsEventHandler(object sender, _DCommandBarsEvents_RepositionAlignedControlsEvent e);

    // DCommandBarsEvents_ResizeClientEvent
    public delegate void _DCommandBarsEvents_ResizeClientEventHandler(object sender, _DCommandBarsEvents_ResizeClientEvent e);

    // DCommandBarsEvents_ToolBarContextMenuEvent
    public delegate void _DCommandBarsEvents_ToolBarContextMenuEventHandler(object sender, _DCommandBarsEvents_ToolBarContextMenuEvent e);

    // DCommandBarsEvents_ToolBarVisibleChangedEvent
    public delegate void _DCommandBarsEvents_ToolBarVisibleChangedEventHandler(object sender, _DCommandBarsEvents_ToolBarVisibleChangedEvent e);

    // DCommandBarsEvents_TrackingModeChangedEvent
    public delegate void _DCommandBarsEvents_TrackingModeChangedEventHandler(object sender, _DCommandBarsEvents_TrackingModeChangedEvent e);

    // DCommandBarsEvents_UpdateEvent
    public delegate void _DCommandBarsEvents_UpdateEventHandler(object sender, _DCommandBarsEvents_UpdateEvent e);

    // _DCommandBarsFrameEvents_CommandBarKeyDownEvent
    public delegate void _DCommandBarsFrameEvents_CommandBarKeyDownEventHandler(object sender, _DCommandBarsFrameEvents_CommandBarKeyDownEvent e);

    // DCommandBarsFrameEvents_ControlNotifyEvent
    public delegate void _DCommandBarsFrameEvents_ControlNotifyEventHandler(object sender, _DCommandBarsFrameEvents_ControlNotifyEvent e);

    // DCommandBarsFrameEvents_ControlRButtonUpEvent
    public delegate void _DCommandBarsFrameEvents_ControlRButtonUpEventHandler(object sender, _DCommandBarsFrameEvents_ControlRButtonUpEvent e);

    // DCommandBarsFrameEvents_ControlSelectedEvent
    public delegate void _DCommandBarsFrameEvents_ControlSelectedEventHandler(object sender, _DCommandBarsFrameEvents_ControlSelectedEvent e);

    // DCommandBarsFrameEvents_CustomizationAddToolBarEvent
    public delegate void _DCommandBarsFrameEvents_CustomizationAddToolBarEventHandler(object sender, _DCommandBarsFrameEvents_CustomizationAddToolBarEvent e);

    // DCommandBarsFrameEvents_CustomizationDeleteToolBarEvent
    public delegate void _DCommandBarsFrameEvents_CustomizationDeleteToolBarEventHandler(object sender, _DCommandBarsFrameEvents_CustomizationDeleteToolBarEvent e);

    // DCommandBarsFrameEvents_CustomizationEvent
    public delegate void _DCommandBarsFrameEvents_CustomizationEventHandler(object sender, _DCommandBarsFrameEvents_CustomizationEvent e);

    // DCommandBarsFrameEvents_CustomizationResetToolBarEvent
    public delegate void _DCommandBarsFrameEvents_CustomizationResetToolBarEventHandler(object sender, _DCommandBarsFrameEvents_CustomizationResetToolBarEvent e);

    // DCommandBarsFrameEvents_ExecuteEvent
    public delegate void _DCommandBarsFrameEvents_ExecuteEventHandler(object sender, _DCommandBarsFrameEvents_ExecuteEvent e);

    // DCommandBarsFrameEvents_GetActiveDocumentIDEvent
    public delegate void _DCommandBarsFrameEvents_GetActiveDocumentIDEventHandler(object sender, _DCommandBarsFrameEvents_GetActiveDocumentIDEvent e);

    // DCommandBarsFrameEvents_GetClientBordersWidthEvent
    public delegate void _DCommandBarsFrameEvents_GetClientBordersWidthEventHandler(object sender, _DCommandBarsFrameEvents_GetClientBordersWidthEvent e);

    // DCommandBarsFrameEvents_InitCommandsPopupEvent
    public delegate void _DCommandBarsFrameEvents_InitCommandsPopupEventHandler(object sender, _DCommandBarsFrameEvents_InitCommandsPopupEvent e);

    // DCommandBarsFrameEvents_OLECompleteDragEvent
    public delegate void _DCommandBarsFrameEvents_OLECompleteDragEventHandler(object sender, _DCommandBarsFrameEvents_OLECompleteDragEvent e);

    // DCommandBarsFrameEvents_OLEStartDragEvent
    public delegate void _DCommandBarsFrameEvents_OLEStartDragEventHandler(object sender, _DCommandBarsFrameEvents_OLEStartDragEvent e);

    // DCommandBarsFrameEvents_RepositionAlignedControlsEvent
    public delegate void _DCommandBarsFrameEvents_RepositionAlignedControlsEventHandler(object sender, _DCommandBarsFrameEvents_RepositionAlignedControlsEvent e);

    // DCommandBarsFrameEvents_ResizeClientEvent
    public delegate void _DCommandBarsFrameEvents_ResizeClientEventHandler(object sender, _DCommandBarsFrameEvents_ResizeClientEvent e);

    // DCommandBarsFrameEvents_ToolBarContextMenuEvent
    public delegate void _DCommandBarsFrameEvents_ToolBarContextMenuEventHandler(object sender, _DCommandBarsFrameEvents_ToolBarContextMenuEvent e);

    // DCommandBarsFrameEvents_ToolBarVisibleChangedEvent
    public delegate void _DCommandBarsFrameEvents_ToolBarVisibleChangedEventHandler(object sender, _DCommandBarsFrameEvents_ToolBarVisibleChangedEvent e);

    // DCommandBarsFrameEvents_TrackingModeChangedEvent
    public delegate void _DCommandBarsFrameEvents_TrackingModeChangedEventHandler(object sender, _DCommandBarsFrameEvents_TrackingModeChangedEvent e);

    // DCommandBarsFrameEvents_UpdateEvent
    public delegate void _DCommandBarsFrameEvents_UpdateEventHandler(object sender, _DCommandBarsFrameEvents_UpdateEvent e);
}
