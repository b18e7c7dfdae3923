// Stands in for the Win32, ATL and MFC native helpers and globals that Module.cs was compiled
// against. They are declared like the module's other externs; nothing calls them on this platform.
using System.Runtime.CompilerServices;
using System.Security;

internal partial class Module
{
    // Fields

    public static bool bb;

    public static uint bc;

    // External methods

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern uint gt();

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern void gx(int p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe void hc(ATL.CStringData* p0);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe sbyte* ic(ATL.o* p0, uint p1);

    [MethodImplAttribute(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig),
    SuppressUnmanagedCodeSecurity]
    public static extern unsafe ATL.CStringData* im(ATL.CStringData* p0);
}
