/*
 * Declares the dispatch interface that manages frame shadows by window handle. EnableShadow
 * returns a FrameShadow for a given window, GetShadow and IsShadowEnabled query by the same
 * handle, and DisableShadow also takes that handle. The SetGlobal methods,
 * SetDefaultBlendingOptions and FreezeUpdates take no handle and so do not name any one window.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	[ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("A933B37E-9BF8-4337-959A-4629C9286C7A")]
	public interface IFrameShadowManager
	{
		
		/// <summary>
		/// Only the two offsets and Transparency have defaults, so a C# caller who leaves them out
		/// gets 0 for each; the handle, color and both sizes must always be given. Color is an
		/// OLE_COLOR carried as an unsigned 32-bit value.
		/// </summary>
		[DispId(11)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		FrameShadow EnableShadow([ComAliasName("stdole.OLE_HANDLE")] int hWnd, [ComAliasName("stdole.OLE_COLOR")] uint Color, int OuterSize, int InnerSize, int xOffset = 0, int yOffset = 0, short Transparency = 0);
		
		[DispId(12)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DisableShadow([ComAliasName("stdole.OLE_HANDLE")] int hWnd);
		
		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool IsShadowEnabled([ComAliasName("stdole.OLE_HANDLE")] int hWnd);
		
		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		FrameShadow GetShadow([ComAliasName("stdole.OLE_HANDLE")] int hWnd);
		
		/// <summary>
		/// Takes a single bool, the same as FrameShadow.FreezeUpdates, but applies through the
		/// manager rather than one shadow.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void FreezeUpdates(bool freeze);
		
		[DispId(16)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetGlobalOuterSize(int size);
		
		[DispId(17)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetGlobalInnerSize(int size);
		
		/// <summary>
		/// The offsets carry stdole pixel-size aliases but marshal as plain ints.
		/// </summary>
		[DispId(18)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetGlobalOffset([ComAliasName("stdole.OLE_XSIZE_PIXELS")] int OffsetX, [ComAliasName("stdole.OLE_YSIZE_PIXELS")] int OffsetY);
		
		[DispId(19)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetGlobalColor([ComAliasName("stdole.OLE_COLOR")] uint Color);
		
		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetGlobalTransparency(short Transparency);
		
		/// <summary>
		/// Default and global blending take the same pair of VARIANT arguments as
		/// FrameShadow.SetBlendingOptions.
		/// </summary>
		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetDefaultBlendingOptions([MarshalAs(UnmanagedType.Struct)] object factors, [MarshalAs(UnmanagedType.Struct)] object positions);
		
		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetGlobalBlendingOptions([MarshalAs(UnmanagedType.Struct)] object factors, [MarshalAs(UnmanagedType.Struct)] object positions);
	}
}
