/*
 * Declares the dispatch interface for a collection of context menus, each one a CommandBar. Menus
 * can be created by id and caption, looked up by id, added from an existing popup bar object,
 * deleted all at once, and enumerated with foreach.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Collections;

namespace XtremeCommandBars
{
	[ComImport, Guid("777CBB00-0690-4528-8656-E33E61F39377"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface ICommandBarsContextMenus : IEnumerable
	{
		
		/// <summary>
		/// Uses the standard DispId -4 enumerator slot; the custom marshaler turns the native
		/// enumerator into a .NET IEnumerator.
		/// </summary>
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
		
		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBar Add([In] int Id, [MarshalAs(UnmanagedType.BStr), In] string Caption);
		
		[DispId(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CommandBar Find([In] int Id);
		
		[DispId(5)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DeleteAll();
		
		/// <summary>
		/// The parameter is typed object and is marshaled as an IDispatch pointer.
		/// </summary>
		[DispId(6)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddPopup([MarshalAs(UnmanagedType.IDispatch)] object PopupBar);
	}
}
