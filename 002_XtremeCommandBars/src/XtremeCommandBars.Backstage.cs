/*
 * Declares the managed view of three COM backstage controls (a button, a list box and a
 * separator). Each control gets a dispatch interface that managed code calls into, plus an event
 * interface that the component invokes, and one delegate for each of those event methods. Every
 * call travels through IDispatch by the DispId on each member, so those numbers, not the C# names,
 * bind this code to the component. The runtime supplies all member bodies, and no type here holds
 * state. Each delegate copies its event method's parameter list one to one, so a handler receives
 * exactly what the control raised, including ref values it can hand back.
 */
namespace XtremeCommandBars {
    /// <summary>
    /// ComImport with this GUID means no managed class implements the interface; the runtime wraps
    /// an existing COM object and queries it by this GUID, so the GUID must match the component's
    /// registration exactly. InterfaceIsIDispatch sends each member through IDispatch::Invoke by
    /// DispId rather than by vtable slot, so reordering members leaves binding intact but
    /// renumbering breaks it. DefaultMember names "Value" as the member reflection-based late
    /// binding uses when no name is given, and FHidden keeps the interface out of type-library
    /// browsers.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("56737751-7F27-46D2-91A1-0442FD6DA0DD")]
    [System.Reflection.DefaultMemberAttribute("Value")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageButton {
        
        /// <summary>
        /// DispId -552 is reused for AboutBox on the list box and separator interfaces; it takes
        /// nothing and returns nothing, and InternalCall means the runtime, not managed code,
        /// provides the body.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AboutBox();
    }
    
    /// <summary>
    /// Unlike the control interfaces, this event interface carries only FDispatchable, not FHidden.
    /// Its methods are invoked on a sink by the component, and each one has a delegate of identical
    /// shape further down.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("5677BE9B-8784-4B18-976D-F889C1F8B1E9")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageButtonEvents {
        
        /// <summary>
        /// Negative DispIds on these events are the standard OLE stock event numbers, the same ones
        /// the list box events reuse for MouseDown and MouseUp; positive numbers belong to the
        /// component itself.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-600)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Click();

        /// <summary>
        /// Button and Shift arrive by value as 16-bit integers. The ComAliasName tags only name the
        /// stdole pixel types for the type library; the values still marshal as plain 32-bit ints,
        /// so a press at pixel (12, 40) reaches the handler as x = 12, y = 40.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-605)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseDown(
            short Button, 
            short Shift, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

        /// <summary>
        /// Same four parameters in the same order as MouseDown; dispatch passes arguments by
        /// position, so the order here must match the component's declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-606)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseMove(
            short Button, 
            short Shift, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

        /// <summary>
        /// DispIds are scoped per interface, so reusing -607 on the list box event interface causes
        /// no clash with this one.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-607)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseUp(
            short Button, 
            short Shift, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

        /// <summary>
        /// KeyCode is ref with both In and Out, so its value goes to the handler and whatever the
        /// handler leaves in it is copied back to the control; Shift is by value, so changes to it
        /// are lost.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-602)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void KeyDown(
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyCode, 
            short Shift);

