/*
 * Declares a hidden dispatch interface for global command bar settings that creates PropExchange
 * objects and exposes the shared ResourceImages object; the FHidden flag keeps it out of type
 * library browsers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	[ComImport, Guid("34A3B4EE-FEBF-4C62-BD49-AC6556035154"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface ICommandBarsGlobalSettings
	{
		
		[DispId(107)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		PropExchange CreatePropExchange();

		[DispId(108)]
		ResourceImages ResourceImages
		{
			[DispId(108), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}
	}
}
