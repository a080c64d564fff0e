// Event argument classes and the event multicaster of AxCommandBars, in the form of those of AxCommandBarsFrame.
#pragma warning disable 1591

namespace AxXtremeCommandBars
{
    using System;
    using System.Runtime.InteropServices;
    
    
    public class _DCommandBarsEvents_ExecuteEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public _DCommandBarsEvents_ExecuteEvent(XtremeCommandBars.CommandBarControl control)
        {
            this.control = control;
        }
    }
    
    public class _DCommandBarsEvents_UpdateEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public _DCommandBarsEvents_UpdateEvent(XtremeCommandBars.CommandBarControl control)
        {
            this.control = control;
        }
    }
    
    public class _DCommandBarsEvents_GetClientBordersWidthEvent
    {
        
        public int left;
        
        public int top;
        
        public int right;
        
        public int bottom;
        
        public _DCommandBarsEvents_GetClientBordersWidthEvent(int left, int top, int right, int bottom)
        {
            this.left = left;
            this.top = top;
            this.right = right;
            this.bottom = bottom;
        }
    }
    
    public class _DCommandBarsEvents_ControlSelectedEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public _DCommandBarsEvents_ControlSelectedEvent(XtremeCommandBars.CommandBarControl control)
        {
            this.control = control;
        }
    }
    
    public class _DCommandBarsEvents_InitCommandsPopupEvent
    {
        
        public XtremeCommandBars.CommandBar commandBar;
        
        public _DCommandBarsEvents_InitCommandsPopupEvent(XtremeCommandBars.CommandBar commandBar)
        {
            this.commandBar = commandBar;
        }
    }
    
    public class _DCommandBarsEvents_ResizeClientEvent
    {
        
        public int left;
        
        public int top;
        
        public int right;
        
        public int bottom;
        
        public _DCommandBarsEvents_ResizeClientEvent(int left, int top, int right, int bottom)
        {
            this.left = left;
            this.top = top;
            this.right = right;
            this.bottom = bottom;
        }
    }
    
    public class _DCommandBarsEvents_RepositionAlignedControlsEvent
    {
        
        public int left;
        
        public int top;
        
        public int right;
        
        public int bottom;
        
        public _DCommandBarsEvents_RepositionAlignedControlsEvent(int left, int top, int right, int bottom)
        {
            this.left = left;
            this.top = top;
            this.right = right;
            this.bottom = bottom;
        }
    }
    
    public class _DCommandBarsEvents_CustomizationEvent
    {
        
        public XtremeCommandBars.CustomizeOptions options;
        
        public _DCommandBarsEvents_CustomizationEvent(XtremeCommandBars.CustomizeOptions options)
        {
            this.options = options;
        }
    }
    
    public class _DCommandBarsEvents_ToolBarVisibleChangedEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public _DCommandBarsEvents_ToolBarVisibleChangedEvent(XtremeCommandBars.CommandBar toolBar)
        {
            this.toolBar = toolBar;
        }
    }
    
    public class _DCommandBarsEvents_ControlRButtonUpEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public _DCommandBarsEvents_ControlRButtonUpEvent(XtremeCommandBars.CommandBarControl control)
        {
            this.control = control;
        }
    }
    
    public class _DCommandBarsEvents_CommandBarKeyDownEvent
    {
        
        public XtremeCommandBars.CommandBar commandBar;
        
        public int keyCode;
        
        public short shift;
        
        public _DCommandBarsEvents_CommandBarKeyDownEvent(XtremeCommandBars.CommandBar commandBar, int keyCode, short shift)
        {
            this.commandBar = commandBar;
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }
    
    public class _DCommandBarsEvents_ToolBarContextMenuEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public XtremeCommandBars.CommandBar contextMenu;
        
        public _DCommandBarsEvents_ToolBarContextMenuEvent(XtremeCommandBars.CommandBar toolBar, XtremeCommandBars.CommandBar contextMenu)
        {
            this.toolBar = toolBar;
            this.contextMenu = contextMenu;
        }
    }
    
    public class _DCommandBarsEvents_TrackingModeChangedEvent
    {
        
        public XtremeCommandBars.CommandBar commandBar;
        
        public bool mode;
        
        public _DCommandBarsEvents_TrackingModeChangedEvent(XtremeCommandBars.CommandBar commandBar, bool mode)
        {
            this.commandBar = commandBar;
            this.mode = mode;
        }
    }
    
    public class _DCommandBarsEvents_CustomizationResetToolBarEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public _DCommandBarsEvents_CustomizationResetToolBarEvent(XtremeCommandBars.CommandBar toolBar)
        {
            this.toolBar = toolBar;
        }
    }
    
    public class _DCommandBarsEvents_CustomizationAddToolBarEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public _DCommandBarsEvents_CustomizationAddToolBarEvent(XtremeCommandBars.CommandBar toolBar)
        {
            this.toolBar = toolBar;
        }
    }
    
    public class _DCommandBarsEvents_CustomizationDeleteToolBarEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public _DCommandBarsEvents_CustomizationDeleteToolBarEvent(XtremeCommandBars.CommandBar toolBar)
        {
            this.toolBar = toolBar;
        }
    }
    
    public class _DCommandBarsEvents_ControlNotifyEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public int code;
        
        public object notifyData;
        
        public object handled;
        
        public _DCommandBarsEvents_ControlNotifyEvent(XtremeCommandBars.CommandBarControl control, int code, object notifyData, object handled)
        {
            this.control = control;
            this.code = code;
            this.notifyData = notifyData;
            this.handled = handled;
        }
    }
    
    public class _DCommandBarsEvents_GetActiveDocumentIDEvent
    {
        
        public int id;
        
        public _DCommandBarsEvents_GetActiveDocumentIDEvent(int id)
        {
            this.id = id;
        }
    }
    
    public class _DCommandBarsEvents_OLEStartDragEvent
    {
        
        public XtremeCommandBars.DataObject data;
        
        public int allowedEffects;
        
        public _DCommandBarsEvents_OLEStartDragEvent(XtremeCommandBars.DataObject data, int allowedEffects)
        {
            this.data = data;
            this.allowedEffects = allowedEffects;
        }
    }
    
    public class _DCommandBarsEvents_OLECompleteDragEvent
    {
        
        public int effect;
        
        public _DCommandBarsEvents_OLECompleteDragEvent(int effect)
        {
            this.effect = effect;
        }
    }

    [ClassInterface(ClassInterfaceType.None)]
    public class _DCommandBarsEvents_MessageBarClosedEvent
    {
        
        public int id;
        
        public _DCommandBarsEvents_MessageBarClosedEvent(int id)
        {
            this.id = id;
        }
    }
    
    public class AxCommandBarsEventMulticaster : XtremeCommandBars._DCommandBarsEvents
    {
        
        private AxCommandBars parent;
        
        public AxCommandBarsEventMulticaster(AxCommandBars parent)
        {
            this.parent = parent;
        }
        
        public virtual void Execute(XtremeCommandBars.CommandBarControl control)
        {
            _DCommandBarsEvents_ExecuteEvent e = new _DCommandBarsEvents_ExecuteEvent(control);
            parent.RaiseOnExecute(parent,e);
        }
        
        public virtual void Update(XtremeCommandBars.CommandBarControl control)
        {
            _DCommandBarsEvents_UpdateEvent e = new _DCommandBarsEvents_UpdateEvent(control);
            parent.RaiseOnUpdateEvent(parent,e);
        }
        
        public virtual void Resize()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnResizeEvent(parent,e);
        }
        
        public virtual void GetClientBordersWidth(ref int left, ref int top, ref int right, ref int bottom)
        {
            _DCommandBarsEvents_GetClientBordersWidthEvent e = new _DCommandBarsEvents_GetClientBordersWidthEvent(left, top, right, bottom);
            parent.RaiseOnGetClientBordersWidth(parent,e);
            left = e.left;
            top = e.top;
            right = e.right;
            bottom = e.bottom;
        }
        
        public virtual void ControlSelected(XtremeCommandBars.CommandBarControl control)
        {
            _DCommandBarsEvents_ControlSelectedEvent e = new _DCommandBarsEvents_ControlSelectedEvent(control);
            parent.RaiseOnControlSelected(parent,e);
        }
        
        public virtual void InitCommandsPopup(XtremeCommandBars.CommandBar commandBar)
        {
            _DCommandBarsEvents_InitCommandsPopupEvent e = new _DCommandBarsEvents_InitCommandsPopupEvent(commandBar);
            parent.RaiseOnInitCommandsPopup(parent,e);
        }
        
        public virtual void ResizeClient(int left, int top, int right, int bottom)
        {
            _DCommandBarsEvents_ResizeClientEvent e = new _DCommandBarsEvents_ResizeClientEvent(left, top, right, bottom);
            parent.RaiseOnResizeClient(parent,e);
        }
        
        public virtual void SpecialColorChanged()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnSpecialColorChanged(parent,e);
        }
        
        public virtual void RepositionAlignedControls(ref int left, ref int top, ref int right, ref int bottom)
        {
            _DCommandBarsEvents_RepositionAlignedControlsEvent e = new _DCommandBarsEvents_RepositionAlignedControlsEvent(left, top, right, bottom);
            parent.RaiseOnRepositionAlignedControls(parent,e);
            left = e.left;
            top = e.top;
            right = e.right;
            bottom = e.bottom;
        }
        
        public virtual void Customization(XtremeCommandBars.CustomizeOptions options)
        {
            _DCommandBarsEvents_CustomizationEvent e = new _DCommandBarsEvents_CustomizationEvent(options);
            parent.RaiseOnCustomization(parent,e);
        }
        
        public virtual void ToolBarVisibleChanged(XtremeCommandBars.CommandBar toolBar)
        {
            _DCommandBarsEvents_ToolBarVisibleChangedEvent e = new _DCommandBarsEvents_ToolBarVisibleChangedEvent(toolBar);
            parent.RaiseOnToolBarVisibleChanged(parent,e);
        }
        
        public virtual void ControlRButtonUp(XtremeCommandBars.CommandBarControl control)
        {
            _DCommandBarsEvents_ControlRButtonUpEvent e = new _DCommandBarsEvents_ControlRButtonUpEvent(control);
            parent.RaiseOnControlRButtonUp(parent,e);
        }
        
        public virtual void CustomizationDone()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnCustomizationDone(parent,e);
        }
        
        public virtual void CommandBarKeyDown(XtremeCommandBars.CommandBar commandBar, ref int keyCode, short shift)
        {
            _DCommandBarsEvents_CommandBarKeyDownEvent e = new _DCommandBarsEvents_CommandBarKeyDownEvent(commandBar, keyCode, shift);
            parent.RaiseOnCommandBarKeyDown(parent,e);
            keyCode = e.keyCode;
        }
        
        public virtual void ToolBarContextMenu(XtremeCommandBars.CommandBar toolBar, XtremeCommandBars.CommandBar contextMenu)
        {
            _DCommandBarsEvents_ToolBarContextMenuEvent e = new _DCommandBarsEvents_ToolBarContextMenuEvent(toolBar, contextMenu);
            parent.RaiseOnToolBarContextMenu(parent,e);
        }
        
        public virtual void TrackingModeChanged(XtremeCommandBars.CommandBar commandBar, bool mode)
        {
            _DCommandBarsEvents_TrackingModeChangedEvent e = new _DCommandBarsEvents_TrackingModeChangedEvent(commandBar, mode);
            parent.RaiseOnTrackingModeChanged(parent,e);
        }
        
        public virtual void CustomizationResetToolBar(XtremeCommandBars.CommandBar toolBar)
        {
            _DCommandBarsEvents_CustomizationResetToolBarEvent e = new _DCommandBarsEvents_CustomizationResetToolBarEvent(toolBar);
            parent.RaiseOnCustomizationResetToolBar(parent,e);
        }
        
        public virtual void CustomizationAddToolBar(XtremeCommandBars.CommandBar toolBar)
        {
            _DCommandBarsEvents_CustomizationAddToolBarEvent e = new _DCommandBarsEvents_CustomizationAddToolBarEvent(toolBar);
            parent.RaiseOnCustomizationAddToolBar(parent,e);
        }
        
        public virtual void CustomizationDeleteToolBar(XtremeCommandBars.CommandBar toolBar)
        {
            _DCommandBarsEvents_CustomizationDeleteToolBarEvent e = new _DCommandBarsEvents_CustomizationDeleteToolBarEvent(toolBar);
            parent.RaiseOnCustomizationDeleteToolBar(parent,e);
        }
        
        public virtual void ControlNotify(XtremeCommandBars.CommandBarControl control, int code, object notifyData, ref object handled)
        {
            _DCommandBarsEvents_ControlNotifyEvent e = new _DCommandBarsEvents_ControlNotifyEvent(control, code, notifyData, handled);
            parent.RaiseOnControlNotify(parent,e);
            handled = e.handled;
        }
        
        public virtual void GetActiveDocumentID(ref int id)
        {
            _DCommandBarsEvents_GetActiveDocumentIDEvent e = new _DCommandBarsEvents_GetActiveDocumentIDEvent(id);
            parent.RaiseOnGetActiveDocumentID(parent,e);
            id = e.id;
        }
        
        public virtual void CustomizationResetAll()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnCustomizationResetAll(parent,e);
        }
        
        public virtual void OLEStartDrag(ref XtremeCommandBars.DataObject data, ref int allowedEffects)
        {
            _DCommandBarsEvents_OLEStartDragEvent e = new _DCommandBarsEvents_OLEStartDragEvent(data, allowedEffects);
            parent.RaiseOnOLEStartDrag(parent,e);
            data = e.data;
            allowedEffects = e.allowedEffects;
        }
        
        public virtual void OLECompleteDrag(ref int effect)
        {
            _DCommandBarsEvents_OLECompleteDragEvent e = new _DCommandBarsEvents_OLECompleteDragEvent(effect);
            parent.RaiseOnOLECompleteDrag(parent,e);
            effect = e.effect;
        }
        
        public virtual void ReCreated()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnReCreated(parent,e);
        }
        
        public virtual void MessageBarClosed(int Id)
        {
            _DCommandBarsEvents_MessageBarClosedEvent e = new _DCommandBarsEvents_MessageBarClosedEvent(Id);
            parent.RaiseOnMessageBarClosed(parent,e);
        }
    }
}

#pragma warning restore 1591
