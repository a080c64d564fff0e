namespace XtremeCommandBars
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("79eb54c2-bdd4-4257-8cf4-a2ab1674c51e"), ClassInterface(ClassInterfaceType.None)]
    public class TabPaintManagerClass : ITabPaintManager, TabPaintManager
    {

        // Methods
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern bool IsColorSupported(XTPTabColorStyle Color);
        [DispId(20)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SetIconSize(int cx, int cy);
        [DispId(1)]
        public virtual extern bool ClearTypeTextQuality { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] set; }
        [DispId(2)]
        public virtual extern XTPTabAppearanceStyle Appearance { [MethodImpl(MethodImplOptions.InternalCall), DispId(2)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(2)] set; }
        [DispId(3)]
        public virtual extern stdole.StdFont Font { [MethodImpl(MethodImplOptions.InternalCall), DispId(3)] get; }
    }

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("e245c475-92f4-4af7-9231-f158d1a035c3")]
    public class TabManagerMarginClass : ITabManagerMargin, TabManagerMargin
    {

        // Methods
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SetRect(int Left, int Top, int Right, int Bottom);
    }

    [ComImport, Guid("1dc3fb95-9808-4cbf-bac2-f2455c8c8a46"), ClassInterface(ClassInterfaceType.None)]
    public class TabControlItemClass : ITabControlItem, TabControlItem
    {

        // Methods
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern void GetRect(out int Left, out int Top, out int Right, out int Bottom);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0xe)]
        public virtual extern void EnsureVisible();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern void Move(int Index);
    }
}
