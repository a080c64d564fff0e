/*
 * A delegate with the same parameter list as the DrawItem event method, including the in/out
 * Handled VARIANT; ComVisible(false) keeps it out of what is exposed to COM.
 */
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	[ComVisible(false)]
	public delegate void ICommandBarGalleryItemsEvents_DrawItemEventHandler([ComAliasName("stdole.OLE_HANDLE")] int hDC, [MarshalAs(UnmanagedType.Interface)] CommandBarGallery Gallery, [MarshalAs(UnmanagedType.Interface)] CommandBarGalleryItem Item, int x, int y, int cx, int cy, bool Enabled, bool Selected, bool Pressed, bool Checked, [MarshalAs(UnmanagedType.Struct), In, Out] ref object Handled);
}
