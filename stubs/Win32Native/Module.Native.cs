// Stands in for the Win32, ATL and MFC native helpers and globals that Module.cs was compiled
// against. They are declared like the module's other externs; nothing calls them on this platform.
using System.Runtime.CompilerServices;
using System.Security;

internal partial class Module
{
    // Fields

    public static bool IsWin9x;

    public static uint IsWin9xGuard;

    // External methods

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern uint GetConversionCodePage();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern void ThrowHResult(int p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void ReleaseStringData(ATL.CStringData* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe sbyte* AllocateTempBufferBytes(ATL.CTempBuffer* p0, uint p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe ATL.CStringData* CloneStringData(ATL.CStringData* p0);
}
