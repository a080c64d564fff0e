/*
 * Declares the dispatch interface for command bar options. These cover icon sizes for normal,
 * large and popup icons, a list of hidden commands, DPI scaling switches, keyboard cue behavior,
 * whether the expand button is always shown, and the font. Setters and getters come in matching
 * sets, such as SetIconSize with GetIconWidth and GetIconHeight, and SetPopupIconSize with
 * GetPopupIconWidth and GetPopupIconHeight.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XtremeCommandBars
{
	[ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("25B3D1C9-48B2-4CCF-B8D7-CFD6A679F837"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface ICommandBarsOptions
	{
		
		[DispId(9)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetIconSize([In] bool LargeIcons, [In] int cx, [In] int cy);
		
		/// <summary>
		/// Takes the same LargeIcons flag that SetIconSize takes; width and height are read through
		/// separate calls.
		/// </summary>
		[DispId(43)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetIconWidth([In] bool LargeIcons);

		[DispId(44)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetIconHeight([In] bool LargeIcons);

		/// <summary>
		/// Commands are added one id at a time, while RemoveHiddenCommands takes no argument.
		/// </summary>
		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void AddHiddenCommand([In] int Command);

		[DispId(18)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetPopupIconSize([In] int cx, [In] int cy);
		
		[DispId(41)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetPopupIconWidth();
		
		[DispId(42)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetPopupIconHeight();
		
		[DispId(36)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void RemoveHiddenCommands();

		/// <summary>
		/// Takes two independent flags, one for gallery items and one for toolbar icons, while
		/// IsDPIScallingEnabled returns a single bool.
		/// </summary>
		[DispId(39)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetDPIScallingOptions([In] bool bScaleGalleryItems, [In] bool bScaleToolbarIcons);
		
		[DispId(40)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool IsDPIScallingEnabled();

		[DispId(50)]
		XTPKeyboardCuesShow KeyboardCuesShow
		{
			[DispId(50), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(50), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(51)]
		XTPKeyboardCuesUse KeyboardCuesUse
		{
			[DispId(51), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(51), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		[DispId(52)]
		bool ShowExpandButtonAlways
		{
			[DispId(52), MethodImpl(MethodImplOptions.InternalCall)]
			get;
			[DispId(52), MethodImpl(MethodImplOptions.InternalCall)]
			set;
		}

		/// <summary>
		/// Font declares only a getter, so it cannot be replaced through this interface.
		/// </summary>
		[DispId(53)]
		stdole.StdFont Font
		{
			[DispId(53), MethodImpl(MethodImplOptions.InternalCall)]
			get;
		}
	}
}
