/*
 * Declares the dispatch interface for a dialog bar, through which callers enable docking with
 * XTPToolBarFlags, set its size, read its window rectangle and delete it.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	[ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("235113E7-46A4-4F99-83D8-C6D3C2B390FC"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface IDialogBar
	{
		
		[DispId(8)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EnableDocking(XTPToolBarFlags dwFlags);
		
		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Delete();
		
		/// <summary>
		/// The rectangle comes back as four separate out integers.
		/// </summary>
		[DispId(17)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetWindowRect(out int Left, out int Top, out int Right, out int Bottom);
	
		[DispId(104)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetSize(int cx, int cy);
	}
}
