#pragma warning disable 1591

namespace AxXtremeCommandBars
{
    using System;
    using System.Windows.Forms;
    using System.ComponentModel;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Carries the control passed to the frame's Execute callback.
    /// AxCommandBarsFrameEventMulticaster.Execute creates one per call and nothing is copied back
    /// afterwards, so reassigning control in a handler has no effect on the COM side.
    /// </summary>
    public class _DCommandBarsFrameEvents_ExecuteEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public _DCommandBarsFrameEvents_ExecuteEvent(XtremeCommandBars.CommandBarControl control)
        {
            this.control = control;
        }
    }
    
    /// <summary>
    /// Same shape as the Execute arguments, filled by the Update callback; the field is input only.
    /// </summary>
    public class _DCommandBarsFrameEvents_UpdateEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public _DCommandBarsFrameEvents_UpdateEvent(XtremeCommandBars.CommandBarControl control)
        {
            this.control = control;
        }
    }
    
    /// <summary>
    /// The fields are public and writable because GetClientBordersWidth takes its edges by ref. The
    /// sink seeds all four from the control's values, raises the event, then writes all four fields
    /// back. Example: the control passes 0,0,0,0 and a handler sets top = 24; the control then
    /// receives top 24 and the other three stay 0.
    /// </summary>
    public class _DCommandBarsFrameEvents_GetClientBordersWidthEvent
    {
        
        /// <summary>
        /// Starts as the value the control passed in; whatever is left here after raising is
        /// returned to the control.
        /// </summary>
        public int left;
        
        public int top;
        
        public int right;
        
        public int bottom;
        
        public _DCommandBarsFrameEvents_GetClientBordersWidthEvent(int left, int top, int right, int bottom)
        {
            this.left = left;
            this.top = top;
            this.right = right;
            this.bottom = bottom;
        }
    }
    
    /// <summary>
    /// Wraps the control reported by ControlSelected; nothing flows back to the control.
    /// </summary>
    public class _DCommandBarsFrameEvents_ControlSelectedEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public _DCommandBarsFrameEvents_ControlSelectedEvent(XtremeCommandBars.CommandBarControl control)
        {
            this.control = control;
        }
    }
    
    /// <summary>
    /// Holds the command bar given to InitCommandsPopup. The sink returns nothing, so only changes
    /// made to the command bar object itself can reach the control.
    /// </summary>
    public class _DCommandBarsFrameEvents_InitCommandsPopupEvent
    {
        
        public XtremeCommandBars.CommandBar commandBar;
        
        public _DCommandBarsFrameEvents_InitCommandsPopupEvent(XtremeCommandBars.CommandBar commandBar)
        {
            this.commandBar = commandBar;
        }
    }
    
    /// <summary>
    /// Same four edges as the border-width arguments, but ResizeClient receives them by value. A
    /// handler writing these fields changes nothing outside the handler.
    /// </summary>
    public class _DCommandBarsFrameEvents_ResizeClientEvent
    {
        
        public int left;
        
        public int top;
        
        public int right;
        
        public int bottom;
        
        public _DCommandBarsFrameEvents_ResizeClientEvent(int left, int top, int right, int bottom)
        {
            this.left = left;
            this.top = top;
            this.right = right;
            this.bottom = bottom;
        }
    }
    
    /// <summary>
    /// By-ref like GetClientBordersWidth: the sink copies all four fields back into the control's
    /// parameters after the handlers run.
    /// </summary>
    public class _DCommandBarsFrameEvents_RepositionAlignedControlsEvent
    {
        
        public int left;
        
        public int top;
        
        public int right;
        
        public int bottom;
        
        public _DCommandBarsFrameEvents_RepositionAlignedControlsEvent(int left, int top, int right, int bottom)
        {
            this.left = left;
            this.top = top;
            this.right = right;
            this.bottom = bottom;
        }
    }
    
    /// <summary>
    /// Holds the options object handed over by the control. The field itself is not copied back, so
    /// assigning a different object in a handler is not seen by the control.
    /// </summary>
    public class _DCommandBarsFrameEvents_CustomizationEvent
    {
        
        public XtremeCommandBars.CustomizeOptions options;
        
        public _DCommandBarsFrameEvents_CustomizationEvent(XtremeCommandBars.CustomizeOptions options)
        {
            this.options = options;
        }
    }
    
    /// <summary>
    /// Carries the toolbar whose visibility changed; input only.
    /// </summary>
    public class _DCommandBarsFrameEvents_ToolBarVisibleChangedEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public _DCommandBarsFrameEvents_ToolBarVisibleChangedEvent(XtremeCommandBars.CommandBar toolBar)
        {
            this.toolBar = toolBar;
        }
    }
    
    /// <summary>
    /// Carries the control for ControlRButtonUp; input only.
    /// </summary>
    public class _DCommandBarsFrameEvents_ControlRButtonUpEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public _DCommandBarsFrameEvents_ControlRButtonUpEvent(XtremeCommandBars.CommandBarControl control)
        {
            this.control = control;
        }
    }
    
    /// <summary>
    /// Only keyCode travels back: the sink copies e.keyCode into its ref parameter after raising,
    /// while commandBar and shift are input only. Example: if a handler sets keyCode to 0, the
    /// control receives 0 instead of the original key code.
    /// </summary>
    public class _DCommandBarsFrameEvents_CommandBarKeyDownEvent
    {
        
        public XtremeCommandBars.CommandBar commandBar;
        
        public int keyCode;
        
        /// <summary>
        /// Kept as short to match the callback signature. The sink never reads this field back.
        /// </summary>
        public short shift;
        
        public _DCommandBarsFrameEvents_CommandBarKeyDownEvent(XtremeCommandBars.CommandBar commandBar, int keyCode, short shift)
        {
            this.commandBar = commandBar;
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }
    
    /// <summary>
    /// Passes both the toolbar and the context-menu command bar. Neither reference is returned, so
    /// only changes made to those objects matter.
    /// </summary>
    public class _DCommandBarsFrameEvents_ToolBarContextMenuEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public XtremeCommandBars.CommandBar contextMenu;
        
        public _DCommandBarsFrameEvents_ToolBarContextMenuEvent(XtremeCommandBars.CommandBar toolBar, XtremeCommandBars.CommandBar contextMenu)
        {
            this.toolBar = toolBar;
            this.contextMenu = contextMenu;
        }
    }
    
    /// <summary>
    /// The flag from TrackingModeChanged, delivered unchanged; input only.
    /// </summary>
    public class _DCommandBarsFrameEvents_TrackingModeChangedEvent
    {
        
        public XtremeCommandBars.CommandBar commandBar;
        
        public bool mode;
        
        public _DCommandBarsFrameEvents_TrackingModeChangedEvent(XtremeCommandBars.CommandBar commandBar, bool mode)
        {
            this.commandBar = commandBar;
            this.mode = mode;
        }
    }
    
    /// <summary>
    /// Carries the toolbar for CustomizationResetToolBar; input only.
    /// </summary>
    public class _DCommandBarsFrameEvents_CustomizationResetToolBarEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public _DCommandBarsFrameEvents_CustomizationResetToolBarEvent(XtremeCommandBars.CommandBar toolBar)
        {
            this.toolBar = toolBar;
        }
    }
    
    /// <summary>
    /// Carries the toolbar for CustomizationAddToolBar; input only.
    /// </summary>
    public class _DCommandBarsFrameEvents_CustomizationAddToolBarEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public _DCommandBarsFrameEvents_CustomizationAddToolBarEvent(XtremeCommandBars.CommandBar toolBar)
        {
            this.toolBar = toolBar;
        }
    }
    
    /// <summary>
    /// Carries the toolbar for CustomizationDeleteToolBar; input only.
    /// </summary>
    public class _DCommandBarsFrameEvents_CustomizationDeleteToolBarEvent
    {
        
        public XtremeCommandBars.CommandBar toolBar;
        
        public _DCommandBarsFrameEvents_CustomizationDeleteToolBarEvent(XtremeCommandBars.CommandBar toolBar)
        {
            this.toolBar = toolBar;
        }
    }
    
    /// <summary>
    /// control, code and notifyData are input. handled is the only field written back to the
    /// control's ref parameter, and it is typed object because the callback declares it that way. A
    /// handler that stores true here makes the control see true after the call.
    /// </summary>
    public class _DCommandBarsFrameEvents_ControlNotifyEvent
    {
        
        public XtremeCommandBars.CommandBarControl control;
        
        public int code;
        
        public object notifyData;
        
        public object handled;
        
        public _DCommandBarsFrameEvents_ControlNotifyEvent(XtremeCommandBars.CommandBarControl control, int code, object notifyData, object handled)
        {
            this.control = control;
            this.code = code;
            this.notifyData = notifyData;
            this.handled = handled;
        }
    }
    
    /// <summary>
    /// Lets handlers supply a document id. The sink seeds id from the control's value, raises the
    /// event, then returns e.id through the ref parameter. If no handler changes it, the control
    /// gets its own value back unchanged.
    /// </summary>
    public class _DCommandBarsFrameEvents_GetActiveDocumentIDEvent
    {
        
        public int id;
        
        public _DCommandBarsFrameEvents_GetActiveDocumentIDEvent(int id)
        {
            this.id = id;
        }
    }
    
    /// <summary>
    /// Both fields are returned: the sink copies data and allowedEffects back into the ref
    /// parameters. A handler can therefore replace the data object or change the allowed effects
    /// value.
    /// </summary>
    public class _DCommandBarsFrameEvents_OLEStartDragEvent
    {
        
        public XtremeCommandBars.DataObject data;
        
        public int allowedEffects;
        
        public _DCommandBarsFrameEvents_OLEStartDragEvent(XtremeCommandBars.DataObject data, int allowedEffects)
        {
            this.data = data;
            this.allowedEffects = allowedEffects;
        }
    }
    
    /// <summary>
    /// effect round-trips through the control's ref parameter in the same way as the other by-ref
    /// arguments.
    /// </summary>
    public class _DCommandBarsFrameEvents_OLECompleteDragEvent
    {
        
        public int effect;
        
        public _DCommandBarsFrameEvents_OLECompleteDragEvent(int effect)
        {
            this.effect = effect;
        }
    }

    /// <summary>
    /// ClassInterfaceType.None stops COM from generating a class interface. The object is then
    /// exposed to COM only through the events interface it implements, which is what the connection
    /// point calls into.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxCommandBarsFrameEventMulticaster : XtremeCommandBars._DCommandBarsFrameEvents
    {
        
        /// <summary>
        /// The wrapper whose RaiseOn methods receive every callback. It is set once by the
        /// constructor and passed as the sender of each raised event.
        /// </summary>
        private AxCommandBarsFrame parent;
        
        public AxCommandBarsFrameEventMulticaster(AxCommandBarsFrame parent)
        {
            this.parent = parent;
        }
        
        /// <summary>
        /// Each callback creates a new argument object, so handlers never share argument state
        /// between calls. The sender is the wrapper, not the COM control.
        /// </summary>
        public virtual void Execute(XtremeCommandBars.CommandBarControl control)
        {
            _DCommandBarsFrameEvents_ExecuteEvent e = new _DCommandBarsFrameEvents_ExecuteEvent(control);
            parent.RaiseOnExecute(parent,e);
        }
        
        public virtual void Update(XtremeCommandBars.CommandBarControl control)
        {
            _DCommandBarsFrameEvents_UpdateEvent e = new _DCommandBarsFrameEvents_UpdateEvent(control);
            parent.RaiseOnUpdateEvent(parent,e);
        }
        
        /// <summary>
        /// Callbacks with no parameters pass a new plain EventArgs.
        /// </summary>
        public virtual void Resize()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnResizeEvent(parent,e);
        }
        
        /// <summary>
        /// The order matters. The argument object is built from the incoming values,
        /// RaiseOnGetClientBordersWidth runs, and only after it returns are the fields copied back.
        /// The control therefore sees whatever values the argument object holds at that point.
        /// </summary>
        public virtual void GetClientBordersWidth(ref int left, ref int top, ref int right, ref int bottom)
        {
            _DCommandBarsFrameEvents_GetClientBordersWidthEvent e = new _DCommandBarsFrameEvents_GetClientBordersWidthEvent(left, top, right, bottom);
            parent.RaiseOnGetClientBordersWidth(parent,e);
            left = e.left;
            top = e.top;
            right = e.right;
            bottom = e.bottom;
        }
        
        public virtual void ControlSelected(XtremeCommandBars.CommandBarControl control)
        {
            _DCommandBarsFrameEvents_ControlSelectedEvent e = new _DCommandBarsFrameEvents_ControlSelectedEvent(control);
            parent.RaiseOnControlSelected(parent,e);
        }
        
        public virtual void InitCommandsPopup(XtremeCommandBars.CommandBar commandBar)
        {
            _DCommandBarsFrameEvents_InitCommandsPopupEvent e = new _DCommandBarsFrameEvents_InitCommandsPopupEvent(commandBar);
            parent.RaiseOnInitCommandsPopup(parent,e);
        }
        
        /// <summary>
        /// These parameters are by value, so nothing is copied back after raising.
        /// </summary>
        public virtual void ResizeClient(int left, int top, int right, int bottom)
        {
            _DCommandBarsFrameEvents_ResizeClientEvent e = new _DCommandBarsFrameEvents_ResizeClientEvent(left, top, right, bottom);
            parent.RaiseOnResizeClient(parent,e);
        }
        
        public virtual void SpecialColorChanged()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnSpecialColorChanged(parent,e);
        }
        
        /// <summary>
        /// Same build, raise and copy-back sequence as GetClientBordersWidth, applied to all four
        /// ref edges.
        /// </summary>
        public virtual void RepositionAlignedControls(ref int left, ref int top, ref int right, ref int bottom)
        {
            _DCommandBarsFrameEvents_RepositionAlignedControlsEvent e = new _DCommandBarsFrameEvents_RepositionAlignedControlsEvent(left, top, right, bottom);
            parent.RaiseOnRepositionAlignedControls(parent,e);
            left = e.left;
            top = e.top;
            right = e.right;
            bottom = e.bottom;
        }
        
        public virtual void Customization(XtremeCommandBars.CustomizeOptions options)
        {
            _DCommandBarsFrameEvents_CustomizationEvent e = new _DCommandBarsFrameEvents_CustomizationEvent(options);
            parent.RaiseOnCustomization(parent,e);
        }
        
        public virtual void ToolBarVisibleChanged(XtremeCommandBars.CommandBar toolBar)
        {
            _DCommandBarsFrameEvents_ToolBarVisibleChangedEvent e = new _DCommandBarsFrameEvents_ToolBarVisibleChangedEvent(toolBar);
            parent.RaiseOnToolBarVisibleChanged(parent,e);
        }
        
        public virtual void ControlRButtonUp(XtremeCommandBars.CommandBarControl control)
        {
            _DCommandBarsFrameEvents_ControlRButtonUpEvent e = new _DCommandBarsFrameEvents_ControlRButtonUpEvent(control);
            parent.RaiseOnControlRButtonUp(parent,e);
        }
        
        public virtual void CustomizationDone()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnCustomizationDone(parent,e);
        }
        
        /// <summary>
        /// Only keyCode is written back; shift is a value parameter and commandBar is not by ref.
        /// </summary>
        public virtual void CommandBarKeyDown(XtremeCommandBars.CommandBar commandBar, ref int keyCode, short shift)
        {
            _DCommandBarsFrameEvents_CommandBarKeyDownEvent e = new _DCommandBarsFrameEvents_CommandBarKeyDownEvent(commandBar, keyCode, shift);
            parent.RaiseOnCommandBarKeyDown(parent,e);
            keyCode = e.keyCode;
        }
        
        public virtual void ToolBarContextMenu(XtremeCommandBars.CommandBar toolBar, XtremeCommandBars.CommandBar contextMenu)
        {
            _DCommandBarsFrameEvents_ToolBarContextMenuEvent e = new _DCommandBarsFrameEvents_ToolBarContextMenuEvent(toolBar, contextMenu);
            parent.RaiseOnToolBarContextMenu(parent,e);
        }
        
        public virtual void TrackingModeChanged(XtremeCommandBars.CommandBar commandBar, bool mode)
        {
            _DCommandBarsFrameEvents_TrackingModeChangedEvent e = new _DCommandBarsFrameEvents_TrackingModeChangedEvent(commandBar, mode);
            parent.RaiseOnTrackingModeChanged(parent,e);
        }
        
        public virtual void CustomizationResetToolBar(XtremeCommandBars.CommandBar toolBar)
        {
            _DCommandBarsFrameEvents_CustomizationResetToolBarEvent e = new _DCommandBarsFrameEvents_CustomizationResetToolBarEvent(toolBar);
            parent.RaiseOnCustomizationResetToolBar(parent,e);
        }
        
        public virtual void CustomizationAddToolBar(XtremeCommandBars.CommandBar toolBar)
        {
            _DCommandBarsFrameEvents_CustomizationAddToolBarEvent e = new _DCommandBarsFrameEvents_CustomizationAddToolBarEvent(toolBar);
            parent.RaiseOnCustomizationAddToolBar(parent,e);
        }
        
        public virtual void CustomizationDeleteToolBar(XtremeCommandBars.CommandBar toolBar)
        {
            _DCommandBarsFrameEvents_CustomizationDeleteToolBarEvent e = new _DCommandBarsFrameEvents_CustomizationDeleteToolBarEvent(toolBar);
            parent.RaiseOnCustomizationDeleteToolBar(parent,e);
        }
        
        /// <summary>
        /// notifyData is passed in only. handled comes back as whatever object is left in e.handled
        /// after raising, including null.
        /// </summary>
        public virtual void ControlNotify(XtremeCommandBars.CommandBarControl control, int code, object notifyData, ref object handled)
        {
            _DCommandBarsFrameEvents_ControlNotifyEvent e = new _DCommandBarsFrameEvents_ControlNotifyEvent(control, code, notifyData, handled);
            parent.RaiseOnControlNotify(parent,e);
            handled = e.handled;
        }
        
        /// <summary>
        /// If the raise leaves e.id untouched, id is reassigned its own original value.
        /// </summary>
        public virtual void GetActiveDocumentID(ref int id)
        {
            _DCommandBarsFrameEvents_GetActiveDocumentIDEvent e = new _DCommandBarsFrameEvents_GetActiveDocumentIDEvent(id);
            parent.RaiseOnGetActiveDocumentID(parent,e);
            id = e.id;
        }
        
        public virtual void CustomizationResetAll()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnCustomizationResetAll(parent,e);
        }
        
        /// <summary>
        /// data is written back as well as allowedEffects, so a replaced data object reaches the
        /// control.
        /// </summary>
        public virtual void OLEStartDrag(ref XtremeCommandBars.DataObject data, ref int allowedEffects)
        {
            _DCommandBarsFrameEvents_OLEStartDragEvent e = new _DCommandBarsFrameEvents_OLEStartDragEvent(data, allowedEffects);
            parent.RaiseOnOLEStartDrag(parent,e);
            data = e.data;
            allowedEffects = e.allowedEffects;
        }
        
        /// <summary>
        /// effect is seeded from the control, raised, and returned through the ref parameter.
        /// </summary>
        public virtual void OLECompleteDrag(ref int effect)
        {
            _DCommandBarsFrameEvents_OLECompleteDragEvent e = new _DCommandBarsFrameEvents_OLECompleteDragEvent(effect);
            parent.RaiseOnOLECompleteDrag(parent,e);
            effect = e.effect;
        }
        
        /// <summary>
        /// Forwards to the frame wrapper's RaiseOnReCreated. The print preview sink below has a
        /// method of the same name that targets its own wrapper instead.
        /// </summary>
        public virtual void ReCreated()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnReCreated(parent,e);
        }
    }
    /// <summary>
    /// Windows Forms host for the image manager ActiveX control identified by this class id. AxHost
    /// creates the control from the id and calls AttachInterfaces, after which members forward to
    /// ocx.
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{e30689ad-3949-47b3-b687-85e8dda2aedb}")]
    [DesignTimeVisible(true)]
    public class AxImageManager : AxHost
    {
        
        /// <summary>
        /// Typed COM interface set by AttachInterfaces. It stays null until then, or if the cast
        /// fails. Every forwarding member checks it and throws InvalidActiveXStateException while
        /// it is null.
        /// </summary>
        private XtremeCommandBars._DImageManager ocx;
        
        /// <summary>
        /// Sink object created in CreateSink and kept in a field for as long as the connection
        /// lasts.
        /// </summary>
        private AxImageManagerEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Connection handle from CreateSink; DetachSink uses it to disconnect the sink.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Passes the class id string to AxHost and registers AboutBox as the about-box delegate,
        /// so an about-box request from AxHost reaches the control.
        /// </summary>
        public AxImageManager() : 
                base("e30689ad-3949-47b3-b687-85e8dda2aedb")
        {
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        /// <summary>
        /// Hidden from the property grid and not written to designer code. The value is read from
        /// and written to the live control only.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1)]
        public virtual XtremeCommandBars.ImageManagerIcons Icons
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Icons", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Icons;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Icons", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Icons = value;
            }
        }
        
        /// <summary>
        /// The result comes straight from the control; there is no cached or fallback value.
        /// </summary>
        public virtual bool IsAlphaIconsSupported()
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("IsAlphaIconsSupported", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.IsAlphaIconsSupported();
        }
        
        public virtual void AboutBox()
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }
        
        /// <summary>
        /// Connects eventMulticaster to the control's connection point for _DImageManagerEvents.
        /// Any exception during creation or connection is caught and discarded, which leaves no
        /// sink connected and cookie possibly unassigned.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                eventMulticaster = new AxImageManagerEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(XtremeCommandBars._DImageManagerEvents));
            }
            catch (System.Exception)
            {
            }
        }
        
        /// <summary>
        /// Disconnect releases the connection made in CreateSink. Any exception, including one
        /// raised when cookie was never assigned, is caught here.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                cookie.Disconnect();
            }
            catch (System.Exception)
            {
            }
        }
        
        /// <summary>
        /// GetOcx returns the underlying COM object. The cast to _DImageManager throws if the
        /// object lacks that interface, and the catch then leaves ocx null.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                ocx = ((XtremeCommandBars._DImageManager)(GetOcx()));
            }
            catch (System.Exception)
            {
            }
        }
    }
    
    /// <summary>
    /// Sink passed to the image manager's connection point. It stores the wrapper but defines no
    /// callback methods of its own, so it raises nothing on the wrapper.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxImageManagerEventMulticaster : XtremeCommandBars._DImageManagerEvents
    {
        
        private AxImageManager parent;
        
        public AxImageManagerEventMulticaster(AxImageManager parent)
        {
            this.parent = parent;
        }
    }
    /// <summary>
    /// Windows Forms host for the print preview ActiveX control. It follows the same ocx, sink and
    /// cookie pattern as AxImageManager and adds three .NET events fed by its sink. DefaultEvent
    /// makes CloseClick the event the designer wires by default.
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{41ab6556-7f9d-4b69-95d0-249fc10aef31}")]
    [DesignTimeVisible(true)]
    [DefaultEvent("CloseClick")]
    public class AxPrintPreview : AxHost
    {
        
        private XtremeCommandBars._DPrintPreview ocx;
        
        private AxPrintPreviewEventMulticaster eventMulticaster;
        
        private AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Backing delegates for the three events. Null means no subscriber, which the RaiseOn
        /// methods check before invoking.
        /// </summary>
        private EventHandler closeClickHandler;
        
        private EventHandler printClickHandler;
        
        private EventHandler reCreatedHandler;
        
        public AxPrintPreview() : 
                base("41ab6556-7f9d-4b69-95d0-249fc10aef31")
        {
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        /// <summary>
        /// Forwarded to the control and throws while ocx is null, like every property here except
        /// BackColor.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(2)]
        public virtual XtremeCommandBars.IPrintView PrintView
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PrintView", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.PrintView;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PrintView", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.PrintView = value;
            }
        }
        
        /// <summary>
        /// The string is passed to and from the control unchanged; no null or length check is made
        /// here.
        /// </summary>
        [DispId(1)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Title
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Title", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Title;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Title", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Title = value;
            }
        }
        
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(3)]
        public virtual XtremeCommandBars.XTPVisualTheme VisualTheme
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("VisualTheme", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.VisualTheme;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("VisualTheme", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.VisualTheme = value;
            }
        }

        /// <summary>
        /// The int is passed through unchanged. Any meaning or range of the values is left to the
        /// control and is not checked here.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(4)]
        public virtual int ZoomState
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ZoomState", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ZoomState;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ZoomState", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ZoomState = value;
            }
        }
        
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(5)]
        public virtual bool ToolBarVisible
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ToolBarVisible", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ToolBarVisible;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ToolBarVisible", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ToolBarVisible = value;
            }
        }
        
        [DispId(10)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual XtremeCommandBars.XTPPrintOrientation Orientation
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Orientation", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Orientation;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("Orientation", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Orientation = value;
            }
        }
        
        /// <summary>
        /// Unlike the other properties, this one never throws. The getter reads the control's OLE
        /// color only when ocx exists and PropsValid returns true; otherwise it returns the base
        /// value.
        /// </summary>
        [DispId(-501)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(true)]
        [ComAliasName("System.UInt32")]
        public override Color BackColor
        {
            get
            {
                if (((ocx != null) 
                            && PropsValid()))
                {
                    return AxHost.GetColorFromOleColor(ocx.BackColor);
                }
                return base.BackColor;
            }
            set
            {
                // The base value is set first, so it is stored even when ocx is null and no
                // exception is thrown. The control itself is updated only when ocx exists.
                base.BackColor = value;
                if ((ocx != null))
                {
                    // Converts the Color to the OLE color form, which the ComAliasName attribute
                    // describes as System.UInt32.
                    ocx.BackColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
                }
            }
        }
        
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(12)]
        public virtual bool ShowBorder
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ShowBorder", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ShowBorder;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ShowBorder", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ShowBorder = value;
            }
        }

        /// <summary>
        /// Plain forwarding with the usual null check; the flag's effect is up to the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(10002000)]
        public virtual bool ReCreateReparented
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ReCreateReparented", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ReCreateReparented;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ReCreateReparented", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ReCreateReparented = value;
            }
        }

        /// <summary>
        /// Read-only: there is no setter, so the command bar can only be obtained from the control.
        /// </summary>
        [DispId(9)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public virtual XtremeCommandBars.CommandBar ToolBar
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ToolBar", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ToolBar;
            }
        }
        
        /// <summary>
        /// The Synchronized accessors lock on this instance, so concurrent add and remove calls
        /// cannot lose a subscription. Delegate.Combine appends value. Delegate.Remove drops its
        /// last occurrence and returns null once no handlers remain.
        /// </summary>
        public event EventHandler CloseClick
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.closeClickHandler = ((EventHandler)(System.Delegate.Combine(this.closeClickHandler, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.closeClickHandler = ((EventHandler)(System.Delegate.Remove(this.closeClickHandler, value)));
            }
        }

        /// <summary>
        /// Same synchronized Combine and Remove pattern as CloseClick, backed by printClickHandler.
        /// </summary>
        public event EventHandler PrintClick
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.printClickHandler = ((EventHandler)(System.Delegate.Combine(this.printClickHandler, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.printClickHandler = ((EventHandler)(System.Delegate.Remove(this.printClickHandler, value)));
            }
        }
        
        /// <summary>
        /// Same pattern again, backed by reCreatedHandler and raised by the sink's ReCreated
        /// callback.
        /// </summary>
        public event EventHandler ReCreated
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.reCreatedHandler = ((EventHandler)(System.Delegate.Combine(this.reCreatedHandler, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.reCreatedHandler = ((EventHandler)(System.Delegate.Remove(this.reCreatedHandler, value)));
            }
        }

        /// <summary>
        /// Returns the IPrintView built by the control from the markup text. Its type matches the
        /// PrintView property, so the result can be assigned there.
        /// </summary>
        public virtual XtremeCommandBars.IPrintView CreateMarkupPrintView(string markupText)
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("CreateMarkupPrintView", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CreateMarkupPrintView(markupText);
        }
        
        public virtual void ShowPrintDialog()
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ShowPrintDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ShowPrintDialog();
        }
        
        public virtual XtremeCommandBars.IPrintView CreateRichEditPrintView(string text)
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("CreateRichEditPrintView", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CreateRichEditPrintView(text);
        }
        
        /// <summary>
        /// hDC is handed to the control as an int with no checks beyond the ocx null test.
        /// </summary>
        public virtual void PrintDirect(int hDC)
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PrintDirect", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.PrintDirect(hDC);
        }
        
        public virtual void AboutBox()
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }
        
        /// <summary>
        /// Connects the sink for _DPrintPreviewEvents. If this fails, the exception is discarded
        /// and CloseClick, PrintClick and ReCreated never fire.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                eventMulticaster = new AxPrintPreviewEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(XtremeCommandBars._DPrintPreviewEvents));
            }
            catch (System.Exception)
            {
            }
        }
        
        /// <summary>
        /// Same discard-on-exception disconnect as the image manager wrapper.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                cookie.Disconnect();
            }
            catch (System.Exception)
            {
            }
        }
        
        protected override void AttachInterfaces()
        {
            try
            {
                ocx = ((XtremeCommandBars._DPrintPreview)(GetOcx()));
            }
            catch (System.Exception)
            {
            }
        }
        
        /// <summary>
        /// Internal, so code outside this assembly cannot raise the event; here the sink raises it.
        /// The null check skips invocation when nobody has subscribed.
        /// </summary>
        internal void RaiseOnCloseClick(object sender, System.EventArgs e)
        {
            if ((this.closeClickHandler != null))
            {
                this.closeClickHandler(sender, e);
            }
        }
        
        internal void RaiseOnPrintClick(object sender, System.EventArgs e)
        {
            if ((this.printClickHandler != null))
            {
                this.printClickHandler(sender, e);
            }
        }
        
        internal void RaiseOnReCreated(object sender, System.EventArgs e)
        {
            if ((this.reCreatedHandler != null))
            {
                this.reCreatedHandler(sender, e);
            }
        }
    }
    
    /// <summary>
    /// Turns the print preview's three parameterless callbacks into the wrapper's events. Each one
    /// passes the wrapper as sender along with a new EventArgs.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxPrintPreviewEventMulticaster : XtremeCommandBars._DPrintPreviewEvents
    {
        
        private AxPrintPreview parent;
        
        public AxPrintPreviewEventMulticaster(AxPrintPreview parent)
        {
            this.parent = parent;
        }
        
        /// <summary>
        /// Nothing is returned to the control, so a handler cannot report back through this
        /// callback.
        /// </summary>
        public virtual void CloseClick()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnCloseClick(parent,e);
        }
        
        public virtual void PrintClick()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnPrintClick(parent,e);
        }
        
        public virtual void ReCreated()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnReCreated(parent,e);
        }
    }
}
#pragma warning restore 1591
