/*
 * Wraps the XtremeCommandBars ActiveX backstage controls for Windows Forms. AxBackstageSeparator
 * and AxBackstageListBox derive from AxHost and keep the control's typed interface in ocx. Each of
 * their properties and methods forwards to ocx, and throws InvalidActiveXStateException while ocx
 * is still null. Events run the other way: AttachInterfaces fills ocx, then CreateSink connects a
 * multicaster to the control's COM event interface. Each multicaster callback packs its arguments
 * into an event object and calls the wrapper's internal Raise method, and for ref parameters it
 * copies the field back after the handlers have run. The button multicaster does the same for
 * AxBackstageButton.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing.Design;
using System.Runtime.InteropServices;

namespace AxXtremeCommandBars
{
    // DBackstageButtonEvents_OLEDragOverEvent
    /// <summary>
    ///  _DBackstageButtonEvents_OLEDragOverEvent
    /// </summary>
    public class _DBackstageButtonEvents_OLEDragOverEvent
    {
        /// <summary>
        /// These are public mutable fields holding one drag-over callback's arguments. OLEDragOver
        /// reads back only effect after the handlers run, so edits to data, button, shift, x, y or
        /// state never reach the control.
        /// </summary>
        public XtremeCommandBars.DataObject data;
        public System.Int32 effect;
        public System.Int16 button;
        public System.Int16 shift;
        public System.Int32 x;
        public System.Int32 y;
        public System.Int16 state;

        /// <summary>
        /// Copies each argument into the field of the same name without checking it, so a null data
        /// or negative coordinates pass through unchanged.
        /// </summary>
        public _DBackstageButtonEvents_OLEDragOverEvent(XtremeCommandBars.DataObject data, System.Int32 effect, System.Int16 button, System.Int16 shift, System.Int32 x, System.Int32 y, System.Int16 state)
        {
            this.data = data;
            this.effect = effect;
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
            this.state = state;
        }
    }

    // DBackstageButtonEvents_OLEDragDropEvent
    /// <summary>
    ///  _DBackstageButtonEvents_OLEDragDropEvent
    /// </summary>
    public class _DBackstageButtonEvents_OLEDragDropEvent
    {
        /// <summary>
        /// Has the same shape as the drag-over arguments but no state field. OLEDragDrop again
        /// copies back only effect.
        /// </summary>
        public XtremeCommandBars.DataObject data;
        public System.Int32 effect;
        public System.Int16 button;
        public System.Int16 shift;
        public System.Int32 x;
        public System.Int32 y;

        public _DBackstageButtonEvents_OLEDragDropEvent(XtremeCommandBars.DataObject data, System.Int32 effect, System.Int16 button, System.Int16 shift, System.Int32 x, System.Int32 y)
        {
            this.data = data;
            this.effect = effect;
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }


    /// <summary>
    /// AxBackstageButtonEventMulticaster
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBackstageButtonEventMulticaster : XtremeCommandBars._DBackstageButtonEvents
    {
        /// <summary>
        /// This is the wrapper whose events are re-raised. It is also passed as sender, so handlers
        /// see the AxBackstageButton and not this multicaster.
        /// </summary>
        private AxBackstageButton parent;
        /// <summary>
        /// Stores parent without a null check, so with a null parent every callback throws
        /// NullReferenceException.
        /// </summary>
        public AxBackstageButtonEventMulticaster(AxBackstageButton parent)
        {
            this.parent = parent;
        }
        public virtual void Click()
        {
            // Callbacks without arguments get a fresh EventArgs and read nothing back.
            EventArgs e = new EventArgs();
            parent.RaiseOnClickEvent(parent, e);
        }
        public virtual void MouseDown(Int16 button, Int16 shift, Int32 x, Int32 y)
        {
            // Mouse callbacks take their arguments by value, so handler edits to the event object
            // are discarded.
            _DBackstageButtonEvents_MouseDownEvent e = new _DBackstageButtonEvents_MouseDownEvent(button, shift, x, y);
            parent.RaiseOnMouseDownEvent(parent, e);
        }
        public virtual void MouseMove(Int16 button, Int16 shift, Int32 x, Int32 y)
        {
            _DBackstageButtonEvents_MouseMoveEvent e = new _DBackstageButtonEvents_MouseMoveEvent(button, shift, x, y);
            parent.RaiseOnMouseMoveEvent(parent, e);
        }
        public virtual void MouseUp(Int16 button, Int16 shift, Int32 x, Int32 y)
        {
            _DBackstageButtonEvents_MouseUpEvent e = new _DBackstageButtonEvents_MouseUpEvent(button, shift, x, y);
            parent.RaiseOnMouseUpEvent(parent, e);
        }
        /// <summary>
        /// keyCode makes a round trip. It goes into the event object, handlers may overwrite
        /// e.keyCode, and the final value is written to the ref parameter. Example: the control
        /// passes 65 and a handler sets e.keyCode to 0, so the control gets 0. With no handler it
        /// gets 65 back.
        /// </summary>
        public virtual void KeyDown(ref Int16 keyCode, Int16 shift)
        {
            _DBackstageButtonEvents_KeyDownEvent e = new _DBackstageButtonEvents_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
            // This must stay after the Raise call, because copying earlier would lose every
            // handler's change.
            keyCode = e.keyCode;
        }
        /// <summary>
        /// Follows the KeyDown pattern for keyAscii: whatever a handler leaves in e.keyAscii is
        /// what the control receives.
        /// </summary>
        public virtual void KeyPress(ref Int16 keyAscii)
        {
            _DBackstageButtonEvents_KeyPressEvent e = new _DBackstageButtonEvents_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
            keyAscii = e.keyAscii;
        }
        /// <summary>
        /// Mirrors KeyDown. Only keyCode returns, because shift is passed by value and changes to
        /// e.shift are dropped.
        /// </summary>
        public virtual void KeyUp(ref Int16 keyCode, Int16 shift)
        {
            _DBackstageButtonEvents_KeyUpEvent e = new _DBackstageButtonEvents_KeyUpEvent(keyCode, shift);
            parent.RaiseOnKeyUpEvent(parent, e);
            keyCode = e.keyCode;
        }
        public virtual void DropDown()
        {
            EventArgs e = new EventArgs();
            // Raises through RaiseOnDropDown, not a RaiseOn...Event name, so it stays paired with
            // that method on the parent.
            parent.RaiseOnDropDown(parent, e);
        }
        /// <summary>
        /// effect makes a round trip like keyCode. If the control passes 1 and a handler sets
        /// e.effect to 0, the control receives 0. data and state go to the handlers only.
        /// </summary>
        public virtual void OLEDragOver(XtremeCommandBars.DataObject data, ref Int32 effect, Int16 button, Int16 shift, Int32 x, Int32 y, Int16 state)
        {
            _DBackstageButtonEvents_OLEDragOverEvent e = new _DBackstageButtonEvents_OLEDragOverEvent(data, effect, button, shift, x, y, state);
            parent.RaiseOnOLEDragOver(parent, e);
            effect = e.effect;
        }
        /// <summary>
        /// Same round trip for effect as OLEDragOver, without a state argument.
        /// </summary>
        public virtual void OLEDragDrop(XtremeCommandBars.DataObject data, ref Int32 effect, Int16 button, Int16 shift, Int32 x, Int32 y)
        {
            _DBackstageButtonEvents_OLEDragDropEvent e = new _DBackstageButtonEvents_OLEDragDropEvent(data, effect, button, shift, x, y);
            parent.RaiseOnOLEDragDrop(parent, e);
            effect = e.effect;
        }
        /// <summary>
        /// Forwards the control's ReCreated callback with empty EventArgs.
        /// </summary>
        public virtual void ReCreated()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnReCreated(parent, e);
        }
    }

    /// <summary>
    /// AxBackstageSeparator Wrapper Class
    /// </summary>
    [
    DesignTimeVisible(true),
    AxHost.ClsidAttribute("{0088a7c0-c3cb-4192-b015-bff56164ed07}")
    ]
    public class AxBackstageSeparator : AxHost
    {
        /// <summary>
        /// Typed interface of the live ActiveX control, set only by AttachInterfaces. It stays null
        /// until then, or if the cast there fails, and every member checks for that.
        /// </summary>
        private XtremeCommandBars._DBackstageSeparator ocx;
        /// <summary>
        /// Kept in a field so the sink object stays referenced while it is connected.
        /// </summary>
        private AxBackstageSeparatorEventMulticaster eventMulticaster;
        /// <summary>
        /// Connection handle from ConnectionPointCookie. DetachSink needs it to unhook the
        /// multicaster.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        /// <summary>
        /// The base constructor gets the same class id as the ClsidAttribute above, and AxHost
        /// creates the control from it.
        /// </summary>
        public AxBackstageSeparator()
            : base("0088a7c0-c3cb-4192-b015-bff56164ed07")
        {
            // Routes AxHost's about-box request to AboutBox, which itself needs ocx and throws
            // before the control exists.
            SetAboutBoxDelegate(new AxHost.AboutBoxDelegate(AboutBox));
        }
        /// <summary>
        /// DesignerSerializationVisibility.Hidden keeps designer code from saving this value, so
        /// set it at run time once the control is created. Before that, get and set throw
        /// InvalidActiveXStateException naming the property and whether it was a get or a set.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(1)
        ]
        public virtual bool Vertical
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("Vertical", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.Vertical;
            }
            set
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("Vertical", AxHost.ActiveXInvokeKind.PropertySet); }
                ocx.Vertical = value;
            }
        }//end of Vertical
        /// <summary>
        /// Passes the library's enum value through as is. The wrapper checks no range.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(6)
        ]
        public virtual XtremeCommandBars.XTPBackstageSeparatorControlAppearanceStyle Appearance
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("Appearance", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.Appearance;
            }
            set
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("Appearance", AxHost.ActiveXInvokeKind.PropertySet); }
                ocx.Appearance = value;
            }
        }//end of Appearance
        /// <summary>
        /// Hands the string straight to the control, with no null or format handling in the
        /// wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(-518)
        ]
        public virtual string MarkupText
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("MarkupText", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.MarkupText;
            }
            set
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("MarkupText", AxHost.ActiveXInvokeKind.PropertySet); }
                ocx.MarkupText = value;
            }
        }// end of MarkupText
        /// <summary>
        /// Same guarded forwarding. The list box declares its ReCreateReparented with the same
        /// DispId.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(10002000)
        ]
        public virtual bool ReCreateReparented
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("ReCreateReparented", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.ReCreateReparented;
            }
            set
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("ReCreateReparented", AxHost.ActiveXInvokeKind.PropertySet); }
                ocx.ReCreateReparented = value;
            }
        }// end of ReCreateReparented
        /// <summary>
        /// The separator's only event, raised by RaiseOnReCreated when the multicaster gets the
        /// control's callback.
        /// </summary>
        public event EventHandler ReCreated;
        /// <summary>
        /// BackstageSeparator's method AboutBox
        /// </summary>
        public virtual void AboutBox()
        {
            if (ocx == null) { throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke); }
            ocx.AboutBox();
        }
        /// <summary>
        /// Needs ocx from AttachInterfaces, since the cookie links the multicaster to ocx through
        /// _DBackstageSeparatorEvents. Any exception is caught and ignored, in which case cookie
        /// stays unset and ReCreated never fires.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                eventMulticaster = new AxBackstageSeparatorEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(XtremeCommandBars._DBackstageSeparatorEvents));
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Disconnecting stops callbacks into the multicaster. If CreateSink never set cookie, the
        /// call fails and that exception is swallowed like any other.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Casts the GetOcx result to the separator interface. If that fails, ocx stays null and
        /// every member then throws InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                ocx = (XtremeCommandBars._DBackstageSeparator)this.GetOcx();
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Called by the multicaster. With no subscribers nothing happens, and handlers run in
        /// subscription order on the caller's thread.
        /// </summary>
        internal void RaiseOnReCreated(object sender, EventArgs e)
        {
            if (ReCreated != null) { ReCreated(sender, e); }
        }
    }

    // _DBackstageSeparatorEventMulticaster
    /// <summary>
    /// AxBackstageSeparatorEventMulticaster
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBackstageSeparatorEventMulticaster : XtremeCommandBars._DBackstageSeparatorEvents
    {
        /// <summary>
        /// The wrapper to notify; it is also used as sender.
        /// </summary>
        private AxBackstageSeparator parent;
        public AxBackstageSeparatorEventMulticaster(AxBackstageSeparator parent)
        {
            this.parent = parent;
        }
        /// <summary>
        /// The separator's event interface has only this callback, so this one method is the whole
        /// sink.
        /// </summary>
        public virtual void ReCreated()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnReCreated(parent, e);
        }
    }

    // AxBackstageListBox Wrapper Class
    [
    DefaultEvent("ItemClick"),
    DesignTimeVisible(true),
    AxHost.ClsidAttribute("{64f332cd-52d8-4364-bfdc-c828980023b0}")
    ]
    public class AxBackstageListBox : AxHost
    {
        /// <summary>
        /// Same role as the separator's ocx, but typed to the list box interface and set by this
        /// class's AttachInterfaces.
        /// </summary>
        private XtremeCommandBars._DBackstageListBox ocx;
        private AxBackstageListBoxEventMulticaster eventMulticaster;
        private AxHost.ConnectionPointCookie cookie;
        /// <summary>
        /// The base constructor takes the class id matching this class's ClsidAttribute.
        /// </summary>
        public AxBackstageListBox()
            : base("64f332cd-52d8-4364-bfdc-c828980023b0")
        {
            SetAboutBoxDelegate(new AxHost.AboutBoxDelegate(AboutBox));
        }
        /// <summary>
        /// Forwards the theme enum unchanged, with the same null guard and hidden serialization as
        /// every property here.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(5)
        ]
        public virtual XtremeCommandBars.XTPVisualTheme VisualTheme
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("VisualTheme", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.VisualTheme;
            }
            set
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("VisualTheme", AxHost.ActiveXInvokeKind.PropertySet); }
                ocx.VisualTheme = value;
            }
        }// end of VisualTheme
        /// <summary>
        /// Plain boolean forwarding. Nothing is cached, so each read asks the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(18)
        ]
        public virtual bool ShowScrollBarAlways
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("ShowScrollBarAlways", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.ShowScrollBarAlways;
            }
            set
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("ShowScrollBarAlways", AxHost.ActiveXInvokeKind.PropertySet); }
                ocx.ShowScrollBarAlways = value;
            }
        }// end of ShowScrollBarAlways
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(10002000)
        ]
        public virtual bool ReCreateReparented
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("ReCreateReparented", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.ReCreateReparented;
            }
            set
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("ReCreateReparented", AxHost.ActiveXInvokeKind.PropertySet); }
                ocx.ReCreateReparented = value;
            }
        }// end of ReCreateReparented
        /// <summary>
        /// Read-only and Browsable(false), so it is absent from the property grid. Returns whatever
        /// object the control hands out, and the wrapper keeps no copy.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(1),
        Browsable(false)
        ]
        public virtual XtremeCommandBars.CommandBarGalleryItems Items
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("Items", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.Items;
            }
        }// end of Items
        /// <summary>
        /// Read-only pass-through of the control's gallery object, guarded like the rest.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(2),
        Browsable(false)
        ]
        public virtual XtremeCommandBars.CommandBarGallery Gallery
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("Gallery", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.Gallery;
            }
        }// end of Gallery
        /// <summary>
        /// Read-only pass-through of the icon collection. It throws before the control exists, like
        /// every member.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(3),
        Browsable(false)
        ]
        public virtual XtremeCommandBars.ImageManagerIcons Icons
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("Icons", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.Icons;
            }
        }// end of Icons
        /// <summary>
        /// Read-only pass-through of the tooltip settings object.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(14),
        Browsable(false)
        ]
        public virtual XtremeCommandBars.ToolTipContext ToolTipContext
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("ToolTipContext", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.ToolTipContext;
            }
        }// end of ToolTipContext
        /// <summary>
        /// Read-only pass-through of the paint manager.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [
        DispId(16),
        Browsable(false)
        ]
        public virtual XtremeCommandBars.PaintManager PaintManager
        {
            get
            {
                if (ocx == null) { throw new AxHost.InvalidActiveXStateException("PaintManager", AxHost.ActiveXInvokeKind.PropertyGet); }
                return ocx.PaintManager;
            }
        }// end of PaintManager
        /// <summary>
        /// DefaultEvent("ItemClick") makes this the handler the designer creates on double-click.
        /// </summary>
        public event _DBackstageListBoxEvents_ItemClickEventHandler ItemClick;
        /// <summary>
        /// Named with an Event suffix, so it sits beside the MouseDown member inherited from
        /// Control. Subscribe here to get the control's own button, shift and coordinates.
        /// </summary>
        public event _DBackstageListBoxEvents_MouseDownEventHandler MouseDownEvent;
        /// <summary>
        /// Same naming as MouseDownEvent, kept apart from Control's MouseUp.
        /// </summary>
        public event _DBackstageListBoxEvents_MouseUpEventHandler MouseUpEvent;
        public event EventHandler ReCreated;
        /// <summary>
        /// BackstageListBox's method CreateRecentFileListItems
        /// </summary>
        public virtual void CreateRecentFileListItems(XtremeCommandBars.RecentFileList recentFileList)
        {
            // Passes the list object unchanged. What items appear is decided by the control.
            if (ocx == null) { throw new AxHost.InvalidActiveXStateException("CreateRecentFileListItems", AxHost.ActiveXInvokeKind.MethodInvoke); }
            ocx.CreateRecentFileListItems(recentFileList);
        }
        /// <summary>
        /// BackstageListBox's method HitTest
        /// </summary>
        public virtual XtremeCommandBars.CommandBarGalleryItem HitTest(int x, int y)
        {
            // Forwards x and y without conversion and returns the control's result as it comes.
            if (ocx == null) { throw new AxHost.InvalidActiveXStateException("HitTest", AxHost.ActiveXInvokeKind.MethodInvoke); }
            return ocx.HitTest(x, y);
        }
        /// <summary>
        /// BackstageListBox's method AboutBox
        /// </summary>
        public virtual void AboutBox()
        {
            if (ocx == null) { throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke); }
            ocx.AboutBox();
        }
        /// <summary>
        /// Same contract as the separator's CreateSink, but wired to _DBackstageListBoxEvents,
        /// which carries ItemClick, MouseDown, MouseUp and ReCreated.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                eventMulticaster = new AxBackstageListBoxEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(XtremeCommandBars._DBackstageListBoxEvents));
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Unhooks the list box sink. Failures, including a cookie that was never set, are
        /// swallowed.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// If this cast fails, ocx stays null and each property or method throws
        /// InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                ocx = (XtremeCommandBars._DBackstageListBox)this.GetOcx();
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Each Raise method checks its own event for subscribers, so an unhandled event costs only
        /// the null test.
        /// </summary>
        internal void RaiseOnItemClick(object sender, _DBackstageListBoxEvents_ItemClickEvent e)
        {
            if (ItemClick != null) { ItemClick(sender, e); }
        }
        internal void RaiseOnMouseDownEvent(object sender, _DBackstageListBoxEvents_MouseDownEvent e)
        {
            if (MouseDownEvent != null) { MouseDownEvent(sender, e); }
        }
        internal void RaiseOnMouseUpEvent(object sender, _DBackstageListBoxEvents_MouseUpEvent e)
        {
            if (MouseUpEvent != null) { MouseUpEvent(sender, e); }
        }
        internal void RaiseOnReCreated(object sender, EventArgs e)
        {
            if (ReCreated != null) { ReCreated(sender, e); }
        }
    }

    // _DBackstageListBoxEvents_ItemClickEvent
    /// <summary>
    ///  _DBackstageListBoxEvents_ItemClickEvent
    /// </summary>
    public class _DBackstageListBoxEvents_ItemClickEvent
    {
        /// <summary>
        /// The clicked item as the control passed it. ItemClick reads nothing back, so replacing it
        /// has no effect on the control.
        /// </summary>
        public XtremeCommandBars.CommandBarGalleryItem item;

        public _DBackstageListBoxEvents_ItemClickEvent(XtremeCommandBars.CommandBarGalleryItem item)
        {
            this.item = item;
        }
    }

    // _DBackstageListBoxEvents_MouseDownEvent
    /// <summary>
    ///  _DBackstageListBoxEvents_MouseDownEvent
    /// </summary>
    public class _DBackstageListBoxEvents_MouseDownEvent
    {
        /// <summary>
        /// The list box mouse callbacks have no ref parameters, so changes to these fields go
        /// nowhere.
        /// </summary>
        public System.Int16 button;
        public System.Int16 shift;
        public System.Int32 x;
        public System.Int32 y;

        public _DBackstageListBoxEvents_MouseDownEvent(System.Int16 button, System.Int16 shift, System.Int32 x, System.Int32 y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    // _DBackstageListBoxEvents_MouseUpEvent
    /// <summary>
    ///  _DBackstageListBoxEvents_MouseUpEvent
    /// </summary>
    public class _DBackstageListBoxEvents_MouseUpEvent
    {
        /// <summary>
        /// Same by-value layout as the mouse-down arguments.
        /// </summary>
        public System.Int16 button;
        public System.Int16 shift;
        public System.Int32 x;
        public System.Int32 y;

        public _DBackstageListBoxEvents_MouseUpEvent(System.Int16 button, System.Int16 shift, System.Int32 x, System.Int32 y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }


    /// <summary>
    /// AxBackstageListBoxEventMulticaster
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBackstageListBoxEventMulticaster : XtremeCommandBars._DBackstageListBoxEvents
    {
        /// <summary>
        /// The wrapper to notify; it is also passed as sender.
        /// </summary>
        private AxBackstageListBox parent;
        public AxBackstageListBoxEventMulticaster(AxBackstageListBox parent)
        {
            this.parent = parent;
        }
        /// <summary>
        /// Wraps the item so it fits the event's single-argument payload.
        /// </summary>
        public virtual void ItemClick(XtremeCommandBars.CommandBarGalleryItem item)
        {
            _DBackstageListBoxEvents_ItemClickEvent e = new _DBackstageListBoxEvents_ItemClickEvent(item);
            parent.RaiseOnItemClick(parent, e);
        }
        public virtual void MouseDown(Int16 button, Int16 shift, Int32 x, Int32 y)
        {
            // Arguments are copied into a new object per call, so handlers never share an instance
            // between events.
            _DBackstageListBoxEvents_MouseDownEvent e = new _DBackstageListBoxEvents_MouseDownEvent(button, shift, x, y);
            parent.RaiseOnMouseDownEvent(parent, e);
        }
        public virtual void MouseUp(Int16 button, Int16 shift, Int32 x, Int32 y)
        {
            _DBackstageListBoxEvents_MouseUpEvent e = new _DBackstageListBoxEvents_MouseUpEvent(button, shift, x, y);
            parent.RaiseOnMouseUpEvent(parent, e);
        }
        /// <summary>
        /// Same ReCreated forwarding as the separator's multicaster, with empty EventArgs.
        /// </summary>
        public virtual void ReCreated()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnReCreated(parent, e);
        }
    }
}
