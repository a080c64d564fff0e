/*
 * Bridges COM connection-point events from print preview and backstage button objects to .NET
 * delegates. Each subscription made through the event provider gets its own sink helper holding
 * one delegate. The helper is advised on a connection point that is looked up lazily from the
 * wrapped object's IConnectionPointContainer, and it is kept in a list together with its cookie.
 * When the COM source calls a sink method, the helper invokes its delegate if one is set, passing
 * ref arguments through so that a handler's changes flow back. Removing the last subscription, or
 * disposing, unadvises and releases the connection point, and the next add initialises it again.
 */
namespace XtremeCommandBars
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Threading;

    /// <summary>
    /// ClassInterfaceType.None means COM sees this object only through the interfaces it
    /// implements, here the event interface that the provider hands to Advise.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DPrintPreviewEvents_SinkHelper : _DPrintPreviewEvents
    {
        /// <summary>
        /// Cookie returned by Advise for this helper. The provider later passes it to Unadvise to
        /// detach exactly this subscription.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Only one of the three delegate fields is set per helper, by the matching add_ method.
        /// The others stay null, so their callbacks do nothing for this helper.
        /// </summary>
        public _DPrintPreviewEvents_CloseClickEventHandler m_CloseClickDelegate;
        public _DPrintPreviewEvents_PrintClickEventHandler m_PrintClickDelegate;
        public _DPrintPreviewEvents_ReCreatedEventHandler m_ReCreatedDelegate;

        /// <summary>
        /// Internal, so only code in this assembly, such as the provider, creates helpers.
        /// </summary>
        internal _DPrintPreviewEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_CloseClickDelegate = null;
            this.m_PrintClickDelegate = null;
            this.m_ReCreatedDelegate = null;
        }

        /// <summary>
        /// Called by the COM source through the event interface once this helper is advised. The
        /// null check turns the notification into a no-op when this helper serves a different
        /// event.
        /// </summary>
        public void CloseClick()
        {
            if (this.m_CloseClickDelegate != null)
            {
                this.m_CloseClickDelegate();
            }
        }

        public void PrintClick()
        {
            if (this.m_PrintClickDelegate != null)
            {
                this.m_PrintClickDelegate();
            }
        }

        public void ReCreated()
        {
            if (this.m_ReCreatedDelegate != null)
            {
                this.m_ReCreatedDelegate();
            }
        }
    }

    /// <summary>
    /// Implements the add_/remove_ accessors of _DPrintPreviewEvents_Event over one connection
    /// point shared by all subscriptions. Before the first add, and after the last removal, both
    /// m_ConnectionPoint and m_aEventSinkHelpers are null. Otherwise both are set, and the list
    /// holds one advised helper per live subscription.
    /// </summary>
    internal sealed class _DPrintPreviewEvents_EventProvider : _DPrintPreviewEvents_Event, IDisposable
    {
        /// <summary>
        /// Set by the constructor and never cleared, so Init can run again after the connection
        /// point has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Helpers are kept in subscription order. Removal scans from the front, so with duplicate
        /// handlers the earliest subscription is detached first.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Locking on this makes the lazy Init and the list update atomic with respect to the other
        /// accessors and Dispose. Adding the same handler twice creates two helpers and two Advise
        /// calls, so it runs twice per event and needs two removals.
        /// </summary>
        public void add_CloseClick(_DPrintPreviewEvents_CloseClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DPrintPreviewEvents_SinkHelper sinkHelper = new _DPrintPreviewEvents_SinkHelper();
                int dwCookie = 0;
                // If Advise throws, the helper is never added to the list, so the list only ever
                // contains advised helpers.
                this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                sinkHelper.m_dwCookie = dwCookie;
                sinkHelper.m_CloseClickDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same pattern as add_CloseClick, storing the handler in m_PrintClickDelegate.
        /// </summary>
        public void add_PrintClick(_DPrintPreviewEvents_PrintClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DPrintPreviewEvents_SinkHelper sinkHelper = new _DPrintPreviewEvents_SinkHelper();
                int dwCookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                sinkHelper.m_dwCookie = dwCookie;
                sinkHelper.m_PrintClickDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same pattern as add_CloseClick, storing the handler in m_ReCreatedDelegate.
        /// </summary>
        public void add_ReCreated(_DPrintPreviewEvents_ReCreatedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DPrintPreviewEvents_SinkHelper sinkHelper = new _DPrintPreviewEvents_SinkHelper();
                int dwCookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                sinkHelper.m_dwCookie = dwCookie;
                sinkHelper.m_ReCreatedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Runs only under the lock, from an add_ method that finds m_ConnectionPoint null. It asks
        /// the container for the connection point whose interface id is the GUID of
        /// _DPrintPreviewEvents. If that call throws, m_ConnectionPoint stays null and the next add
        /// tries again.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint point = null;
            Guid interface_id = typeof(_DPrintPreviewEvents).GUID;
            this.m_ConnectionPointContainer.FindConnectionPoint(ref interface_id, out point);
            this.m_ConnectionPoint = point;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Only helpers with a CloseClick delegate are matched, so a PrintClick or ReCreated
        /// subscription with the same target is never detached here. Delegate Equals compares
        /// target and method, so a newly built delegate for the same method matches. With no
        /// subscriptions, or an unknown handler, nothing happens.
        /// </summary>
        public void remove_CloseClick(_DPrintPreviewEvents_CloseClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is read before RemoveAt. The loop breaks right after removing, so the
                    // stale bound is never used to index the shortened list.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DPrintPreviewEvents_SinkHelper helper = (_DPrintPreviewEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_CloseClickDelegate != null) && helper.m_CloseClickDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count <= 1 means the removed helper was the last one. Example: with
                            // CloseClick and PrintClick subscribed, count is 2 when CloseClick is
                            // removed, so the point stays. Removing PrintClick next sees count 1
                            // and releases the point, and a later add runs Init again.
                            if (count <= 1)
                            {
                                // Drops this wrapper's reference to the connection point. Nulling
                                // both fields restores the unsubscribed state that the add_
                                // methods test for.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same matching and release rules as remove_CloseClick, applied to m_PrintClickDelegate.
        /// </summary>
        public void remove_PrintClick(_DPrintPreviewEvents_PrintClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DPrintPreviewEvents_SinkHelper helper = (_DPrintPreviewEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_PrintClickDelegate != null) && helper.m_PrintClickDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same matching and release rules as remove_CloseClick, applied to m_ReCreatedDelegate.
        /// </summary>
        public void remove_ReCreated(_DPrintPreviewEvents_ReCreatedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DPrintPreviewEvents_SinkHelper helper = (_DPrintPreviewEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ReCreatedDelegate != null) && helper.m_ReCreatedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// rcw must implement IConnectionPointContainer, or the cast throws InvalidCastException
        /// here rather than at the first subscription. No connection point is looked up until the
        /// first add.
        /// </summary>
        public _DPrintPreviewEvents_EventProvider(object rcw)
        {
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)rcw;
        }

        /// <summary>
        /// Unadvises every remaining helper by its cookie, then releases and clears state as on the
        /// last removal. A second call finds m_ConnectionPoint null and skips the cleanup. Because
        /// the container is kept, an add after Dispose calls Init and subscribes again.
        /// </summary>
        public void Dispose()
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint != null)
                {
                    foreach (_DPrintPreviewEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    {
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            // Runs outside the lock and whether or not anything was subscribed.
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Uses the same one-delegate-per-callback scheme as the print preview helper, covering eleven
    /// callbacks. Each method forwards only when its own delegate is set.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DBackstageButtonEvents_SinkHelper : _DBackstageButtonEvents
    {
        /// <summary>
        /// Advise cookie for this helper, 0 until it is assigned.
        /// </summary>
        public int m_dwCookie;
        public _DBackstageButtonEvents_ClickEventHandler m_ClickDelegate;
        public _DBackstageButtonEvents_MouseDownEventHandler m_MouseDownDelegate;
        public _DBackstageButtonEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public _DBackstageButtonEvents_MouseUpEventHandler m_MouseUpDelegate;
        public _DBackstageButtonEvents_KeyDownEventHandler m_KeyDownDelegate;
        public _DBackstageButtonEvents_KeyPressEventHandler m_KeyPressDelegate;
        public _DBackstageButtonEvents_KeyUpEventHandler m_KeyUpDelegate;
        public _DBackstageButtonEvents_DropDownEventHandler m_DropDownDelegate;
        public _DBackstageButtonEvents_OLEDragOverEventHandler m_OLEDragOverDelegate;
        public _DBackstageButtonEvents_OLEDragDropEventHandler m_OLEDragDropDelegate;
        public _DBackstageButtonEvents_ReCreatedEventHandler m_ReCreatedDelegate;

        internal _DBackstageButtonEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_MouseDownDelegate = null;
            this.m_MouseMoveDelegate = null;
            this.m_MouseUpDelegate = null;
            this.m_KeyDownDelegate = null;
            this.m_KeyPressDelegate = null;
            this.m_KeyUpDelegate = null;
            this.m_DropDownDelegate = null;
            this.m_OLEDragOverDelegate = null;
            this.m_OLEDragDropDelegate = null;
            this.m_ReCreatedDelegate = null;
        }

        public void Click()
        {
            if (this.m_ClickDelegate != null)
            {
                this.m_ClickDelegate();
            }
        }

        public void DropDown()
        {
            if (this.m_DropDownDelegate != null)
            {
                this.m_DropDownDelegate();
            }
        }

        /// <summary>
        /// KeyCode is passed by ref to the handler, so a value the handler writes goes back to this
        /// method's caller. With no handler, KeyCode comes back unchanged.
        /// </summary>
        public void KeyDown(ref short KeyCode, short Shift)
        {
            if (this.m_KeyDownDelegate != null)
            {
                this.m_KeyDownDelegate(ref KeyCode, Shift);
            }
        }

        /// <summary>
        /// KeyAscii is forwarded by ref, so the handler can replace the character code seen by the
        /// caller.
        /// </summary>
        public void KeyPress(ref short KeyAscii)
        {
            if (this.m_KeyPressDelegate != null)
            {
                this.m_KeyPressDelegate(ref KeyAscii);
            }
        }

        public void KeyUp(ref short KeyCode, short Shift)
        {
            if (this.m_KeyUpDelegate != null)
            {
                this.m_KeyUpDelegate(ref KeyCode, Shift);
            }
        }

        /// <summary>
        /// Button, shift and coordinates are forwarded unchanged. This code does not interpret
        /// them.
        /// </summary>
        public void MouseDown(short Button, short Shift, int x, int y)
        {
            if (this.m_MouseDownDelegate != null)
            {
                this.m_MouseDownDelegate(Button, Shift, x, y);
            }
        }

        public void MouseMove(short Button, short Shift, int x, int y)
        {
            if (this.m_MouseMoveDelegate != null)
            {
                this.m_MouseMoveDelegate(Button, Shift, x, y);
            }
        }

        public void MouseUp(short Button, short Shift, int x, int y)
        {
            if (this.m_MouseUpDelegate != null)
            {
                this.m_MouseUpDelegate(Button, Shift, x, y);
            }
        }

        /// <summary>
        /// Effect is forwarded by ref, so the handler can report the drop effect back to the
        /// caller. The remaining arguments are passed as received.
        /// </summary>
        public void OLEDragDrop(DataObject Data, ref int Effect, short Button, short Shift, int x, int y)
        {
            if (this.m_OLEDragDropDelegate != null)
            {
                this.m_OLEDragDropDelegate(Data, ref Effect, Button, Shift, x, y);
            }
        }

        /// <summary>
        /// Same forwarding as OLEDragDrop, with the extra State argument passed through unchanged.
        /// </summary>
        public void OLEDragOver(DataObject Data, ref int Effect, short Button, short Shift, int x, int y, short State)
        {
            if (this.m_OLEDragOverDelegate != null)
            {
                this.m_OLEDragOverDelegate(Data, ref Effect, Button, Shift, x, y, State);
            }
        }

        public void ReCreated()
        {
            if (this.m_ReCreatedDelegate != null)
            {
                this.m_ReCreatedDelegate();
            }
        }
    }
}
