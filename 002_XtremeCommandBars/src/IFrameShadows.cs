/*
 * Declares an enumerable dispatch collection of frame shadows whose only member is the standard
 * enumerator.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Collections;

namespace XtremeCommandBars
{
	[ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("4DDF529C-F2DA-4617-AD07-FE7F08C16C0B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface IFrameShadows : IEnumerable
	{
		
		/// <summary>
		/// The custom marshaler turns the enumerator returned at DispId -4 into a .NET IEnumerator
		/// so that foreach can walk the shadows; new hides the inherited IEnumerable member.
		/// </summary>
		[DispId(-4)]
		[TypeLibFunc(TypeLibFuncFlags.FRestricted)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new System.Collections.IEnumerator GetEnumerator();
	}
}
