/*
 * Declares the dispatch event interface that the native gallery item collection calls so that a
 * client can draw an item itself.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	[ComImport, Guid("ADAA7B16-7BE8-42EC-870C-8849F5540F14"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface ICommandBarGalleryItemsEvents
	{
		/// <summary>
		/// Handled is a VARIANT passed in and out, so a value the handler stores in it goes back to
		/// the native caller.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DrawItem([ComAliasName("stdole.OLE_HANDLE")] int hDC, [MarshalAs(UnmanagedType.Interface)] CommandBarGallery Gallery, [MarshalAs(UnmanagedType.Interface)] CommandBarGalleryItem Item, int x, int y, int cx, int cy, bool Enabled, bool Selected, bool Pressed, bool Checked, [MarshalAs(UnmanagedType.Struct), In, Out] ref object Handled);
	}
}
