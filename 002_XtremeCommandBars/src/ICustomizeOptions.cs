/*
 * Declares the dispatch interface for customize dialog options. Its one method adds a page at an
 * index, given the page window's handle as a 32-bit OLE_HANDLE and a caption passed as a BSTR.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	[ComImport, Guid("A3829564-D3DB-49F4-AC22-14AA249772CB"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface ICustomizeOptions
	{
		
		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddPage(int nIndex, [ComAliasName("stdole.OLE_HANDLE")] int hWnd, [MarshalAs(UnmanagedType.BStr)] string Caption);
	}
}
