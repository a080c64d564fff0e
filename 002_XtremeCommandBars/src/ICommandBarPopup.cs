/*
 * Declares the dispatch interface for a popup command bar control. Through it .NET code can
 * delete, copy, clone, focus, execute, reset and measure the control, set its icon size, read or
 * change its caption, and reach its command bar. Every member is bound by DispId and dispatched to
 * the native object at run time, so the DispIds, not the order of declaration, decide which native
 * member runs.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	[ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("09028A35-789A-40D9-B564-7577DA549319")]
	public interface ICommandBarPopup
	{
		
		[DispId(16)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Delete();
		
		/// <summary>
		/// Before is an optional VARIANT, so callers may leave it out and pass only the target bar.
		/// </summary>
		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarControl Copy([MarshalAs(UnmanagedType.Interface)] CommandBar Bar, [MarshalAs(UnmanagedType.Struct), In, Optional] object Before);
		
		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetFocus();
		
		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Execute();
		
		/// <summary>
		/// The four edges come back through separate out parameters rather than as a struct.
		/// </summary>
		[DispId(25)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetRect(out int Left, out int Top, out int Right, out int Bottom);
		
		[DispId(27)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Reset();
		
		/// <summary>
		/// Recursive is also an optional VARIANT and may be omitted.
		/// </summary>
		[DispId(35)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBarControl Clone([MarshalAs(UnmanagedType.Struct), In, Optional] object Recursive);
		
		[DispId(37)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetIconSize([In] int cx, [In] int cy);

		[DispId(2)]
		string Caption
		{
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(3)]
		CommandBar CommandBar
		{
			[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}
	}
}
