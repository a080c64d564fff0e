// The AxBackstageButton wrapper and its event argument classes, in the form of the other Backstage wrappers.
using System;
using System.Windows.Forms;
using System.ComponentModel;

namespace AxXtremeCommandBars
{
    public class _DBackstageButtonEvents_KeyDownEvent
    {
        public System.Int16 keyCode;
        public System.Int16 shift;

        public _DBackstageButtonEvents_KeyDownEvent(System.Int16 keyCode, System.Int16 shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class _DBackstageButtonEvents_KeyPressEvent
    {
        public System.Int16 keyAscii;

        public _DBackstageButtonEvents_KeyPressEvent(System.Int16 keyAscii)
        {
            this.keyAscii = keyAscii;
        }
    }

    public class _DBackstageButtonEvents_KeyUpEvent
    {
        public System.Int16 keyCode;
        public System.Int16 shift;

        public _DBackstageButtonEvents_KeyUpEvent(System.Int16 keyCode, System.Int16 shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class _DBackstageButtonEvents_MouseDownEvent
    {
        public System.Int16 button;
        public System.Int16 shift;
        public System.Int32 x;
        public System.Int32 y;

        public _DBackstageButtonEvents_MouseDownEvent(System.Int16 button, System.Int16 shift, System.Int32 x, System.Int32 y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    public class _DBackstageButtonEvents_MouseMoveEvent
    {
        public System.Int16 button;
        public System.Int16 shift;
        public System.Int32 x;
        public System.Int32 y;

        public _DBackstageButtonEvents_MouseMoveEvent(System.Int16 button, System.Int16 shift, System.Int32 x, System.Int32 y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    public class _DBackstageButtonEvents_MouseUpEvent
    {
        public System.Int16 button;
        public System.Int16 shift;
        public System.Int32 x;
        public System.Int32 y;

        public _DBackstageButtonEvents_MouseUpEvent(System.Int16 button, System.Int16 shift, System.Int32 x, System.Int32 y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    [
    DesignTimeVisible(true),
    AxHost.ClsidAttribute("{6c1f0b52-8e3d-4f7a-9b21-5d0e4a7c3f18}")
    ]
    public class AxBackstageButton : AxHost
    {
        public AxBackstageButton()
            : base("6c1f0b52-8e3d-4f7a-9b21-5d0e4a7c3f18")
        {
        }
        public event EventHandler ClickEvent;
        public event _DBackstageButtonEvents_MouseDownEventHandler MouseDownEvent;
        public event _DBackstageButtonEvents_MouseMoveEventHandler MouseMoveEvent;
        public event _DBackstageButtonEvents_MouseUpEventHandler MouseUpEvent;
        public event _DBackstageButtonEvents_KeyDownEventHandler KeyDownEvent;
        public event _DBackstageButtonEvents_KeyPressEventHandler KeyPressEvent;
        public event _DBackstageButtonEvents_KeyUpEventHandler KeyUpEvent;
        public event EventHandler DropDown;
        public event _DBackstageButtonEvents_OLEDragOverEventHandler OLEDragOver;
        public event _DBackstageButtonEvents_OLEDragDropEventHandler OLEDragDrop;
        public event EventHandler ReCreated;
        internal void RaiseOnClickEvent(object sender, EventArgs e)
        {
            if (ClickEvent != null) { ClickEvent(sender, e); }
        }
        internal void RaiseOnMouseDownEvent(object sender, _DBackstageButtonEvents_MouseDownEvent e)
        {
            if (MouseDownEvent != null) { MouseDownEvent(sender, e); }
        }
        internal void RaiseOnMouseMoveEvent(object sender, _DBackstageButtonEvents_MouseMoveEvent e)
        {
            if (MouseMoveEvent != null) { MouseMoveEvent(sender, e); }
        }
        internal void RaiseOnMouseUpEvent(object sender, _DBackstageButtonEvents_MouseUpEvent e)
        {
            if (MouseUpEvent != null) { MouseUpEvent(sender, e); }
        }
        internal void RaiseOnKeyDownEvent(object sender, _DBackstageButtonEvents_KeyDownEvent e)
        {
            if (KeyDownEvent != null) { KeyDownEvent(sender, e); }
        }
        internal void RaiseOnKeyPressEvent(object sender, _DBackstageButtonEvents_KeyPressEvent e)
        {
            if (KeyPressEvent != null) { KeyPressEvent(sender, e); }
        }
        internal void RaiseOnKeyUpEvent(object sender, _DBackstageButtonEvents_KeyUpEvent e)
        {
            if (KeyUpEvent != null) { KeyUpEvent(sender, e); }
        }
        internal void RaiseOnDropDown(object sender, EventArgs e)
        {
            if (DropDown != null) { DropDown(sender, e); }
        }
        internal void RaiseOnOLEDragOver(object sender, _DBackstageButtonEvents_OLEDragOverEvent e)
        {
            if (OLEDragOver != null) { OLEDragOver(sender, e); }
        }
        internal void RaiseOnOLEDragDrop(object sender, _DBackstageButtonEvents_OLEDragDropEvent e)
        {
            if (OLEDragDrop != null) { OLEDragDrop(sender, e); }
        }
        internal void RaiseOnReCreated(object sender, EventArgs e)
        {
            if (ReCreated != null) { ReCreated(sender, e); }
        }
    }
}
