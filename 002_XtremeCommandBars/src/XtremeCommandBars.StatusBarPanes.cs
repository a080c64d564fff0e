/*
 * Declares three late-bound COM dispatch interfaces through which managed code drives progress,
 * slider and switch panes in a status bar. Each interface is matched to the COM object by its
 * Guid. Each member call is sent through IDispatch by its DispId, so the numbers decide what runs,
 * not the member order or the attribute order. The three interfaces repeat one block of pane
 * members under identical DispIds, then reuse 120 to 0x7c for members of their own; 0x7a, for
 * example, is Value on the progress and slider panes but Checked on the switch pane. No managed
 * class implements them, so instances come only from casting an existing COM object.
 */
namespace XtremeCommandBars
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport gives this interface no managed body: casting a COM object to it asks that object
    /// for this Guid, and a mismatched Guid makes the cast fail.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("7889783d-a5d8-4569-8690-592295c5583a"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface StatusBarProgressPane
    {
        /// <summary>
        /// Width and the members after it through Dark carry the same DispIds in all three
        /// interfaces; changing a number in one interface alone would make the same property name
        /// reach a different COM member depending on the pane type.
        /// </summary>
        [DispId(2)]
        int Width
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
            set;
        }
        [DispId(3)]
        XTPStatusPaneStyle Style
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
            get;
            // The order of DispId and MethodImpl inside the brackets varies from accessor to
            // accessor and has no effect; only the DispId value matters.
            [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(7)]
        bool Visible
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
            set;
        }
        /// <summary>
        /// ComAliasName only records that the type library types this as OLE_HANDLE; on the managed
        /// side the value travels as a plain 32-bit int.
        /// </summary>
        [ComAliasName("stdole.OLE_HANDLE"), DispId(10)]
        int Handle
        {
            [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
            set;
        }
        [DispId(11)]
        string ToolTip
        {
            [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
            set;
        }
        [DispId(15)]
        bool BeginGroup
        {
            [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x10)]
        string Caption
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
            set;
        }
        [DispId(0x12)]
        bool Enabled
        {
            [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x15)]
        bool Customizable
        {
            [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x15)]
            set;
        }
        [DispId(0x16)]
        XTPControlHideFlags HideFlags
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x16)]
            get;
            [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x1a)]
        bool Dark
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
            set;
        }
        /// <summary>
        /// Nothing in this declaration keeps Value between Min and Max. Each setter is a separate
        /// dispatch call, so any range check happens inside the COM object at each step, in the
        /// order the caller sets them.
        /// </summary>
        [DispId(120)]
        int Min
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(120)]
            get;
            [DispId(120), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x79)]
        int Max
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x79)]
            get;
            [DispId(0x79), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x7a)]
        int Value
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7a)]
            get;
            [DispId(0x7a), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        /// <summary>
        /// Id and Index have only getters, so a pane's identity and position can be read through
        /// this interface but never assigned.
        /// </summary>
        [DispId(4)]
        int Id
        {
            [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
            get;
        }
        [DispId(5)]
        int Index
        {
            [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
            get;
        }

        /// <summary>
        /// Remove takes no argument, so it targets the pane behind this reference rather than one
        /// chosen by Id or Index.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Remove();
        /// <summary>
        /// The bounds come back as four separate out integers rather than a structure, so a caller
        /// must supply all four variables; with Left 10 and Right 110 the horizontal span works out
        /// to 100.
        /// </summary>
        [DispId(0x17), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetRect(out int Left, out int Top, out int Right, out int Bottom);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x14d)]
        void RedrawPane();
        /// <summary>
        /// RedrawProgress has its own DispId, 0x14e, next to RedrawPane's 0x14d, and of the three
        /// interfaces only the progress pane declares it.
        /// </summary>
        [DispId(0x14e), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void RedrawProgress();
    }

    /// <summary>
    /// The slider pane has the same members and DispIds as the progress pane, including Min, Max
    /// and Value at 120 to 0x7a. It lacks RedrawProgress and adds two calls at 0x7b and 0x7c.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("4579783d-a5d8-4569-8690-592295c5583a"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface StatusBarSliderPane
    {
        [DispId(2)]
        int Width
        {
            [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
            set;
        }
        [DispId(3)]
        XTPStatusPaneStyle Style
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
            get;
            [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(7)]
        bool Visible
        {
            [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(10), ComAliasName("stdole.OLE_HANDLE")]
        int Handle
        {
            [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(11)]
        string ToolTip
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
            get;
            [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(15)]
        bool BeginGroup
        {
            [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x10)]
        string Caption
        {
            [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
            set;
        }
        [DispId(0x12)]
        bool Enabled
        {
            [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x15)]
        bool Customizable
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x15)]
            get;
            [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x16)]
        XTPControlHideFlags HideFlags
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x16)]
            get;
            [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x1a)]
        bool Dark
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
            get;
            [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(120)]
        int Min
        {
            [DispId(120), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(120), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x79)]
        int Max
        {
            [DispId(0x79), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x79)]
            set;
        }
        [DispId(0x7a)]
        int Value
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7a)]
            get;
            [DispId(0x7a), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(4)]
        int Id
        {
            [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
            get;
        }
        [DispId(5)]
        int Index
        {
            [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
            get;
        }

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        void Remove();
        [DispId(0x17), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetRect(out int Left, out int Top, out int Right, out int Bottom);
        [DispId(0x14d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void RedrawPane();
        /// <summary>
        /// Tooltip text goes to the part of the slider selected by the XTPSliderCommand value and
        /// is marshaled as a BSTR. This is apart from the pane-wide ToolTip property at DispId 11.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x7b)]
        void SetTooltipPart(XTPSliderCommand Command, [MarshalAs(UnmanagedType.BStr)] string ToolTip);
        /// <summary>
        /// Ticks is declared as object, marshaled as a VARIANT and passed in only, so a scalar or
        /// an array can be handed over. This declaration does not fix which shapes the COM side
        /// accepts.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x7c)]
        void SetTicks([MarshalAs(UnmanagedType.Struct), In] object Ticks);
    }

    /// <summary>
    /// The switch pane keeps the common pane members but has no Min, Max or Value. In the DispIds
    /// from 120 to 0x7c it instead carries a set of switches addressed by integer Id, so those
    /// numbers mean something different here than on the other two panes.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("4569783d-a5d8-4569-8690-592295c5583a")]
    public interface StatusBarSwitchPane
    {
        [DispId(2)]
        int Width
        {
            [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(3)]
        XTPStatusPaneStyle Style
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
            get;
            [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(7)]
        bool Visible
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
            get;
            [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(10), ComAliasName("stdole.OLE_HANDLE")]
        int Handle
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
            set;
        }
        [DispId(11)]
        string ToolTip
        {
            [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(15)]
        bool BeginGroup
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
            get;
            [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x10)]
        string Caption
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
            get;
            [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x12)]
        bool Enabled
        {
            [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x12)]
            set;
        }
        [DispId(0x15)]
        bool Customizable
        {
            [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x16)]
        XTPControlHideFlags HideFlags
        {
            [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(0x1a)]
        bool Dark
        {
            [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        /// <summary>
        /// Checked is an int, not a bool, and shares DispId 0x7a with Value on the other panes; the
        /// values it takes are set by the COM object.
        /// </summary>
        [DispId(0x7a)]
        int Checked
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7a)]
            get;
            [DispId(0x7a), MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        [DispId(4)]
        int Id
        {
            [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
            get;
        }
        [DispId(5)]
        int Index
        {
            [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
            get;
        }

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        void Remove();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x17)]
        void GetRect(out int Left, out int Top, out int Right, out int Bottom);
        [DispId(0x14d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void RedrawPane();
        /// <summary>
        /// The caller chooses the Id, and the tooltip is sent as a BSTR. That same Id is the key
        /// for RemoveSwitch, EnableSwitch and the SwitchTooltip indexer, so callers must keep track
        /// of the Ids they add.
        /// </summary>
        [DispId(120), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AddSwitch(int Id, [MarshalAs(UnmanagedType.BStr)] string ToolTip);
        /// <summary>
        /// RemoveSwitch takes only the Id given to AddSwitch and reuses DispId 0x79, which is Max
        /// on the progress and slider panes.
        /// </summary>
        [DispId(0x79), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void RemoveSwitch(int Id);
        /// <summary>
        /// EnableSwitch acts on a single switch chosen by Id and is separate from the pane-wide
        /// Enabled property at DispId 0x12.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x7b)]
        void EnableSwitch(int Id, bool Enable);
        /// <summary>
        /// IndexerName gives this C# indexer the member name SwitchTooltip, which other .NET
        /// languages see as a property of that name. C# callers write pane[id] to read or replace
        /// the tooltip of the switch with that Id.
        /// </summary>
        [IndexerName("SwitchTooltip"), DispId(0x7c)]
        string this[int Id]
        {
            // The getter's return value is marshaled from a BSTR, so the tooltip arrives as a
            // managed string.
            [DispId(0x7c), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.BStr)]
            get;
            // The param target applies BStr marshaling to the assigned value, matching the getter,
            // so both directions use the same string format under DispId 0x7c.
            [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x7c)][param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
    }
}