        /// <summary>
        /// The single in/out argument works like KeyCode above: if a handler sets KeyAscii to 65,
        /// the control reads 65 back after the call returns.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-603)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void KeyPress(
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyAscii);

        /// <summary>
        /// Mirrors KeyDown, with the same in/out KeyCode and by-value Shift.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-604)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void KeyUp(
                        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyCode, 
            short Shift);

        /// <summary>
        /// DispId 1 here is unrelated to DispId 1 on the list box or separator interfaces, because
        /// each interface has its own numbering.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void DropDown();

        /// <summary>
        /// Data is marshalled as a COM interface pointer to the component's data object rather than
        /// copied. Effect is in/out, so the drop effect a handler writes returns to the control.
        /// This event has a trailing state short that OLEDragDrop lacks.
        /// </summary>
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

        /// <summary>
        /// Takes the same leading six parameters as OLEDragOver without the state argument, so
        /// handlers for the two events cannot share one delegate type.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(301)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OLEDragDrop(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.DataObject Data, 
            [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Effect, 
            short Button, 
            short Shift, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

        /// <summary>
        /// DispId 10001000 is used for ReCreated on all three event interfaces in this namespace.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10001000)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReCreated();
    }

    /// <summary>
    /// ComVisible(false) keeps these delegates out of any COM export; they exist only so managed
    /// handlers can be attached with signatures matching the event methods.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_ClickEventHandler();

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_DropDownEventHandler();

    /// <summary>
    /// The delegate keeps the stdole alias attributes from the event method. They are metadata
    /// only, so a handler sees ordinary ints.
    /// </summary>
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

    /// <summary>
    /// The ref on KeyCode is kept so a handler's change flows back through whichever code invokes
    /// the delegate, matching the in/out event method.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_KeyDownEventHandler(
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyCode, 
        short Shift);

    /// <summary>
    /// Same single in/out argument as the KeyPress event method.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_KeyPressEventHandler(
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyAscii);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_KeyUpEventHandler(
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref short KeyCode, 
        short Shift);

    /// <summary>
    /// Seven parameters in the event method's exact order, including the in/out Effect and the
    /// trailing state.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_OLEDragOverEventHandler(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.DataObject Data, 
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Effect, 
        short Button, 
        short Shift, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y, 
        short state);
    
    /// <summary>
    /// Six parameters, without state, matching OLEDragDrop.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_OLEDragDropEventHandler(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.DataObject Data, 
        [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] ref int Effect, 
        short Button, 
        short Shift, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);

    /// <summary>
    /// Takes no arguments, like the ReCreated event method with DispId 10001000.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageButtonEvents_ReCreatedEventHandler();

    /// <summary>
    /// Read/write properties repeat the DispId on the property and on both accessors. Items,
    /// Gallery, Icons, ToolTipContext and PaintManager declare only get, so assigning to them will
    /// not compile; callers work through the object each one returns.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("01AFA23A-E970-416D-838B-AFF30EDC1D51")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageListBox {
        /// <summary>
        /// The XTPVisualTheme enum crosses IDispatch as its underlying integer, so the enum values
        /// must line up with the component's numbering.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        XtremeCommandBars.XTPVisualTheme VisualTheme {
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(5)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        /// <summary>
        /// Over IDispatch a C# bool marshals as VARIANT_BOOL, so true and false map to the COM
        /// boolean values.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        bool ShowScrollBarAlways {
            [System.Runtime.InteropServices.DispIdAttribute(18)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(18)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        /// <summary>
        /// Same DispId 10002000 and bool type as ReCreateReparented on the separator interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10002000)]
        bool ReCreateReparented {
            [System.Runtime.InteropServices.DispIdAttribute(10002000)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(10002000)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        /// <summary>
        /// Get-only: the returned gallery item collection is the control's own object reached
        /// through a COM reference, not a snapshot that could be replaced.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        XtremeCommandBars.CommandBarGalleryItems Items {
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }

        /// <summary>
        /// Gallery, Icons, ToolTipContext and PaintManager follow the same get-only pattern, each
        /// returning an object typed by the component's own interfaces.
        /// </summary>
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
        
        /// <summary>
        /// The recent file list is passed as a COM interface pointer. The method returns nothing,
        /// so any result shows only through the control's later state.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CreateRecentFileListItems(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.RecentFileList RecentFileList);
        
        /// <summary>
        /// Takes pixel coordinates like the mouse events and returns the gallery item at that point
        /// as a COM interface reference; the return MarshalAs makes the runtime wrap it rather than
        /// copy it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        XtremeCommandBars.CommandBarGalleryItem HitTest(
                        [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_XPOS_PIXELS")] int x, 
            [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_YPOS_PIXELS")] int y);
        
        /// <summary>
        /// AboutBox again, with the shared DispId -552.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AboutBox();
    }

    /// <summary>
    /// Four events, each with a matching delegate below; ReCreated keeps the shared DispId
    /// 10001000.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("FF56B3BE-A9B6-458C-8DBE-71B544CD06B4")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageListBoxEvents {
        
        /// <summary>
        /// The clicked item arrives as a COM interface reference, so a handler can read or change
        /// the live item.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ItemClick(
                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.CommandBarGalleryItem Item);

        /// <summary>
        /// Unlike the button's mouse events, x and y here carry no stdole aliases, but the
        /// marshalled layout is the same four values in the same order.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-605)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseDown(
            short Button, 
            short Shift, 
            int x, 
            int y);

        /// <summary>
        /// Same shape as MouseDown on this interface.
        /// </summary>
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

    /// <summary>
    /// A single interface-marshalled item, matching ItemClick.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageListBoxEvents_ItemClickEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] XtremeCommandBars.CommandBarGalleryItem Item);
    
    /// <summary>
    /// Plain int coordinates, matching this interface's MouseDown rather than the button's aliased
    /// version.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageListBoxEvents_MouseDownEventHandler(
        short Button, 
        short Shift, 
        int x, 
        int y);

    /// <summary>
    /// Same shape as the MouseUp event on this interface.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageListBoxEvents_MouseUpEventHandler(
        short Button, 
        short Shift, 
        int x, 
        int y);

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageListBoxEvents_ReCreatedEventHandler();

    /// <summary>
    /// Vertical, Appearance, MarkupText and ReCreateReparented are each read/write, with the DispId
    /// repeated on both accessors; AboutBox completes the interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("0607A23A-E970-416D-838B-AFF30EDC1D51")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageSeparator {
        /// <summary>
        /// A bool marshalled as VARIANT_BOOL, like the list box flags.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        bool Vertical {
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(1)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        /// <summary>
        /// The appearance enum crosses IDispatch as its underlying integer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        XtremeCommandBars.XTPBackstageSeparatorControlAppearanceStyle Appearance {
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(6)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        /// <summary>
        /// MarkupText uses the negative DispId -518 and crosses IDispatch as a BSTR; reading it
        /// gives a managed string copy.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-518)]
        string MarkupText {
            [System.Runtime.InteropServices.DispIdAttribute(-518)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(-518)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        /// <summary>
        /// Same DispId and type as the list box property of this name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10002000)]
        bool ReCreateReparented {
            [System.Runtime.InteropServices.DispIdAttribute(10002000)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.InteropServices.DispIdAttribute(10002000)]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// Shared AboutBox DispId -552.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AboutBox();
    }
    
    /// <summary>
    /// This event interface declares only ReCreated, so the separator raises no input events
    /// through it.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("C746B3BE-A9B6-458C-8DBE-71B544CD06B4")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DBackstageSeparatorEvents {

        [System.Runtime.InteropServices.DispIdAttribute(10001000)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReCreated();
    }

    /// <summary>
    /// The only delegate for separator events, taking no arguments like ReCreated.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DBackstageSeparatorEvents_ReCreatedEventHandler();
}
