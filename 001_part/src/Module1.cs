internal partial class Module1
{
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int mw;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress.State mz;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static bool nb;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress.State ne;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int ng;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress.State nj;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress.State nm;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static uint __exit_list_size_app_domain;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitbegin_app_domain;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitend_app_domain;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static unsafe void* od;

    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int oe;

    [System.Runtime.InteropServices.DllImport("KERNEL32.dll", EntryPoint = "DecodePointer")]
    [System.Security.SecurityCritical]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* DecodePointer(void* Ptr);

    [System.Runtime.InteropServices.DllImport("MSVCR100.dll", EntryPoint = "_encoded_null", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Security.SecurityCritical]
    [System.Security.SuppressUnmanagedCodeSecurity]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    public static extern unsafe void* _encoded_null();

    [System.Runtime.InteropServices.DllImport("KERNEL32.dll", EntryPoint = "EncodePointer")]
    [System.Security.SuppressUnmanagedCodeSecurity]
    [System.Security.SecurityCritical]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    public static extern unsafe void* EncodePointer(void* Ptr);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern uint _wmainCRTStartup();

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void aba(std._Container_base0* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe uint abb(std.locale.id* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void abc(std.locale.facet* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.locale.facet* abd(std.locale.facet* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static extern unsafe bool abe(std.codecvt_base* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static extern unsafe bool abf(std.ios_base* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static extern unsafe bool abg(std.ios_base* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static extern unsafe bool abh(std.ios_base* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int abi(std.ios_base* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int abj(std.ios_base* p0, int p1, int p2);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe long abk(std.ios_base* p0, long p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe long abl(std.ios_base* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe long abl(std.ios_base* p0, long p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void abm(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int abn(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int abo(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void abp(std.be* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void abq(std.be* p0, int p1, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool p2);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.bd* abr(std.be* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void abs(std.aw* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.aw* abt(std.aw* p0, int p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.aw* abt(std.aw* p0, double p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.aw* abu(std.aw* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void abv(std.ax* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.ax* abw(std.ax* p0, int* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.ax* abx(std.ax* p0, sbyte* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.ax* aby(std.ax* p0, long p1, int p2);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.ax* abz(std.ax* p0, std.al p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.al* aca(std.ax* p0, std.al* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int acb(std.bc* p0, int* p1, sbyte* p2, sbyte* p3, sbyte** p4, sbyte* p5, sbyte* p6, sbyte** p7);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int acc(std.bc* p0, int* p1, sbyte* p2, sbyte* p3, sbyte** p4, sbyte* p5, sbyte* p6, sbyte** p7);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int acd(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int ace(std.bd* p0, sbyte p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* acf(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* acg(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* ach(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* aci(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* acj(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ack(std.bd* p0, int p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void acl(std.bd* p0, sbyte* p1, sbyte* p2, sbyte* p3);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* acm(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* acn(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* aco(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void acp(std.bd* p0, int p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void acq(std.bd* p0, sbyte* p1, sbyte* p2);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void acq(std.bd* p0, sbyte* p1, sbyte* p2, sbyte* p3);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* acr(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void acs(std.be* p0, int p1, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool p2);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte act(std.be* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.be* acu(std.be* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.aw* acv(std.aw* p0, std.bd* p1, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool p2, int p3);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.ax* acw(std.ax* p0, std.bd* p1, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool p2, int p3);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static extern unsafe bool acx(std.ax* p0, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int acy(std.bc* p0, int* p1, sbyte* p2, sbyte* p3, sbyte** p4);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.bd* acz(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.locale* ada(std.bd* p0, std.locale* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void adb(std.bd* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void adb(std.bd* p0, sbyte** p1, sbyte** p2, int* p3, sbyte** p4, sbyte** p5, int* p6);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.aw* adc(std.be* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ade(std.aw* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte adf(std.be* p0, sbyte p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe uint adg(std.locale.facet** p0, std.locale* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe long adh(std.bd* p0, sbyte* p1, long p2);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.ax* abw(std.ax* p0, double* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.bad_cast* adi(std.bad_cast* p0, sbyte* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void adj(sbyte* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static extern bool adk();

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int fclose(_iobuf* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe _iobuf* adl(sbyte* p0, int p1, int p2);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int fflush(_iobuf* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int setvbuf(_iobuf* p0, sbyte* p1, int p2, uint p3);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int fsetpos(_iobuf* p0, long* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int fgetpos(_iobuf* p0, long* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int _fseeki64(_iobuf* p0, long p1, int p2);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe uint fwrite(void* p0, uint p1, uint p2, _iobuf* p3);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void _unlock_file(_iobuf* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void _lock_file(_iobuf* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void exit(int p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int ungetc(int p0, _iobuf* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int fputc(int p0, _iobuf* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int fgetc(_iobuf* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe long _time64(long* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe tm* _localtime64(long* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe sbyte* _ctime64(long* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void adm(sbyte* p0);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void* adn(uint p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void __CxxUnregisterExceptionObject(void* p0, int p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern int __CxxQueryExceptionSize();

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __CxxDetectRethrow(void* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __CxxRegisterExceptionObject(void* p0, void* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void* @new(uint p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.locale._Locimp* ado();

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void adp(int p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void adq(int p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.exception* adr(std.exception* p0, std.exception* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.StdCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void _CxxThrowException(void* p0, _s__ThrowInfo* p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int memcpy_s(void* p0, uint p1, void* p2, uint p3);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void* memmove(void* p0, void* p1, uint p2);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ads(void* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void delete(void* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void adt(std.exception* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.ThisCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.exception* adr(std.exception* p0, sbyte** p1);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern double tanh(double p0);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void* _getFiberPtrId();

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void _amsg_exit(int p0);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void __security_init_cookie();

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.StdCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void Sleep(uint p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void _cexit();

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __FrameUnwindFilter(_EXCEPTION_POINTERS* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void terminate();

    internal static unsafe void oj(std._Bool_struct* self)
    {
    }

    internal static unsafe void delete(void* memory, void* place)
    {
    }

    internal static unsafe void om(std.locale.facet* facet)
    {
        aan(facet);
    }

    internal static unsafe std.ios_base* oq(std.ios_base* _Iosbase)
    {
        abj(_Iosbase, 0x2000, 0x3000);
        return _Iosbase;
    }

    internal static unsafe tm* ot(long* _Time)
    {
        return Module1._localtime64(_Time);
    }

    internal static unsafe long ou(long* _Time)
    {
        return Module1._time64(_Time);
    }

    /// <summary>
    /// Steps one period of a soil-moisture accounting model over tension and free water stores in
    /// an upper and a lower zone, plus an additional impervious store. The store arguments are
    /// updated in place, and the period's flows come back through SURF, GRND, TET, Inf and Fout.
    /// PXV is the precipitation input and EDMND the evaporation demand. Capacities such as UZTWM,
    /// UZFWM, LZTWM, LZFSM and LZFPM must be positive, because several of them are divisors.
    /// </summary>
    internal static unsafe void FLAND1(double PXV, double EDMND, double DT, double* UZTWC, double* UZFWC, double* LZTWC, double* LZFSC, double* LZFPC, double* ADIMC, double UZTWM, double UZFWM, double UZK, double PCTIM, double ADIMP, double RIVA, double ZPERC, double REXP, double LZTWM, double LZFSM, double LZFPM, double LZSK, double LZPK, double PFREE, double SIDE, double RSERV, double* SURF, double* GRND, double* TET, double* Inf, double* Fout)
    {
        double perc = 0.0;
        // parea is the pervious fraction of the area. For example, PCTIM 0.05 and ADIMP 0.1 give
        // 0.85. Every pervious-area flow is scaled by it at the end.
        double parea = 1.0 - PCTIM - ADIMP;

        // Upper tension evaporation is proportional to how full the store is. For example, UZTWC
        // 20 of UZTWM 40 with EDMND 5 gives e1 = 2.5.
        double e1 = *UZTWC / UZTWM * EDMND;
        // The proportional rule can ask for more than is stored once the store is overfull, so e1
        // is capped at the current content.
        if (e1 > *UZTWC)
        {
            e1 = *UZTWC;
        }
        // red is the demand still unmet after the upper tension store. It is taken next from upper
        // free water.
        double red = EDMND - e1;
        *UZTWC = *UZTWC - e1;
        double e2;
        // Upper free water is drained to zero when the remaining demand exceeds it, and whatever
        // demand is left passes on to the lower zone.
        if (red > *UZFWC)
        {
            e2 = *UZFWC;
            *UZFWC = 0.0;
            red = red - e2;
        }
        else
        {
            e2 = red;
            red = 0.0;
            *UZFWC = *UZFWC - e2;
        }
        // When the tension store is relatively drier than the free store, the upper-zone water is
        // redistributed so both reach the same fill ratio. The total stays the same. For example,
        // 10/40 tension with 20/20 free gives (10+20)/60 = 0.5, so the stores become 20 and 10.
        if (*UZTWC / UZTWM < *UZFWC / UZFWM)
        {
            double upperRatio = (*UZTWC + *UZFWC) / (UZTWM + UZFWM);
            *UZTWC = upperRatio * UZTWM;
            *UZFWC = upperRatio * UZFWM;
        }
        // Residues below 1E-05 are cleared so that later ratios and comparisons do not act on
        // rounding noise.
        if (*UZTWC < 1E-05)
        {
            *UZTWC = 0.0;
        }
        if (*UZFWC < 1E-05)
        {
            *UZFWC = 0.0;
        }

        // tensionMax, the sum of upper and lower tension capacity, is also the cap on the
        // additional impervious store (ADIMC) further down.
        double tensionMax = UZTWM + LZTWM;
        // Lower tension evaporation uses the remaining demand weighted by the lower store's share
        // of the total tension capacity, capped at its content.
        double e3 = *LZTWC / tensionMax * red;
        if (e3 > *LZTWC)
        {
            e3 = *LZTWC;
        }
        double lztwcLeft = *LZTWC - e3;
        *LZTWC = lztwcLeft;
        double ratioTension = lztwcLeft / LZTWM;
        double freeMax = LZFSM + LZFPM;
        // saved is the part of lower free water held back from the redistribution below. It is the
        // product of RSERV and the total lower free capacity.
        double saved = freeMax * RSERV;
        double lowerMax = LZTWM + LZFPM + LZFSM;
        // ratioLower is the fill ratio of the whole lower zone after the reserve is excluded. For
        // example, 50 stored of 200 capacity with saved 10 gives 40/190, about 0.21.
        double ratioLower = (*LZFPC + lztwcLeft + *LZFSC - saved) / (lowerMax - saved);
        // When the tension store is relatively drier than the lower zone as a whole, water moves
        // into it from supplementary free storage first and then from primary free storage, so
        // that tension water is satisfied before free water.
        if (ratioTension < ratioLower)
        {
            double transfer = (ratioLower - ratioTension) * LZTWM;
            *LZTWC = lztwcLeft + transfer;
            double lzfscLeft = *LZFSC - transfer;
            *LZFSC = lzfscLeft;
            // A negative supplementary content means the transfer took more than it held. The
            // shortfall is charged to primary storage, and if primary also goes negative, the
            // tension store gives the excess back.
            if (lzfscLeft < 0.0)
            {
                *LZFPC = *LZFPC + lzfscLeft;
                *LZFSC = 0.0;
                if (*LZFPC < 0.0)
                {
                    *LZTWC = *LZFPC + *LZTWC;
                    *LZFPC = 0.0;
                }
            }
        }
        if (*LZTWC < 1E-05)
        {
            *LZTWC = 0.0;
        }

        // The evaporation from the additional impervious area follows its tension content above
        // the upper store, weighted by the remaining demand, plus e1. It is clamped at the store's
        // content.
        double e5 = (*ADIMC - e1 - *UZTWC) / tensionMax * (e2 + red) + e1;
        double adimcLeft = *ADIMC - e5;
        *ADIMC = adimcLeft;
        if (adimcLeft < 0.0)
        {
            e5 = adimcLeft + e5;
            *ADIMC = 0.0;
        }
        // e5 is a depth over the impervious-capable fraction, so it is scaled by ADIMP before it
        // enters the total evaporation.
        e5 = e5 * ADIMP;

        // Rain on the permanently impervious fraction leaves directly as runoff. Only the
        // remainder reaches the soil stores.
        double impervious = PXV * PCTIM;
        PXV = PXV - impervious;
        double uztwcNew = *UZTWC + PXV;
        // twx is the excess over upper tension capacity. Only this excess feeds the free water and
        // runoff loop below. When the rain fits in the tension store, twx is zero and that store
        // absorbs it all.
        double twx = uztwcNew - UZTWM;
        if (twx < 0.0)
        {
            *UZTWC = uztwcNew;
            twx = 0.0;
        }
        else
        {
            *UZTWC = UZTWM;
        }
        *ADIMC = *ADIMC + PXV - twx;

        double baseflow = 0.0;
        double surface = 0.0;
        double interflow = 0.0;
        double direct = 0.0;
        // The period is split into increments so that percolation and drainage respond to changing
        // contents. There is one increment per 5 units of free water plus excess, and always at
        // least one. For example, UZFWC 12 with twx 8 gives (20*0.2+1) = 5 increments.
        int increments = (int)((*UZFWC + twx) * 0.2 + 1.0);
        double incrementCount = increments;
        // dinc is the fraction of the period DT that each increment covers.
        double dinc = 1.0 / incrementCount * DT;
        double pinc = twx / incrementCount;
        // Depletion coefficients are converted from per-period to per-increment values, so that
        // compounding the increments reproduces the per-period rate. For example, UZK 0.3 over 2
        // increments gives 1-0.7^0.5, about 0.163.
        double duz = 1.0 - System.Math.Pow(1.0 - UZK, dinc);
        double dlzp = 1.0 - System.Math.Pow(1.0 - LZPK, dinc);
        double dlzs = 1.0 - System.Math.Pow(1.0 - LZSK, dinc);
        for (int step = 0; step < increments; step++)
        {
            double adsur = 0.0;
            // The share of rain that becomes direct runoff from the additional impervious area
            // grows with the square of its saturation above the upper tension content. It is
            // clamped at zero when that content is lower.
            double ratio = (*ADIMC - *UZTWC) / LZTWM;
            if (ratio < 0.0)
            {
                ratio = 0.0;
            }
            double addro = ratio * ratio * pinc;

            // Primary baseflow drains first at the per-increment rate. A negative remainder, which
            // can only come from rounding, is folded back so that the drained amount never exceeds
            // what was stored.
            double flow = *LZFPC * dlzp;
            double lzfpcLeft = *LZFPC - flow;
            *LZFPC = lzfpcLeft;
            if (lzfpcLeft < 0.0)
            {
                flow = lzfpcLeft + flow;
                *LZFPC = 0.0;
            }
            baseflow = flow + baseflow;
            // Supplementary baseflow drains the same way, using its own coefficient.
            flow = dlzs * *LZFSC;
            double lzfscLeft = *LZFSC - flow;
            *LZFSC = lzfscLeft;
            if (lzfscLeft < 0.0)
            {
                flow = lzfscLeft + flow;
                *LZFSC = 0.0;
            }
            baseflow = flow + baseflow;

            double uzfwcNew = *UZFWC + pinc;
            // With almost no upper free water (0.001 or less), percolation, interflow and surface
            // runoff are skipped for this increment, and the increment's rain is simply added.
            if (uzfwcNew <= 0.001)
            {
                *UZFWC = uzfwcNew;
            }
            else
            {
                // Percolation demand is the base lower-zone drainage scaled by the upper free
                // water fill and amplified by the lower-zone deficit. For example, with a deficit
                // 0.5, ZPERC 20 and REXP 2, the amplifier is 0.25*20+1 = 6.
                perc = (System.Math.Pow(1.0 - (*LZFPC + *LZTWC + *LZFSC) / lowerMax, REXP) * ZPERC + 1.0) * ((dlzs * LZFSM + dlzp * LZFPM) * (*UZFWC / UZFWM));
                if (perc > *UZFWC)
                {
                    perc = *UZFWC;
                }
                *UZFWC = *UZFWC - perc;
                // Percolation cannot overfill the lower zone. Any excess above its total capacity
                // is returned to upper free water.
                double excess = *LZFPC + *LZTWC + *LZFSC + perc - LZTWM - LZFPM - LZFSM;
                if (excess > 0.0)
                {
                    perc = perc - excess;
                    *UZFWC = *UZFWC + excess;
                }
                // Interflow drains upper free water after percolation, using the per-increment UZK
                // rate.
                double interflowStep = *UZFWC * duz;
                interflow = interflow + interflowStep;
                *UZFWC = *UZFWC - interflowStep;

                // A fraction PFREE of percolation goes straight to the free stores, and the rest
                // goes to tension water. Whatever the tension store cannot hold is added to the
                // free share.
                double percTension = (1.0 - PFREE) * perc;
                double percFree = 0.0;
                double lztwcNew = percTension + *LZTWC;
                if (lztwcNew <= LZTWM)
                {
                    *LZTWC = lztwcNew;
                }
                else
                {
                    percFree = lztwcNew - LZTWM;
                    *LZTWC = LZTWM;
                }
                percFree = perc * PFREE + percFree;
                if (percFree > 0.0)
                {
                    double primaryDeficit = 1.0 - *LZFPC / LZFPM;
                    // The free share is divided between primary and supplementary storage in
                    // proportion to their relative deficits, weighted by primary capacity. The
                    // primary fraction is capped at 1. For example, both stores half full with
                    // LZFPM equal to LZFSM gives 0.5*2*0.5/1 = 0.5.
                    double fractionPrimary = LZFPM / freeMax * 2.0 * primaryDeficit / (1.0 - *LZFSC / LZFSM + primaryDeficit);
                    if (fractionPrimary > 1.0)
                    {
                        fractionPrimary = 1.0;
                    }
                    double percSupplementary = percFree - fractionPrimary * percFree;
                    double lzfscNew = percSupplementary + *LZFSC;
                    *LZFSC = lzfscNew;
                    // Supplementary overflow is redirected to primary. Primary overflow is then
                    // pushed back into lower tension water, so no percolated water is lost.
                    if (lzfscNew > LZFSM)
                    {
                        percSupplementary = percSupplementary - lzfscNew + LZFSM;
                        *LZFSC = LZFSM;
                    }
                    double lzfpcNew = percFree - percSupplementary + *LZFPC;
                    *LZFPC = lzfpcNew;
                    if (lzfpcNew > LZFPM)
                    {
                        *LZTWC = lzfpcNew - LZFPM + *LZTWC;
                        *LZFPC = LZFPM;
                    }
                }
                // This increment's excess rain is added to upper free water after drainage.
                // Anything above UZFWM becomes surface runoff from the pervious area, plus the
                // part from the additional impervious area not already taken as direct runoff.
                if (pinc > 0.0)
                {
                    uzfwcNew = *UZFWC + pinc;
                    if (uzfwcNew < UZFWM)
                    {
                        *UZFWC = uzfwcNew;
                    }
                    else
                    {
                        double runoff = uzfwcNew - UZFWM;
                        *UZFWC = UZFWM;
                        // adsur is the additional-impervious surface runoff, net of the direct
                        // share addro. It only applies when pinc is positive, which keeps the
                        // division valid.
                        adsur = (1.0 - addro / pinc) * runoff;
                        surface = runoff * parea + surface + adsur * ADIMP;
                    }
                }
            }

            double adimcNew = *ADIMC + pinc - addro - adsur;
            *ADIMC = adimcNew;
            // The additional impervious store never exceeds tensionMax. Overflow is added to its
            // direct runoff.
            if (adimcNew > tensionMax)
            {
                addro = adimcNew + addro - tensionMax;
                *ADIMC = tensionMax;
            }
            direct = addro * ADIMP + direct;
            if (*ADIMC < 1E-05)
            {
                *ADIMC = 0.0;
            }
        }

        double evapUsed = e2 + e1 + e3;
        // Interflow and baseflow so far are depths over the pervious area and are scaled to the
        // whole area here.
        interflow = interflow * parea;
        double baseflowArea = baseflow * parea;
        // Only 1/(1+SIDE) of the baseflow reaches the channel. The rest is reported through Fout.
        // For example, SIDE 0.25 keeps 80%.
        double channelBaseflow = 1.0 / (SIDE + 1.0) * baseflowArea;
        double lostBaseflow = baseflowArea - channelBaseflow;
        double total = direct + impervious + surface + interflow + channelBaseflow;
        double ground = channelBaseflow + interflow;
        *GRND = ground;
        *SURF = total - ground;
        // Riparian evaporation takes RIVA times the unmet demand from the channel flow. When that
        // would make the total flow negative, it is reduced to the available flow.
        double e4 = (EDMND - evapUsed) * RIVA;
        total = total - e4;
        if (total < 0.0)
        {
            e4 = e4 + total;
        }
        // Riparian loss comes out of groundwater flow first and then out of surface flow. Neither
        // output is left negative.
        double groundLeft = *GRND - e4;
        *GRND = groundLeft;
        if (groundLeft < 0.0)
        {
            *SURF = groundLeft + *SURF;
            *GRND = 0.0;
            if (*SURF < 0.0)
            {
                *SURF = 0.0;
            }
        }
        *TET = evapUsed * parea + e5 + e4;
        // The additional impervious store is kept at least as full as upper tension water, which
        // the ratio in the next period assumes.
        if (*ADIMC < *UZTWC)
        {
            *ADIMC = *UZTWC;
        }
        *Inf = perc;
        *Fout = lostBaseflow;
    }

    internal static unsafe void po(std.ay* self)
    {
        std.ay* stream = (std.ay*)((long)self + 80L);
        Module1.ru(stream);
        Module1.abp((std.be*)stream);
    }

    /// <summary>
    /// Steps one period of a three-store model: soil moisture Ho, upper store SUo and lower store
    /// SLo. Stores are updated in place, and the surface, subsurface and total contributions are
    /// returned. FC and Pwp must be positive, because both are divisors.
    /// </summary>
    internal static unsafe void HBV_Temp(double Pi, double Etp, double* Ho, double* SUo, double* SLo, double* Pefec, double Beta, double FC, double Pwp, double Lmax, double K0, double K1, double K2, double Kperc, double* Etri, double* Ii, double* Esupi, double* Esubti, double* Aporti, int Numacu)
    {
        double soilExcess = 0.0;
        // The effective rain that recharges the upper store rises with soil wetness as
        // (Ho/FC)^Beta. For example, Ho 50 and FC 100 with Beta 2 give a quarter of Pi.
        double effective = System.Math.Pow(*Ho / FC, Beta) * Pi;
        *Pefec = effective;
        if (effective > Pi)
        {
            *Pefec = Pi;
        }
        if (*Pefec < 0.0)
        {
            *Pefec = 0.0;
        }
        // Actual evaporation is reduced linearly while soil moisture is below Pwp, and equals Etp
        // at or above it.
        if (*Ho < Pwp)
        {
            *Etri = *Ho / Pwp * Etp;
        }
        else
        {
            *Etri = Etp;
        }
        // Soil is updated with the retained rain minus evaporation. Any deficit is taken back from
        // evaporation, and then, if evaporation goes negative, from effective rain, so that no
        // output is negative.
        double soil = Pi - *Pefec + *Ho - *Etri;
        *Ho = soil;
        if (soil < 0.0)
        {
            *Etri = *Etri + soil;
            *Ho = 0.0;
        }
        if (*Etri < 0.0)
        {
            *Pefec = *Pefec + *Etri;
            *Etri = 0.0;
        }
        // Soil above FC overflows straight into the surface contribution, not into the upper
        // store.
        if (*Ho > FC)
        {
            soilExcess = *Ho - FC;
            *Ho = FC;
        }
        double quickFlow;
        // Quick flow only occurs above the Lmax threshold, at rate K0 on the excess.
        if (*SUo > Lmax)
        {
            quickFlow = (*SUo - Lmax) * K0;
        }
        else
        {
            quickFlow = 0.0;
        }
        double interflow = *SUo * K1;
        double percolation = *SUo * Kperc;
        *Ii = percolation;
        // Outflows are computed from the store content at the start of the period. If they exceed
        // the store plus its inflow, the shortfall is charged to quick flow, then interflow, then
        // percolation, in that order.
        double upper = *Pefec + *SUo - quickFlow - interflow - percolation;
        *SUo = upper;
        if (upper < 0.0)
        {
            quickFlow = upper + quickFlow;
            *SUo = 0.0;
        }
        if (quickFlow < 0.0)
        {
            interflow = interflow + quickFlow;
            quickFlow = 0.0;
        }
        if (interflow < 0.0)
        {
            *Ii = *Ii + interflow;
            interflow = 0.0;
        }
        double baseflow;
        // A positive Numacu disables the lower store. Its content is zeroed and no baseflow is
        // produced, while percolation is still reported through Ii.
        if (Numacu > 0)
        {
            baseflow = 0.0;
            *SLo = 0.0;
        }
        else
        {
            // Baseflow drains the lower store at rate K2 after percolation is added, and is
            // clamped at the content.
            baseflow = K2 * *SLo;
            double lower = *Ii + *SLo - baseflow;
            *SLo = lower;
            if (lower < 0.0)
            {
                baseflow = lower + baseflow;
                *SLo = 0.0;
            }
        }
        *Esupi = soilExcess + quickFlow + interflow;
        *Esubti = baseflow;
        *Aporti = *Esupi + baseflow;
    }

    /// <summary>
    /// Single-parameter degree-day snow step. At or below Tt all precipitation is stored as snow
    /// and no liquid water is released. Above Tt, melt is DD per degree, limited to the pack, and
    /// is released together with the period's rain.
    /// </summary>
    internal static unsafe void Nieve1_Temp(double Pi, double Ti, double* Pliqt, double* No, double Tt, double DD)
    {
        *Pliqt = 0.0;
        if (Ti <= Tt)
        {
            *No = *No + Pi;
            return;
        }
        double melt = (Ti - Tt) * DD;
        if (melt > *No)
        {
            melt = *No;
        }
        *No -= melt;
        *Pliqt = melt + Pi;
    }

    /// <summary>
    /// Snow step with a rain/snow split, a rain-enhanced melt factor and liquid water held in the
    /// pack. Tectao is the liquid-to-pack ratio, so liquidHeld is the absolute liquid water.
    /// </summary>
    internal static unsafe void Nieve2_Temp(double Pi, double Ti, double* Pliqt, double* Ho, double* Tectao, double An, double Bp, double Tecta_cr, double Tcp1, double Tcp2, double Tcr)
    {
        *Pliqt = 0.0;
        double liquidHeld = *Tectao * *Ho;
        double rainFraction;
        // The rain fraction rises linearly from 0 at Tcp1 to 1 at Tcp2. For example, Tcp1 0, Tcp2
        // 2 and Ti 1.5 give 75% rain. Tcp2 equal to Tcp1 would divide by zero only when Ti equals
        // both.
        if (Ti < Tcp1)
        {
            rainFraction = 0.0;
        }
        else if (Ti > Tcp2)
        {
            rainFraction = 1.0;
        }
        else
        {
            rainFraction = (Ti - Tcp1) / (Tcp2 - Tcp1);
        }
        double rain = rainFraction * Pi;
        double snow = (1.0 - rainFraction) * Pi;
        double melt;
        double pack;
        if (Ti > Tcr)
        {
            // Above Tcr, melt grows with temperature and is amplified by rain through Bp. Melt
            // beyond the pack is trimmed so the pack ends at zero.
            melt = (rain * Bp + 1.0) * An * (Ti - Tcr);
            pack = snow - melt + *Ho;
            if (pack < 0.0)
            {
                melt -= pack;
                pack = 0.0;
            }
        }
        else
        {
            // At or below Tcr the melt is negative, which means refreezing. It is limited to the
            // liquid water held, so refreezing never exceeds the liquid available.
            melt = (Ti - Tcr) * An;
            double refreezeLimit = -liquidHeld;
            if (melt < refreezeLimit)
            {
                melt = refreezeLimit;
            }
            pack = snow - melt + *Ho;
        }
        // The 1E-05 threshold avoids dividing by a near-empty pack when computing the provisional
        // liquid ratio.
        if (pack > 1E-05)
        {
            *Tectao = liquidHeld / pack;
        }
        else
        {
            *Tectao = 0.0;
        }
        // With no pack left, all rain and held liquid leave. Otherwise water is released only once
        // the liquid ratio exceeds Tecta_cr.
        if (pack == 0.0)
        {
            *Pliqt = rain + liquidHeld;
        }
        else if (*Tectao < Tecta_cr)
        {
            *Pliqt = 0.0;
        }
        else
        {
            *Pliqt = (*Tectao - Tecta_cr) * liquidHeld;
        }
        // Release is capped at the liquid actually available in this period, counting melt and
        // refreeze.
        double available = rain + liquidHeld + melt;
        if (*Pliqt > available)
        {
            *Pliqt = available;
        }
        double liquidLeft = melt + rain - *Pliqt + liquidHeld;
        if (liquidLeft < 0.0)
        {
            liquidLeft = 0.0;
        }
        *Ho = pack;
        // Packs of 0.01 or less keep no liquid ratio. Their held liquid is not carried to the next
        // period.
        if (pack > 0.01)
        {
            *Tectao = liquidLeft / pack;
            return;
        }
        *Tectao = 0.0;
    }

    /// <summary>
    /// Two-store monthly step: production store So with capacity X1, and routing store Ro with
    /// exchange factor X5. X1 must be positive, because it divides throughout.
    /// </summary>
    internal static unsafe void Gr2m_Temp(double Pi, double Etp, double* So, double* Ro, double X1, double X5, double* Aporti)
    {
        uint exponent = 2u;
        double storageAfterRain = 0.0;
        double routingSquared = 0.0;
        double flow = 0.0;
        double routing = 0.0;
        double storageAfterEvap = 0.0;
        double storageAfterPerc = 0.0;
        double rainTanh = Module1.tanh(Pi / X1);
        // Rain fills the production store through a tanh-based saturating formula, so the store
        // never exceeds X1 and the rest passes on.
        storageAfterRain = (rainTanh * X1 + *So) / (*So * rainTanh / X1 + 1.0);
        double evapTanh = Module1.tanh(Etp / X1);
        // Evaporation takes from the store in the same saturating way, with less loss from a drier
        // store.
        storageAfterEvap = (1.0 - evapTanh) * storageAfterRain / ((1.0 - storageAfterRain / X1) * evapTanh + 1.0);
        // Percolation leaves the store as S/(1+(S/X1)^3)^(1/3). For example, S equal to X1 keeps
        // X1/2^(1/3), about 0.79*X1.
        storageAfterPerc = storageAfterEvap / System.Math.Pow(System.Math.Pow(storageAfterEvap / X1, 3.0) + 1.0, 1.0 / 3.0);
        // The routing store receives the rain not stored plus the percolation, and the whole
        // content is scaled by X5 for exchange.
        routing = (*So + Pi - storageAfterRain + (storageAfterEvap - storageAfterPerc) + *Ro) * X5;
        double factor = routing;
        double power = 1.0;
        // Squaring by repeated multiplication with exponent 2, which gives routing^2.
        while (true)
        {
            if ((exponent & 1u) != 0u)
            {
                power = power * factor;
            }
            exponent >>= 1;
            if (exponent == 0u)
            {
                break;
            }
            factor *= factor;
        }
        routingSquared = power;
        // Outflow is R^2/(R+60), with 60 as the fixed routing constant. For example, R 60 gives
        // 30, and the remaining 30 stays in the store.
        flow = routingSquared / (routing + 60.0);
        *Aporti = flow;
        *So = storageAfterPerc;
        *Ro = routing - flow;
    }

    internal static unsafe int qb(dalvolorLeeDatos* self)
    {
        *(int*)((long)self + 576L) = 0;
        *(int*)((long)self + 580L) = -1;
        return 0;
    }

    internal static unsafe Escribe_parciales* ql(Escribe_parciales* self)
    {
        Module1.qv((std.ba*)self, 1);
        return self;
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe std.av* qp(std.av* self, std.av* _Right)
    {
        *(int*)((long)self + 20L) = 15;
        *(int*)((long)self + 16L) = 0;
        *(sbyte*)self = 0;
        Module1.st(self, _Right, 0u, uint.MaxValue);
        return self;
    }

    internal static unsafe std.av* qp(std.av* self)
    {
        *(int*)((long)self + 20L) = 15;
        *(int*)((long)self + 16L) = 0;
        *(sbyte*)self = 0;
        return self;
    }

    internal static unsafe std.av* qp(std.av* self, sbyte* _Ptr)
    {
        *(int*)((long)self + 20L) = 15;
        *(int*)((long)self + 16L) = 0;
        *(sbyte*)self = 0;
        sbyte* end = _Ptr;
        if (*_Ptr != 0)
        {
            do
            {
                end++;
            }
            while (*end != 0);
        }
        Module1.st(self, _Ptr, (uint)((long)end - (long)_Ptr));
        return self;
    }

    internal static unsafe void qq(std.av* self)
    {
        if ((uint)(*(int*)((long)self + 20L)) >= 16U)
        {
            Module1.delete((void*)(*(int*)self));
        }
        *(int*)((long)self + 20L) = 15;
        *(int*)((long)self + 16L) = 0;
        *(sbyte*)self = 0;
    }

    internal static unsafe std.av* qr(std.av* self, std.av* _Right)
    {
        return Module1.st(self, _Right, 0u, uint.MaxValue);
    }

    internal static unsafe std.av* qs(std.av* self, sbyte* _Ptr)
    {
        sbyte* end = _Ptr;
        if (*_Ptr != 0)
        {
            do
            {
                end++;
            }
            while (*end != 0);
        }
        return Module1.qs(self, _Ptr, (uint)((long)end - (long)_Ptr));
    }

    internal static unsafe void qz(std.bf* self)
    {
        _iobuf* file = (_iobuf*)(*(int*)((long)self + 84L));
        if (file != null)
        {
            Module1._lock_file(file);
        }
    }

    internal static unsafe void ra(std.bf* self)
    {
        _iobuf* file = (_iobuf*)(*(int*)((long)self + 84L));
        if (file != null)
        {
            Module1._unlock_file(file);
        }
    }

    /// <summary>
    /// Pushes a character back into the stream. It first tries stepping back within the current
    /// read buffer when the previous character matches or when _Meta is -1. Then it tries the C
    /// file's ungetc, but only when no converter is attached at offset 68. Finally it falls back to
    /// a one-byte putback slot at offset 72. Returns -1 when none apply.
    /// </summary>
    internal static unsafe int rc(std.bf* self, int _Meta)
    {
        if (Module1.acg((std.bd*)self) != null && (ulong)Module1.acf((std.bd*)self) < (ulong)Module1.acg((std.bd*)self) && (-1 == _Meta || (byte)(*(Module1.acg((std.bd*)self) - 1)) == _Meta))
        {
            Module1.acn((std.bd*)self);
            // When _Meta is -1 the result is 0, not -1, so that success is not read as end of
            // file.
            return (_Meta != -1) ? _Meta : 0;
        }
        _iobuf* file = (_iobuf*)(*(int*)((long)self + 84L));
        if (file != null && -1 != _Meta)
        {
            if (*(int*)((long)self + 68L) == 0 && Module1.ungetc((byte)_Meta, file) != -1)
            {
                return _Meta;
            }
            std.bf* putback = (std.bf*)((long)self + 72L);
            if ((long)Module1.acg((std.bd*)self) != (long)putback)
            {
                *(sbyte*)putback = (sbyte)_Meta;
                Module1.td(self);
                return _Meta;
            }
        }
        return -1;
    }

    internal static unsafe std.bd* rh(std.bf* self, sbyte* _Buffer, long _Count)
    {
        _iobuf* file = (_iobuf*)(*(int*)((long)self + 84L));
        // When both buffer and count are null or zero, buffering mode 4 is passed, otherwise mode
        // 0. The stream pointers are reset only when setvbuf succeeds.
        if (file != null && 0 == Module1.setvbuf(file, _Buffer, (_Buffer == null && _Count == 0L) ? 4 : 0, (uint)_Count))
        {
            Module1.ta(self, (_iobuf*)(*(int*)((long)self + 84L)), std.bf._Initfl._Openfl);
            return (std.bd*)self;
        }
        return null;
    }

    internal static unsafe void rj(std.bf* self, std.locale* _Loc)
    {
        std.bc* converter = Module1.vh(_Loc);
        // When the locale's converter reports no conversion, offset 68 is cleared, so that the
        // unconverted ungetc path in rc stays usable. Otherwise the converter is stored and the
        // buffer pointers are reset.
        if (Module1.abe((std.codecvt_base*)converter))
        {
            *(int*)((long)self + 68L) = 0;
            return;
        }
        *(int*)((long)self + 68L) = (int)converter;
        Module1.adb((std.bd*)self);
    }

    internal static unsafe void rl(std.bg* self)
    {
        Module1.tf(self);
    }

    /// <summary>
    /// Appends a string to the string vector. When _Val points into the vector's own storage, its
    /// index is recorded before growing, because growing can reallocate and leave _Val dangling.
    /// Elements are 28 bytes.
    /// </summary>
    internal static unsafe void rm(std.bg* self, std.av* _Val)
    {
        uint last = (uint)(*(int*)((long)self + 4L));
        if ((ulong)_Val < last && (uint)(*(int*)self) <= (ulong)_Val)
        {
            long index = ((long)_Val - *(int*)self) / 28;
            if ((int)last == *(int*)((long)self + 8L))
            {
                Module1.te(self, 1u);
            }
            std.av* source = (std.av*)(index * 28 + *(int*)self);
            std.av* target = (std.av*)(*(int*)((long)self + 4L));
            bool constructed = false;
            try
            {
                if (target != null)
                {
                    *(int*)((long)target + 20L) = 15;
                    *(int*)((long)target + 16L) = 0;
                    *(sbyte*)target = 0;
                    // Copy-constructs into the raw slot at the end. If the copy throws, the
                    // finally block calls the placement delete, and the end pointer is advanced
                    // only after a successful copy.
                    Module1.st(target, source, 0u, uint.MaxValue);
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, (void*)target);
                }
            }
            *(int*)((long)self + 4L) += 28;
            return;
        }
        if ((int)last == *(int*)((long)self + 8L))
        {
            Module1.te(self, 1u);
        }
        std.av* slot = (std.av*)(*(int*)((long)self + 4L));
        bool done = false;
        try
        {
            if (slot != null)
            {
                *(int*)((long)slot + 20L) = 15;
                *(int*)((long)slot + 16L) = 0;
                *(sbyte*)slot = 0;
                Module1.st(slot, _Val, 0u, uint.MaxValue);
            }
            done = true;
        }
        finally
        {
            if (!done)
            {
                Module1.delete((void*)slot, (void*)slot);
            }
        }
        *(int*)((long)self + 4L) += 28;
    }

    /// <summary>
    /// Same aliasing-safe append for a vector of int with 4-byte elements.
    /// </summary>
    internal static unsafe void rn(std.bh* self, int* _Val)
    {
        uint last = (uint)(*(int*)((long)self + 4L));
        if ((ulong)_Val < last && (uint)(*(int*)self) <= (ulong)_Val)
        {
            long index = (long)_Val - *(int*)self >> 2;
            if ((int)last == *(int*)((long)self + 8L))
            {
                Module1.tg(self, 1u);
            }
            int* source = (int*)(index * 4 + *(int*)self);
            int* target = (int*)(*(int*)((long)self + 4L));
            bool constructed = false;
            try
            {
                if (target != null)
                {
                    *target = *source;
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, (void*)target);
                }
            }
            *(int*)((long)self + 4L) += 4;
            return;
        }
        if ((int)last == *(int*)((long)self + 8L))
        {
            Module1.tg(self, 1u);
        }
        int* slot = (int*)(*(int*)((long)self + 4L));
        bool done = false;
        try
        {
            if (slot != null)
            {
                *slot = *_Val;
            }
            done = true;
        }
        finally
        {
            if (!done)
            {
                Module1.delete((void*)slot, (void*)slot);
            }
        }
        *(int*)((long)self + 4L) += 4;
    }

    internal static unsafe std.az* ro(std.az* self)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        return self;
    }

    /// <summary>
    /// Same aliasing-safe append for a vector of double with 8-byte elements.
    /// </summary>
    internal static unsafe void rp(std.az* self, double* _Val)
    {
        uint last = (uint)(*(int*)((long)self + 4L));
        if ((ulong)_Val < last && (uint)(*(int*)self) <= (ulong)_Val)
        {
            long index = (long)_Val - *(int*)self >> 3;
            if ((int)last == *(int*)((long)self + 8L))
            {
                Module1.th(self, 1u);
            }
            double* source = (double*)(index * 8 + *(int*)self);
            double* target = (double*)(*(int*)((long)self + 4L));
            bool constructed = false;
            try
            {
                if (target != null)
                {
                    *target = *source;
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, (void*)target);
                }
            }
            *(int*)((long)self + 4L) += 8;
            return;
        }
        if ((int)last == *(int*)((long)self + 8L))
        {
            Module1.th(self, 1u);
        }
        double* slot = (double*)(*(int*)((long)self + 4L));
        bool done = false;
        try
        {
            if (slot != null)
            {
                *slot = *_Val;
            }
            done = true;
        }
        finally
        {
            if (!done)
            {
                Module1.delete((void*)slot, (void*)slot);
            }
        }
        *(int*)((long)self + 4L) += 8;
    }

    internal static unsafe void rq(std.az* self)
    {
        if (*(int*)self != 0)
        {
            Module1.aba((std._Container_base0*)self);
            Module1.delete((void*)(*(int*)self));
        }
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
    }

    internal static unsafe uint rr(std.az* self)
    {
        return (uint)(*(int*)((long)self + 4L) - *(int*)self >> 3);
    }

    /// <summary>
    /// Same append as rp, kept as a separate entry point for the double vector.
    /// </summary>
    internal static unsafe void aef(std.az* self, double* _Val)
    {
        uint last = (uint)(*(int*)((long)self + 4L));
        if ((ulong)_Val < last && (uint)(*(int*)self) <= (ulong)_Val)
        {
            long index = (long)_Val - *(int*)self >> 3;
            if ((int)last == *(int*)((long)self + 8L))
            {
                Module1.th(self, 1u);
            }
            double* source = (double*)(index * 8 + *(int*)self);
            double* target = (double*)(*(int*)((long)self + 4L));
            bool constructed = false;
            try
            {
                if (target != null)
                {
                    *target = *source;
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, (void*)target);
                }
            }
            *(int*)((long)self + 4L) += 8;
            return;
        }
        if ((int)last == *(int*)((long)self + 8L))
        {
            Module1.th(self, 1u);
        }
        void* slot = (void*)(*(int*)((long)self + 4L));
        bool done = false;
        try
        {
            if (slot != null)
            {
                *(double*)slot = *_Val;
            }
            done = true;
        }
        finally
        {
            if (!done)
            {
                Module1.delete(slot, slot);
            }
        }
        *(int*)((long)self + 4L) += 8;
    }

    /// <summary>
    /// Puts a character back into a string-backed buffer. When the stored character differs and bit
    /// 2 of the mode at offset 64 is set, the buffer refuses. Otherwise it steps back one place and
    /// overwrites when _Meta is not -1.
    /// </summary>
    internal static unsafe int ry(std.bi* self, int _Meta)
    {
        if (Module1.acg((std.bd*)self) != null && (ulong)Module1.acg((std.bd*)self) > (ulong)Module1.acf((std.bd*)self))
        {
            if (-1 != _Meta && (sbyte)_Meta != *(Module1.acg((std.bd*)self) - 1) && (*(int*)((long)self + 64L) & 2) != 0)
            {
                return -1;
            }
            Module1.ack((std.bd*)self, -1);
            if (-1 != _Meta)
            {
                *Module1.acg((std.bd*)self) = (sbyte)_Meta;
            }
            return (_Meta != -1) ? _Meta : 0;
        }
        return -1;
    }

    /// <summary>
    /// Reads the next character without consuming it. When the get area is exhausted and bit 4 of
    /// the mode is clear, the read end is extended to the high-water mark at offset 60, or to the
    /// put pointer, so data written since the last read becomes readable.
    /// </summary>
    internal static unsafe int rz(std.bi* self)
    {
        if (Module1.acg((std.bd*)self) == null)
        {
            return -1;
        }
        if ((ulong)Module1.acg((std.bd*)self) < (ulong)Module1.acj((std.bd*)self))
        {
            return (byte)(*Module1.acg((std.bd*)self));
        }
        if ((*(int*)((long)self + 64L) & 4) == 0 && Module1.aci((std.bd*)self) != null && ((ulong)Module1.aci((std.bd*)self) > (ulong)Module1.acg((std.bd*)self) || (uint)(*(int*)((long)self + 60L)) > (ulong)Module1.acg((std.bd*)self)))
        {
            if ((uint)(*(int*)((long)self + 60L)) < (ulong)Module1.aci((std.bd*)self))
            {
                *(int*)((long)self + 60L) = (int)Module1.aci((std.bd*)self);
            }
            Module1.acl((std.bd*)self, Module1.acf((std.bd*)self), Module1.acg((std.bd*)self), (sbyte*)(*(int*)((long)self + 60L)));
            return (byte)(*Module1.acg((std.bd*)self));
        }
        return -1;
    }

    internal static unsafe std.bj* sc(std.bj* self, uint _Count)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        Module1.tn(self, _Count);
        return self;
    }

    internal static unsafe void sd(std.bj* self)
    {
        Module1.to(self);
    }

    /// <summary>
    /// Returns element _Pos of a vector of 304-byte records. No bounds check is done.
    /// </summary>
    internal static unsafe Modelo* se(std.bj* self, uint _Pos)
    {
        return (Modelo*)((int)(_Pos * 304U) + *(int*)self);
    }

    internal static unsafe std.bk* sf(std.bk* self, uint _Count)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        Module1.tp(self, _Count);
        return self;
    }

    internal static unsafe void sg(std.bk* self)
    {
        Module1.tq(self);
    }

    /// <summary>
    /// Unchecked element access, 52-byte records.
    /// </summary>
    internal static unsafe APORTA* sh(std.bk* self, uint _Pos)
    {
        return (APORTA*)((int)(_Pos * 52U) + *(int*)self);
    }

    internal static unsafe std.bl* si(std.bl* self, uint _Count)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        Module1.tr(self, _Count);
        return self;
    }

    internal static unsafe void sj(std.bl* self)
    {
        Module1.ts(self);
    }

    /// <summary>
    /// Unchecked element access, 48-byte records.
    /// </summary>
    internal static unsafe ACUIFERO* sk(std.bl* self, uint _Pos)
    {
        return (ACUIFERO*)((int)(_Pos * 48U) + *(int*)self);
    }

    internal static unsafe std.bm* sl(std.bm* self, uint _Count)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        Module1.tu(self, _Count);
        return self;
    }

    /// <summary>
    /// Destroys each 16-byte element's own double buffer before freeing the array, then leaves the
    /// vector empty.
    /// </summary>
    internal static unsafe void sm(std.bm* self)
    {
        if (*(int*)self != 0)
        {
            Module1.aba((std._Container_base0*)self);
            Module1.wi((FECHA_ACU*)(*(int*)self), (FECHA_ACU*)(*(int*)((long)self + 4L)), (std.bv*)((long)self + 12L), default(std._Nonscalar_ptr_iterator_tag));
            Module1.delete((void*)(*(int*)self));
        }
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
    }

    /// <summary>
    /// Unchecked element access, 16-byte records.
    /// </summary>
    internal static unsafe FECHA_ACU* sn(std.bm* self, uint _Pos)
    {
        return (FECHA_ACU*)((int)(_Pos * 16U) + *(int*)self);
    }

    /// <summary>
    /// Move-assigns a string. Short strings, with a capacity field below 16, are held inline and
    /// copied with their terminator. Long strings hand over their heap pointer, and _Right is left
    /// with size and capacity both zero. Self-assignment does nothing.
    /// </summary>
    internal static unsafe std.av* st(std.av* self, std.av* _Right)
    {
        if (self != _Right)
        {
            if ((uint)(*(int*)((long)self + 20L)) >= 16U)
            {
                Module1.delete((void*)(*(int*)self));
            }
            *(int*)((long)self + 20L) = 15;
            *(int*)((long)self + 16L) = 0;
            *(sbyte*)self = 0;
            if ((uint)(*(int*)((long)_Right + 20L)) < 16U)
            {
                Module1.memmove(self, _Right, (uint)(*(int*)((long)_Right + 16L) + 1));
            }
            else
            {
                *(int*)self = *(int*)_Right;
                *(int*)_Right = 0;
            }
            *(int*)((long)self + 16L) = *(int*)((long)_Right + 16L);
            *(int*)((long)self + 20L) = *(int*)((long)_Right + 20L);
            *(int*)((long)_Right + 16L) = 0;
            *(int*)((long)_Right + 20L) = 0;
        }
        return self;
    }

    internal static unsafe std.av* su(std.av* self, sbyte _Ch)
    {
        return Module1.qs(self, 1u, _Ch);
    }

    /// <summary>
    /// Closes the file and returns null when there was no file, when writing the pending output
    /// failed, or when fclose failed. The buffer state is reset in every case, so the object can be
    /// reused.
    /// </summary>
    internal static unsafe std.bf* sz(std.bf* self)
    {
        std.bf* result = self;
        if (*(int*)((long)self + 84L) == 0)
        {
            result = null;
        }
        else
        {
            if (!Module1.tb(self))
            {
                result = null;
            }
            if (Module1.fclose((_iobuf*)(*(int*)((long)self + 84L))) != 0)
            {
                result = null;
            }
        }
        *(sbyte*)((long)self + 80L) = 0;
        *(sbyte*)((long)self + 73L) = 0;
        Module1.adb((std.bd*)self);
        *(int*)((long)self + 84L) = 0;
        *(int*)((long)self + 76L) = Module1.mf;
        *(int*)((long)self + 68L) = 0;
        return result;
    }

    /// <summary>
    /// Attaches a C file. The stream's get and put pointers are aliased to the file's own buffer
    /// fields, so the stream reads and writes that buffer directly. The flag at offset 80 records
    /// whether the file was opened here.
    /// </summary>
    internal static unsafe void ta(std.bf* self, _iobuf* _File, std.bf._Initfl _Which)
    {
        int openedHere = (_Which == std.bf._Initfl._Openfl) ? 1 : 0;
        *(sbyte*)((long)self + 80L) = (sbyte)openedHere;
        *(sbyte*)((long)self + 73L) = 0;
        Module1.adb((std.bd*)self);
        if (_File != null)
        {
            sbyte** bufferBase = (sbyte**)((long)_File + 8L);
            _iobuf* count = (_iobuf*)((long)_File + 4L);
            Module1.adb((std.bd*)self, bufferBase, (sbyte**)_File, (int*)count, bufferBase, (sbyte**)_File, (int*)count);
        }
        *(int*)((long)self + 84L) = (int)_File;
        *(int*)((long)self + 76L) = Module1.mf;
        *(int*)((long)self + 68L) = 0;
    }

    /// <summary>
    /// Leaves the one-byte putback slot by restoring the get area saved at offsets 60 and 64.
    /// </summary>
    internal static unsafe void tc(std.bf* self)
    {
        if ((long)Module1.acf((std.bd*)self) == (long)self + 72L)
        {
            sbyte* savedEnd = (sbyte*)(*(int*)((long)self + 64L));
            Module1.acl((std.bd*)self, (sbyte*)(*(int*)((long)self + 60L)), savedEnd, savedEnd);
        }
    }

    /// <summary>
    /// Switches reading to the putback slot at offset 72. The real get area is saved first, but
    /// only when it is not already the slot, so the original pointers are not overwritten.
    /// </summary>
    internal static unsafe void td(std.bf* self)
    {
        std.bf* putback = (std.bf*)((long)self + 72L);
        if ((long)Module1.acf((std.bd*)self) != (long)putback)
        {
            *(int*)((long)self + 60L) = (int)Module1.acf((std.bd*)self);
            *(int*)((long)self + 64L) = (int)Module1.acj((std.bd*)self);
        }
        Module1.acl((std.bd*)self, (sbyte*)putback, (sbyte*)putback, (sbyte*)((long)self + 73L));
    }

    internal static unsafe void tf(std.bg* self)
    {
        if (*(int*)self != 0)
        {
            Module1.aba((std._Container_base0*)self);
            std.av* last = (std.av*)(*(int*)((long)self + 4L));
            std.av* item = (std.av*)(*(int*)self);
            if (item != last)
            {
                do
                {
                    if ((uint)(*(int*)((long)item + 20L)) >= 16U)
                    {
                        Module1.delete((void*)(*(int*)item));
                    }
                    *(int*)((long)item + 20L) = 15;
                    *(int*)((long)item + 16L) = 0;
                    *(sbyte*)item = 0;
                    item = (std.av*)((long)item + 28L);
                }
                while (item != last);
            }
            Module1.delete((void*)(*(int*)self));
        }
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
    }

    internal static unsafe void ti(std.az* self)
    {
        if (*(int*)self != 0)
        {
            Module1.aba((std._Container_base0*)self);
            Module1.delete((void*)(*(int*)self));
        }
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
    }

    /// <summary>
    /// Frees the buffer only when bit 1 of the mode says it is owned, then clears all pointers and
    /// that bit.
    /// </summary>
    internal static unsafe void tl(std.bi* self)
    {
        if ((*(int*)((long)self + 64L) & 1) != 0)
        {
            if (Module1.aci((std.bd*)self) != null)
            {
                Module1.acm((std.bd*)self);
            }
            else
            {
                Module1.acj((std.bd*)self);
            }
            Module1.acf((std.bd*)self);
            Module1.delete((void*)Module1.acf((std.bd*)self));
        }
        Module1.acl((std.bd*)self, null, null, null);
        Module1.acq((std.bd*)self, null, null);
        *(int*)((long)self + 60L) = 0;
        *(int*)((long)self + 64L) &= -2;
    }

    /// <summary>
    /// Each 304-byte element is destroyed before the block is freed. The vector is always left
    /// empty.
    /// </summary>
    internal static unsafe void to(std.bj* self)
    {
        if (*(int*)self != 0)
        {
            Module1.aba((std._Container_base0*)self);
            Modelo* last = (Modelo*)(*(int*)((long)self + 4L));
            Modelo* item = (Modelo*)(*(int*)self);
            if (item != last)
            {
                do
                {
                    Module1.wk(item);
                    item = (Modelo*)((long)item + 304L);
                }
                while (item != last);
            }
            Module1.delete((void*)(*(int*)self));
        }
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
    }

    internal static unsafe void tq(std.bk* self)
    {
        if (*(int*)self != 0)
        {
            Module1.aba((std._Container_base0*)self);
            APORTA* last = (APORTA*)(*(int*)((long)self + 4L));
            APORTA* item = (APORTA*)(*(int*)self);
            if (item != last)
            {
                do
                {
                    Module1.wm(item);
                    item = (APORTA*)((long)item + 52L);
                }
                while (item != last);
            }
            Module1.delete((void*)(*(int*)self));
        }
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
    }

    internal static unsafe void ts(std.bl* self)
    {
        if (*(int*)self != 0)
        {
            Module1.aba((std._Container_base0*)self);
            ACUIFERO* last = (ACUIFERO*)(*(int*)((long)self + 4L));
            ACUIFERO* item = (ACUIFERO*)(*(int*)self);
            if (item != last)
            {
                do
                {
                    Module1.wo(item);
                    item = (ACUIFERO*)((long)item + 48L);
                }
                while (item != last);
            }
            Module1.delete((void*)(*(int*)self));
        }
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
    }

    /// <summary>
    /// Reports whether _Ptr lies within the string's current characters. The data pointer is inline
    /// or heap depending on whether capacity is 16 or more. This lets callers detect a source that
    /// overlaps the string.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool ua(std.av* self, sbyte* _Ptr)
    {
        if (_Ptr != null)
        {
            uint capacity = (uint)(*(int*)((long)self + 20L));
            sbyte* data = (capacity >= 16U) ? (sbyte*)(*(int*)self) : (sbyte*)self;
            if ((ulong)_Ptr >= (ulong)data && (ulong)(*(int*)((long)self + 16L) + (long)data) > (ulong)_Ptr)
            {
                return true;
            }
        }
        return false;
    }

    internal static unsafe void uc(std.bg* self, std.av* _First, std.av* _Last)
    {
        std.av* item = _First;
        if (_First != _Last)
        {
            do
            {
                if ((uint)(*(int*)((long)item + 20L)) >= 16U)
                {
                    Module1.delete((void*)(*(int*)item));
                }
                *(int*)((long)item + 20L) = 15;
                *(int*)((long)item + 16L) = 0;
                *(sbyte*)item = 0;
                item = (std.av*)((long)item + 28L);
            }
            while (item != _Last);
        }
    }

    internal static unsafe void ud(std.bo* self, std.av* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }

    internal static unsafe void uf(std.bq* self, int* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }

    internal static unsafe void uh(std.br* self, double* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }

    internal static unsafe void uk(std.bs* self, Modelo* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }

    internal static unsafe void un(std.bt* self, APORTA* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }

    internal static unsafe void uq(std.bu* self, ACUIFERO* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }

    internal static unsafe void ut(std.bv* self, FECHA_ACU* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }

    /// <summary>
    /// vc, vd and vf read one numeric value through ve and convert it to float, double or int, with
    /// truncation for int. When the byte at offset 1176 is zero they return 1, and any non-zero
    /// status from ve is passed through with D left unchanged.
    /// </summary>
    internal static unsafe int vc(dalvolorLeeDatos* self, float* D, int aCod)
    {
        if (*(byte*)((long)self + 1176L) == 0)
        {
            return 1;
        }
        double* value = (double*)Module1.adn(8u);
        int status = Module1.ve(self, value, 1, aCod);
        if (status != 0)
        {
            return status;
        }
        *D = (float)(*value);
        return 0;
    }

    internal static unsafe int vd(dalvolorLeeDatos* self, double* D, int aCod)
    {
        if (*(byte*)((long)self + 1176L) == 0)
        {
            return 1;
        }
        double* value = (double*)Module1.adn(8u);
        int status = Module1.ve(self, value, 1, aCod);
        if (status != 0)
        {
            return status;
        }
        *D = *value;
        return 0;
    }

    internal static unsafe int vf(dalvolorLeeDatos* self, int* D, int aCod)
    {
        if (*(byte*)((long)self + 1176L) == 0)
        {
            return 1;
        }
        double* value = (double*)Module1.adn(8u);
        int status = Module1.ve(self, value, 1, aCod);
        if (status != 0)
        {
            return status;
        }
        *D = (int)(*value);
        return 0;
    }

    internal static unsafe void vi(std.br* _Alval, double* _Pdest, double* _Src)
    {
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                *_Pdest = *_Src;
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)_Pdest, (void*)_Pdest);
            }
        }
    }

    internal static unsafe std.av* vj(std.bg* self, std.av* _First, std.av* _Last, std.av* _Ptr)
    {
        return Module1.xa(_First, _Last, _Ptr, (std.bo*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    internal static unsafe int* vk(std.bh* self, int* _First, int* _Last, int* _Ptr)
    {
        uint byteCount = (uint)((long)_Last - (long)_First >> 2) * 4u;
        return (int*)((long)Module1.memmove(_Ptr, _First, byteCount) + byteCount);
    }

    internal static unsafe double* vl(std.az* self, double* _First, double* _Last, double* _Ptr)
    {
        uint byteCount = (uint)((long)_Last - (long)_First >> 3) * 8u;
        return (double*)((long)Module1.memmove(_Ptr, _First, byteCount) + byteCount);
    }

    internal static unsafe Modelo* vp(std.bj* self, Modelo* _First, Modelo* _Last, Modelo* _Ptr)
    {
        return Module1.xc(_First, _Last, _Ptr, (std.bs*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    internal static unsafe APORTA* vq(std.bk* self, APORTA* _First, APORTA* _Last, APORTA* _Ptr)
    {
        return Module1.xd(_First, _Last, _Ptr, (std.bt*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    internal static unsafe ACUIFERO* vr(std.bl* self, ACUIFERO* _First, ACUIFERO* _Last, ACUIFERO* _Ptr)
    {
        return Module1.xe(_First, _Last, _Ptr, (std.bu*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    internal static unsafe FECHA_ACU* vs(std.bm* self, FECHA_ACU* _First, FECHA_ACU* _Last, FECHA_ACU* _Ptr)
    {
        return Module1.xf(_First, _Last, _Ptr, (std.bv*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Copies 304-byte records field by field. The nested strings and seven double vectors are
    /// deep-copied with their assignment routines. The loop walks a pointer offset by 16 and
    /// compares it back against _Last.
    /// </summary>
    internal static unsafe Modelo* wf(Modelo* _First, Modelo* _Last, Modelo* _Dest, std._Nonscalar_ptr_iterator_tag __unnamed003)
    {
        if (_First != _Last)
        {
            Modelo* source = (Modelo*)((long)_First + 16L);
            do
            {
                *(int*)_Dest = *(int*)((long)source - 16L);
                *(double*)((long)_Dest + 8L) = *(double*)((long)source - 8L);
                *(int*)((long)_Dest + 16L) = *(int*)source;
                *(int*)((long)_Dest + 20L) = *(int*)((long)source + 4L);
                Module1.st((std.av*)((long)_Dest + 24L), (std.av*)((long)source + 8L), 0u, uint.MaxValue);
                *(int*)((long)_Dest + 52L) = *(int*)((long)source + 36L);
                *(int*)((long)_Dest + 56L) = *(int*)((long)source + 40L);
                *(int*)((long)_Dest + 60L) = *(int*)((long)source + 44L);
                *(int*)((long)_Dest + 64L) = *(int*)((long)source + 48L);
                *(double*)((long)_Dest + 72L) = *(double*)((long)source + 56L);
                *(double*)((long)_Dest + 80L) = *(double*)((long)source + 64L);
                *(double*)((long)_Dest + 88L) = *(double*)((long)source + 72L);
                *(double*)((long)_Dest + 96L) = *(double*)((long)source + 80L);
                *(double*)((long)_Dest + 104L) = *(double*)((long)source + 88L);
                *(double*)((long)_Dest + 112L) = *(double*)((long)source + 96L);
                *(double*)((long)_Dest + 120L) = *(double*)((long)source + 104L);
                *(double*)((long)_Dest + 128L) = *(double*)((long)source + 112L);
                *(double*)((long)_Dest + 136L) = *(double*)((long)source + 120L);
                *(double*)((long)_Dest + 144L) = *(double*)((long)source + 128L);
                Module1.wr((std.az*)((long)_Dest + 152L), (std.az*)((long)source + 136L));
                Module1.wr((std.az*)((long)_Dest + 168L), (std.az*)((long)source + 152L));
                Module1.wr((std.az*)((long)_Dest + 184L), (std.az*)((long)source + 168L));
                Module1.wr((std.az*)((long)_Dest + 200L), (std.az*)((long)source + 184L));
                Module1.wr((std.az*)((long)_Dest + 216L), (std.az*)((long)source + 200L));
                Module1.wr((std.az*)((long)_Dest + 232L), (std.az*)((long)source + 216L));
                Module1.wr((std.az*)((long)_Dest + 248L), (std.az*)((long)source + 232L));
                *(int*)((long)_Dest + 264L) = *(int*)((long)source + 248L);
                *(int*)((long)_Dest + 268L) = *(int*)((long)source + 252L);
                *(int*)((long)_Dest + 272L) = *(int*)((long)source + 256L);
                *(int*)((long)_Dest + 276L) = *(int*)((long)source + 260L);
                *(int*)((long)_Dest + 280L) = *(int*)((long)source + 264L);
                *(int*)((long)_Dest + 284L) = *(int*)((long)source + 268L);
                *(int*)((long)_Dest + 288L) = *(int*)((long)source + 272L);
                *(int*)((long)_Dest + 292L) = *(int*)((long)source + 276L);
                *(int*)((long)_Dest + 296L) = *(int*)((long)source + 280L);
                *(int*)((long)_Dest + 300L) = *(int*)((long)source + 284L);
                _Dest = (Modelo*)((long)_Dest + 304L);
                source = (Modelo*)((long)source + 304L);
            }
            while ((long)source - 16L != (long)_Last);
        }
        return _Dest;
    }

    /// <summary>
    /// Copies 52-byte records, with an int, a string, a double vector and a trailing int.
    /// </summary>
    internal static unsafe APORTA* wg(APORTA* _First, APORTA* _Last, APORTA* _Dest, std._Nonscalar_ptr_iterator_tag __unnamed003)
    {
        if (_First != _Last)
        {
            APORTA* source = (APORTA*)((long)_First + 32L);
            do
            {
                *(int*)_Dest = *(int*)((long)source - 32L);
                Module1.st((std.av*)((long)_Dest + 4L), (std.av*)((long)source - 28L), 0u, uint.MaxValue);
                Module1.wr((std.az*)((long)_Dest + 32L), (std.az*)source);
                *(int*)((long)_Dest + 48L) = *(int*)((long)source + 16L);
                _Dest = (APORTA*)((long)_Dest + 52L);
                source = (APORTA*)((long)source + 52L);
            }
            while ((long)source - 32L != (long)_Last);
        }
        return _Dest;
    }

    /// <summary>
    /// Copies 48-byte records, with an int, a string and a double vector.
    /// </summary>
    internal static unsafe ACUIFERO* wh(ACUIFERO* _First, ACUIFERO* _Last, ACUIFERO* _Dest, std._Nonscalar_ptr_iterator_tag __unnamed003)
    {
        if (_First != _Last)
        {
            do
            {
                *(int*)_Dest = *(int*)_First;
                Module1.st((std.av*)((long)_Dest + 4L), (std.av*)((long)_First + 32L - 28L), 0u, uint.MaxValue);
                Module1.wr((std.az*)((long)_Dest + 32L), (std.az*)((long)_First + 32L));
                _Dest = (ACUIFERO*)((long)_Dest + 48L);
                _First = (ACUIFERO*)((long)_First + 48L);
            }
            while (_First != _Last);
        }
        return _Dest;
    }

    internal static unsafe void wi(FECHA_ACU* _First, FECHA_ACU* _Last, std.bv* _Al, std._Nonscalar_ptr_iterator_tag __unnamed003)
    {
        if (_First != _Last)
        {
            do
            {
                if (*(int*)_First != 0)
                {
                    Module1.aba((std._Container_base0*)_First);
                    Module1.delete((void*)(*(int*)_First));
                }
                *(int*)_First = 0;
                *(int*)((long)_First + 4L) = 0;
                *(int*)((long)_First + 8L) = 0;
                _First = (FECHA_ACU*)((long)_First + 16L);
            }
            while (_First != _Last);
        }
    }

    internal static unsafe FECHA_ACU* wp(FECHA_ACU* self)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        return self;
    }

    internal static unsafe void wq(FECHA_ACU* self)
    {
        if (*(int*)self != 0)
        {
            Module1.aba((std._Container_base0*)self);
            Module1.delete((void*)(*(int*)self));
        }
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
    }

    /// <summary>
    /// Assigns one double vector to another, reusing storage when possible. Up to the current size
    /// the data is simply overwritten. Up to capacity, the existing part is overwritten and the
    /// tail is appended. Beyond that, the storage is freed and reallocated.
    /// </summary>
    internal static unsafe std.az* wr(std.az* self, std.az* _Right)
    {
        if (self != _Right)
        {
            Module1.aba((std._Container_base0*)self);
            int rightLast = *(int*)((long)_Right + 4L);
            int rightFirst = *(int*)_Right;
            int count = rightLast - rightFirst >> 3;
            // An empty source clears this vector without freeing its storage.
            if (count == 0)
            {
                Module1.ws(self);
            }
            else
            {
                int first = *(int*)self;
                int size = *(int*)((long)self + 4L) - first >> 3;
                if ((uint)count <= (uint)size)
                {
                    Module1.memmove((void*)first, (void*)rightFirst, (uint)(rightLast - rightFirst >> 3 << 3));
                    *(int*)((long)self + 4L) = (*(int*)((long)_Right + 4L) - *(int*)_Right >> 3) * 8 + *(int*)self;
                }
                else if ((uint)count <= (uint)(*(int*)((long)self + 8L) - first >> 3))
                {
                    double* middle = (double*)(size * 8 + rightFirst);
                    Module1.xg((double*)rightFirst, middle, (double*)first);
                    double* last = (double*)(*(int*)((long)self + 4L));
                    uint tailBytes = (uint)((*(int*)((long)_Right + 4L) - (long)middle >> 3) * 8);
                    *(int*)((long)self + 4L) = (int)((long)Module1.memmove(last, middle, tailBytes) + tailBytes);
                }
                else
                {
                    if (first != 0)
                    {
                        Module1.delete((void*)first);
                    }
                    uint newCount = (uint)(*(int*)((long)_Right + 4L) - *(int*)_Right >> 3);
                    if (Module1.wt(self, newCount))
                    {
                        *(int*)((long)self + 4L) = (int)Module1.xh(self, (double*)(*(int*)_Right), (double*)(*(int*)((long)_Right + 4L)), (double*)(*(int*)self));
                    }
                }
            }
        }
        return self;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool wu(std.au* self, std.au* _Right)
    {
        return *(int*)self != *(int*)_Right;
    }

    internal static unsafe void wv(std.bs* _Alval, Modelo* _Pdest, Modelo* _Src)
    {
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                Module1.wj(_Pdest, _Src);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)_Pdest, (void*)_Pdest);
            }
        }
    }

    internal static unsafe void ww(std.bt* _Alval, APORTA* _Pdest, APORTA* _Src)
    {
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                Module1.wl(_Pdest, _Src);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)_Pdest, (void*)_Pdest);
            }
        }
    }

    internal static unsafe void wx(std.bu* _Alval, ACUIFERO* _Pdest, ACUIFERO* _Src)
    {
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                Module1.wn(_Pdest, _Src);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)_Pdest, (void*)_Pdest);
            }
        }
    }

    internal static unsafe void wy(std.bv* _Alval, FECHA_ACU* _Pdest, FECHA_ACU* _Src)
    {
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                Module1.ro((std.az*)_Pdest, (std.az*)_Src);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)_Pdest, (void*)_Pdest);
            }
        }
    }

    internal static unsafe void wz(std.bv* _Alval, FECHA_ACU* _Pdest)
    {
        if (*(int*)_Pdest != 0)
        {
            Module1.aba((std._Container_base0*)_Pdest);
            Module1.delete((void*)(*(int*)_Pdest));
        }
        *(int*)_Pdest = 0;
        *(int*)((long)_Pdest + 4L) = 0;
        *(int*)((long)_Pdest + 8L) = 0;
    }

    internal static unsafe void xb(std.bo* _Alval, std.av* _Pdest)
    {
        if ((uint)(*(int*)((long)_Pdest + 20L)) >= 16U)
        {
            Module1.delete((void*)(*(int*)_Pdest));
        }
        *(int*)((long)_Pdest + 20L) = 15;
        *(int*)((long)_Pdest + 16L) = 0;
        *(sbyte*)_Pdest = 0;
    }

    internal static unsafe double* xg(double* _First, double* _Last, double* _Dest)
    {
        uint byteCount = (uint)((long)_Last - (long)_First >> 3) * 8u;
        Module1.memmove(_Dest, _First, byteCount);
        return (double*)(byteCount + (long)_Dest);
    }

    internal static unsafe double* xh(std.az* self, double* _First, double* _Last, double* _Ptr)
    {
        uint byteCount = (uint)((long)_Last - (long)_First >> 3) * 8u;
        return (double*)((long)Module1.memmove(_Ptr, _First, byteCount) + byteCount);
    }

    internal static unsafe void xi(std.bo* _Alval, std.av* _Pdest, std.av* _Src)
    {
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                *(int*)((long)_Pdest + 20L) = 15;
                *(int*)((long)_Pdest + 16L) = 0;
                *(sbyte*)_Pdest = 0;
                Module1.st(_Pdest, _Src);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)_Pdest, (void*)_Pdest);
            }
        }
    }

    internal static unsafe double* xj(std.az* self, std.au _First, std.au _Last, double* _Ptr)
    {
        return Module1.xk(_First, _Last, _Ptr, (std.br*)((long)self + 12L), default(std._Nonscalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Checks that the model's rain and evaporation column counts fit the available columns counted
    /// from the given first column. For example, 3 columns starting at column 5 of 6 fail, because
    /// only 2 remain. Returns 410 for rain, 411 for evaporation, and 0 when both fit.
    /// </summary>
    internal static unsafe int xv(Modelo* self, int col_ini_p, int col_total_p, int col_ini_etp, int col_total_etp)
    {
        int rainColumns = *(int*)((long)self + 52L);
        if (rainColumns <= col_total_p && rainColumns <= col_total_p - col_ini_p + 1)
        {
            int etpColumns = *(int*)((long)self + 56L);
            if (etpColumns <= col_total_etp && etpColumns <= col_total_etp - col_ini_etp + 1)
            {
                return 0;
            }
            return 411;
        }
        return 410;
    }

    internal static unsafe void xw(Modelo_temez* self, double hmax, double par_c, double imax, double alfa)
    {
        *(double*)((long)self + 16L) = hmax;
        *(double*)((long)self + 24L) = par_c;
        *(double*)((long)self + 32L) = imax;
        *(double*)((long)self + 40L) = alfa;
    }

    internal static unsafe void xx(Modelo_temez* self, double Hum, double volum)
    {
        *(double*)self = Hum;
        *(double*)((long)self + 8L) = volum;
    }

    /// <summary>
    /// Validation for this model's parameters and initial states. Negative values return 301 or
    /// 302, a humidity above hmax returns 303, and par_c or alfa above 1 returns 304 or 305. The
    /// checks run in that order, so only the first failure is reported.
    /// </summary>
    internal static unsafe int xy(Modelo_temez* self, double hmax, double par_c, double imax, double alfa, double Hum, double volum)
    {
        if (hmax < 0.0 || par_c < 0.0 || imax < 0.0 || alfa < 0.0)
        {
            return 301;
        }
        if (Hum < 0.0 || volum < 0.0)
        {
            return 302;
        }
        if (Hum > hmax)
        {
            return 303;
        }
        if (par_c > 1.0)
        {
            return 304;
        }
        if (alfa > 1.0)
        {
            return 305;
        }
        return 0;
    }

    internal static unsafe void xz(Modelo_hbv* self, double beta, double fc, double pwp, double lmax, double k0, double k1, double k2, double kperc)
    {
        *(double*)((long)self + 40L) = beta;
        *(double*)((long)self + 48L) = fc;
        *(double*)((long)self + 56L) = pwp;
        *(double*)((long)self + 64L) = lmax;
        *(double*)((long)self + 72L) = k0;
        *(double*)((long)self + 80L) = k1;
        *(double*)((long)self + 88L) = k2;
        *(double*)((long)self + 96L) = kperc;
    }

    /// <summary>
    /// Also clears the two doubles at offsets 24 and 32 whenever states are set.
    /// </summary>
    internal static unsafe void ya(Modelo_hbv* self, double Hum, double SUum, double SLum)
    {
        *(double*)self = Hum;
        *(double*)((long)self + 8L) = SUum;
        *(double*)((long)self + 16L) = SLum;
        *(double*)((long)self + 24L) = 0.0;
        *(double*)((long)self + 32L) = 0.0;
    }

    /// <summary>
    /// Parameters and states must be non-negative, returning 321 and 322. The rate constants must
    /// not exceed 1, returning 323.
    /// </summary>
    internal static unsafe int yb(Modelo_hbv* self, double beta, double fc, double pwp, double lmax, double k0, double k1, double k2, double kperc, double Hum, double SUum, double SLum)
    {
        if (beta < 0.0 || fc < 0.0 || pwp < 0.0 || lmax < 0.0 || k0 < 0.0 || k1 < 0.0 || k2 < 0.0 || kperc < 0.0)
        {
            return 321;
        }
        if (Hum < 0.0 || SUum < 0.0 || SLum < 0.0)
        {
            return 322;
        }
        if (k0 > 1.0 || k1 > 1.0 || k2 > 1.0 || kperc > 1.0)
        {
            return 323;
        }
        return 0;
    }

    internal static unsafe void yc(Modelo_sac* self, double uztwm, double uzfwm, double uzk, double pctim, double adimp, double riva, double zperc, double rexp, double lztwm, double lzfsm, double lfzpm, double lzsk, double lzpk, double pfree, double side, double saved, double dt)
    {
        *(double*)((long)self + 184L) = adimp;
        *(double*)((long)self + 216L) = lfzpm;
        *(double*)((long)self + 224L) = lzfsm;
        *(double*)((long)self + 232L) = lztwm;
        *(double*)((long)self + 240L) = lzpk;
        *(double*)((long)self + 248L) = lzsk;
        *(double*)((long)self + 176L) = pctim;
        *(double*)((long)self + 256L) = pfree;
        *(double*)((long)self + 152L) = uzfwm;
        *(double*)((long)self + 160L) = uztwm;
        *(double*)((long)self + 168L) = uzk;
        *(double*)((long)self + 208L) = rexp;
        *(double*)((long)self + 192L) = riva;
        *(double*)((long)self + 200L) = zperc;
        *(double*)((long)self + 264L) = side;
        *(double*)((long)self + 272L) = saved;
        *(double*)((long)self + 144L) = dt;
    }

    internal static unsafe void yd(Modelo_sac* self, double uztwc_u, double uzfwc_u, double lztwc_u, double lzfsc_u, double lzfpc_u, double adim_u)
    {
        *(double*)self = uztwc_u;
        *(double*)((long)self + 8L) = uzfwc_u;
        *(double*)((long)self + 16L) = lztwc_u;
        *(double*)((long)self + 24L) = lzfsc_u;
        *(double*)((long)self + 32L) = lzfpc_u;
        *(double*)((long)self + 40L) = adim_u;
    }

    /// <summary>
    /// All parameters must be non-negative (331) and all states non-negative (332). Each state must
    /// not exceed its matching capacity (333), and the last state is compared with adimp.
    /// </summary>
    internal static unsafe int ye(Modelo_sac* self, double uztwm, double uzfwm, double uzk, double pctim, double adimp, double riva, double zperc, double rexp, double lztwm, double lzfsm, double lfzpm, double lzsk, double lzpk, double pfree, double side, double saved, double dt, double uztwc_u, double uzfwc_u, double lztwc_u, double lzfsc_u, double lzfpc_u, double adim_u)
    {
        if (uztwm < 0.0 || uzfwm < 0.0 || uzk < 0.0 || pctim < 0.0 || adimp < 0.0 || riva < 0.0 || zperc < 0.0 || rexp < 0.0 || lztwm < 0.0 || lzfsm < 0.0 || lfzpm < 0.0 || lzsk < 0.0 || lzpk < 0.0 || pfree < 0.0 || side < 0.0 || saved < 0.0 || dt < 0.0)
        {
            return 331;
        }
        if (uztwc_u < 0.0 || uzfwc_u < 0.0 || lztwc_u < 0.0 || lzfsc_u < 0.0 || lzfpc_u < 0.0 || adim_u < 0.0)
        {
            return 332;
        }
        if (uztwc_u > uztwm || uzfwc_u > uzfwm || lztwc_u > lztwm || lzfsc_u > lzfsm || lzfpc_u > lfzpm || adim_u > adimp)
        {
            return 333;
        }
        return 0;
    }

    internal static unsafe void yf(Modelo_Nieve_1* self, double Num)
    {
        *(double*)self = Num;
    }

    internal static unsafe void yg(Modelo_Nieve_1* self, double tt, double dd)
    {
        *(double*)((long)self + 8L) = tt;
        *(double*)((long)self + 16L) = dd;
    }

    /// <summary>
    /// Negative threshold or factor returns 420, and a negative initial snow returns 421.
    /// </summary>
    internal static unsafe int yh(Modelo_Nieve_1* self, double tt, double dd, double Hum)
    {
        if (tt < 0.0 || dd < 0.0)
        {
            return 420;
        }
        if (Hum < 0.0)
        {
            return 421;
        }
        return 0;
    }

    internal static unsafe void yi(Modelo_Nieve_2* self, double an, double bp, double tecta_cr, double tcp1, double tcp2, double tcr)
    {
        *(double*)((long)self + 16L) = an;
        *(double*)((long)self + 24L) = bp;
        *(double*)((long)self + 32L) = tecta_cr;
        *(double*)((long)self + 40L) = tcp1;
        *(double*)((long)self + 48L) = tcp2;
        *(double*)((long)self + 56L) = tcr;
    }

    internal static unsafe void yj(Modelo_Nieve_2* self, double Hum, double Tectaum)
    {
        *(double*)self = Hum;
        *(double*)((long)self + 8L) = Tectaum;
    }

    /// <summary>
    /// States are checked before parameters. The two temperature thresholds are allowed down to -5,
    /// while the other parameters must be non-negative.
    /// </summary>
    internal static unsafe int yk(Modelo_Nieve_2* self, double Hum, double Tectaum, double an, double bp, double tecta_cr, double tcp1, double tcp2, double tcr)
    {
        if (Hum < 0.0 || Tectaum < 0.0)
        {
            return 424;
        }
        if (an < 0.0 || bp < 0.0 || tecta_cr < 0.0 || tcp1 < -5.0 || tcp2 < 0.0 || tcr < -5.0)
        {
            return 423;
        }
        return 0;
    }

    internal static unsafe void yl(Modelo_gr2m* self, double x1, double x5)
    {
        *(double*)((long)self + 16L) = x1;
        *(double*)((long)self + 24L) = x5;
    }

    internal static unsafe void ym(Modelo_gr2m* self, double Sum, double Rum)
    {
        *(double*)self = Sum;
        *(double*)((long)self + 8L) = Rum;
    }

    /// <summary>
    /// The initial production store must not exceed x1, which keeps the saturating formulas in
    /// Gr2m_Temp in range.
    /// </summary>
    internal static unsafe int yn(Modelo_gr2m* self, double x1, double x5, double Sum, double Rum)
    {
        if (Sum < 0.0 || Rum < 0.0)
        {
            return 501;
        }
        if (x1 < 0.0 || x5 < 0.0)
        {
            return 502;
        }
        if (Sum > x1)
        {
            return 503;
        }
        return 0;
    }

    internal static unsafe void yq(Modelo_gr4j* self, double x1, double x2, double x3, double x4)
    {
        *(double*)((long)self + 16L) = x1;
        *(double*)((long)self + 24L) = x2;
        *(double*)((long)self + 32L) = x3;
        *(double*)((long)self + 40L) = x4;
    }

    internal static unsafe void yr(Modelo_gr4j* self, double Sum, double Rum)
    {
        *(double*)self = Sum;
        *(double*)((long)self + 8L) = Rum;
    }

    /// <summary>
    /// The capacity checks compare against the stored fields at offsets 16 and 32, not the
    /// arguments, so the parameters must be stored before validating.
    /// </summary>
    internal static unsafe int ys(Modelo_gr4j* self, double x1, double x2, double x3, double x4, double Sum, double Rum)
    {
        if (x1 < 0.0 || x3 < 0.0)
        {
            return 341;
        }
        if (Sum < 0.0 || Rum < 0.0)
        {
            return 342;
        }
        if (Sum > *(double*)((long)self + 16L))
        {
            return 343;
        }
        if (Rum > *(double*)((long)self + 32L))
        {
            return 344;
        }
        return 0;
    }

    internal static unsafe void yu(Modelo_awbm* self, double cave, double bfi, double kb, double a1, double a2, double a3)
    {
        *(double*)((long)self + 32L) = cave;
        *(double*)((long)self + 40L) = bfi;
        *(double*)((long)self + 48L) = kb;
        *(double*)((long)self + 56L) = a1;
        *(double*)((long)self + 64L) = a2;
        *(double*)((long)self + 72L) = a3;
    }

    internal static unsafe void yv(Modelo_awbm* self, double v1um, double v2um, double v3um, double vacuum)
    {
        *(double*)self = v1um;
        *(double*)((long)self + 8L) = v2um;
        *(double*)((long)self + 16L) = v3um;
        *(double*)((long)self + 24L) = vacuum;
    }

    /// <summary>
    /// kb is a recession constant and must not exceed 1.
    /// </summary>
    internal static unsafe int yw(Modelo_awbm* self, double cave, double bfi, double kb, double a1, double a2, double a3, double v1um, double v2um, double v3um, double vacuum)
    {
        if (cave < 0.0 || bfi < 0.0 || kb < 0.0 || a1 < 0.0 || a2 < 0.0 || a3 < 0.0)
        {
            return 351;
        }
        if (v1um < 0.0 || v2um < 0.0 || v3um < 0.0 || vacuum < 0.0)
        {
            return 352;
        }
        if (kb > 1.0)
        {
            return 353;
        }
        return 0;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool yx()
    {
        // Reports whether initialization may proceed, based on the native load reasons. An unset
        // reason (MaxValue) counts as allowed.
        if (__native_dllmain_reason == uint.MaxValue)
        {
            return true;
        }
        if (__native_vcclrit_reason != uint.MaxValue)
        {
            return true;
        }
        return __native_dllmain_reason != 1u && __native_dllmain_reason != 0u;
    }

    internal static void yy(System.Exception innerException, System.Exception nestedException)
    {
        throw new b.ModuleLoadExceptionHandlerException("A nested exception occurred after the primary exception that caused the C++ module to fail to load.\n", innerException, nestedException);
    }

    [System.Security.SecuritySafeCritical]
    internal static unsafe System.Guid yz(_GUID* guid)
    {
        return new System.Guid((uint)(*(int*)guid), *(ushort*)((long)guid + 4L), *(ushort*)((long)guid + 6L), *(byte*)((long)guid + 8L), *(byte*)((long)guid + 9L), *(byte*)((long)guid + 10L), *(byte*)((long)guid + 11L), *(byte*)((long)guid + 12L), *(byte*)((long)guid + 13L), *(byte*)((long)guid + 14L), *(byte*)((long)guid + 15L));
    }

    [System.Security.SecuritySafeCritical]
    internal static unsafe int zc(void* cookie)
    {
        System.GC.KeepAlive(int.MaxValue);
        return 0;
    }

    [System.Security.SecuritySafeCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool zf()
    {
        return (Module1.zd() && !Module1.no) || (Module1.ze() && !Module1.nq && Module1.__native_startup_state == __enative_startup_state.__uninitialized);
    }

    internal static void zh()
    {
        Module1.ng = 0;
    }

    internal static void zi()
    {
        Module1.mw = 0;
    }

    internal static void zj()
    {
        Module1.nb = false;
    }

    internal static void zk()
    {
        Module1.nj = b.Progress.State.NotStarted;
    }

    internal static void zl()
    {
        Module1.ne = b.Progress.State.NotStarted;
    }

    internal static void zm()
    {
        Module1.nm = b.Progress.State.NotStarted;
    }

    internal static void zn()
    {
        Module1.mz = b.Progress.State.NotStarted;
    }

    [System.Security.SecurityCritical]
    internal static unsafe void zp(b.LanguageSupport* languageSupport)
    {
        Module1.aaf((cv*)languageSupport, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
        Module1.zg();
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void zt(b.LanguageSupport* languageSupport)
    {
        Module1.aaf((cv*)languageSupport, "The C++ module failed to load during registration for the unload events.\n");
        System.EventHandler handler = new System.EventHandler(Module1.zy);
        b.ModuleUninitializer._ModuleUninitializer.AddHandler(handler);
    }

    [System.Security.SecurityCritical]
    internal static void zv()
    {
        Module1._app_exit_callback();
    }

    [System.Security.SecurityCritical]
    internal static unsafe int zw(void* cookie)
    {
        Module1._exit_callback();
        Module1.no = false;
        if (Module1.nu)
        {
            Module1._cexit();
            Module1.__native_startup_state = __enative_startup_state.__uninitialized;
            Module1.nu = false;
        }
        Module1.nq = false;
        return 0;
    }

    [System.Runtime.ConstrainedExecution.PrePrepareMethod]
    [System.Security.SecurityCritical]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    internal static void zy(object source, System.EventArgs arguments)
    {
        // Runs the unload cleanup at most once. The exchange on mw guarantees this even when
        // several unload events arrive. The last user also runs zx.
        if (Module1.ng != 0 && System.Threading.Interlocked.Exchange(ref Module1.mw, 1) == 0)
        {
            bool lastUser = System.Threading.Interlocked.Decrement(ref Module1.nr) == 0;
            Module1._app_exit_callback();
            if (lastUser)
            {
                Module1.zx();
            }
        }
    }

    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void zz(b.LanguageSupport* languageSupport, System.Exception innerException)
    {
        // Cleanup after a failed load. An exception thrown here is wrapped together with the
        // original one, so neither is lost.
        try
        {
            bool lastUser = System.Threading.Interlocked.Decrement(ref Module1.nr) == 0;
            Module1.zv();
            if (lastUser)
            {
                Module1.zx();
            }
        }
        catch (System.Exception nestedException)
        {
            Module1.yy(innerException, nestedException);
        }
    }

    [System.Security.SecurityCritical]
    internal static unsafe b.LanguageSupport* aaa(b.LanguageSupport* des)
    {
        Module1.aad((cv*)des);
        return des;
    }

    [System.Security.SecurityCritical]
    internal static unsafe void aab(b.LanguageSupport* src)
    {
        Module1.aae((cv*)src);
    }

    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void aac(b.LanguageSupport* languageSupport)
    {
        bool registered = false;
        // The counter is incremented inside a finally block so that it cannot be skipped by an
        // asynchronous abort. registered records this, so the failure path only undoes a
        // registration that actually happened.
        System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
        try
        {
            Module1.aaf((cv*)languageSupport, "The C++ module failed to load.\n");
            System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
            }
            finally
            {
                System.Threading.Interlocked.Increment(ref Module1.nr);
                registered = true;
            }
            Module1.zu(languageSupport);
        }
        catch (System.Exception innerException)
        {
            if (registered)
            {
                Module1.zz(languageSupport, innerException);
            }
            throw new b.ModuleLoadException(Module1.aag((cv*)languageSupport), innerException);
        }
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecuritySafeCritical]
    internal static unsafe cv* aad(cv* des)
    {
        // An empty GC handle is created now so that the message can be set later without
        // allocating on the failure path.
        System.IntPtr handle = (System.IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(null);
        *(int*)des = (int)handle.ToPointer();
        return des;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void aae(cv* src)
    {
        System.IntPtr handle = new System.IntPtr(*(int*)src);
        System.Runtime.InteropServices.GCHandle gcHandle = (System.Runtime.InteropServices.GCHandle)handle;
        gcHandle.Free();
        *(int*)src = 0;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe cv* aaf(cv* languageSupport, string message)
    {
        System.IntPtr handle = new System.IntPtr(*(int*)languageSupport);
        System.Runtime.InteropServices.GCHandle gcHandle = (System.Runtime.InteropServices.GCHandle)handle;
        gcHandle.Target = message;
        return languageSupport;
    }

    [System.Security.SecuritySafeCritical]
    internal static unsafe string aag(cv* languageSupport)
    {
        System.IntPtr handle = new System.IntPtr(*(int*)languageSupport);
        System.Runtime.InteropServices.GCHandle gcHandle = (System.Runtime.InteropServices.GCHandle)handle;
        return (string)gcHandle.Target;
    }

    internal static unsafe void aaj()
    {
        bool locked = false;
        int lockId = 0;
        System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
        try
        {
            System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
            }
            finally
            {
                Module1.adq(lockId);
                locked = true;
            }
            // Pops each node from the facet list and deletes it while the lock is held, so the
            // list can be rebuilt concurrently.
            while (Module1.nz != null)
            {
                std._Fac_node* node = Module1.nz;
                Module1.nz = (std._Fac_node*)(*(int*)Module1.nz);
                Module1.aak(node, 1u);
            }
        }
        finally
        {
            if (locked)
            {
                Module1.adp(lockId);
            }
        }
    }

    internal static unsafe void* aak(std._Fac_node* node, uint flags)
    {
        Module1.aai(node);
        if ((flags & 1u) != 0u)
        {
            Module1.delete((void*)node);
        }
        return node;
    }

    internal static unsafe void aal()
    {
        Module1._atexit_m_appdomain(&Module1.aam);
    }

    internal static void aam()
    {
        Module1.aaj();
    }

    internal static unsafe void aan(std.locale.facet* facptr)
    {
        // Pushes the facet onto the head of a singly linked list. Each 8-byte node holds the next
        // pointer and then the facet.
        std._Fac_node* node = (std._Fac_node*)Module1.@new(8u);
        bool done = false;
        std._Fac_node* head;
        try
        {
            if (node != null)
            {
                *(int*)node = (int)Module1.nz;
                *(int*)((long)node + 4L) = (int)facptr;
                head = node;
            }
            else
            {
                head = null;
            }
            done = true;
        }
        finally
        {
            if (!done)
            {
                Module1.delete((void*)node);
            }
        }
        Module1.nz = head;
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe System.ValueType aao()
    {
        if (Module1.od != null)
        {
            System.IntPtr handle = new System.IntPtr(Module1.od);
            return (System.ValueType)System.Runtime.InteropServices.GCHandle.FromIntPtr(handle);
        }
        return null;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecuritySafeCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool aas()
    {
        return Module1.aaq() != null;
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void aat()
    {
        // Creates the lock object on first use. oe counts nested users, and aax releases the lock
        // at zero.
        if (!Module1.aas())
        {
            Module1.od = null;
            Module1.aap(new object());
            Module1.oe = 0;
        }
        Module1.oe++;
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool aau()
    {
        bool result = false;
        if (Module1.aas())
        {
            System.Threading.Monitor.Enter(Module1.aaq());
            result = true;
        }
        return result;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool aav()
    {
        bool result = false;
        if (Module1.aas())
        {
            System.Threading.Monitor.Exit(Module1.aaq());
            result = true;
        }
        return result;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool aaw()
    {
        Module1.aat();
        return Module1.aas();
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static void aax()
    {
        Module1.oe--;
        if (Module1.oe == 0)
        {
            Module1.aar();
        }
    }

    [System.Security.SecurityCritical]
    internal static unsafe int _atexit_helper(delegate*<void> func, uint* __pexit_list_size, delegate*<void>** __ponexitend_e, delegate*<void>** __ponexitbegin_e)
    {
        delegate*<void> registered = null;
        if (func == null)
        {
            return -1;
        }
        // Registers func at the end of an encoded pointer list under the module lock. Returns 0 on
        // success and -1 when func is null, the lock is missing or memory runs out.
        if (Module1.aau())
        {
            try
            {
                try
                {
                    delegate*<void>* begin = (delegate*<void>*)Module1.DecodePointer(*__ponexitbegin_e);
                    delegate*<void>* end = (delegate*<void>*)Module1.DecodePointer(*__ponexitend_e);
                    int usedBytes = (int)((long)end - (long)begin);
                    // When full, the list grows by its current size, capped at 512 entries. For
                    // example, 32 entries grow to 64. If that allocation fails, it retries with
                    // room for only 2 more.
                    if (*__pexit_list_size - 1U < (uint)usedBytes >> 2)
                    {
                        try
                        {
                            uint currentBytes = *__pexit_list_size * 4U;
                            uint growBytes = (currentBytes < 2048U) ? currentBytes : 2048U;
                            System.IntPtr block = System.Runtime.InteropServices.Marshal.ReAllocHGlobal(new System.IntPtr((void*)begin), new System.IntPtr((int)(currentBytes + growBytes)));
                            end = (delegate*<void>*)((long)block.ToPointer() + usedBytes);
                            begin = (delegate*<void>*)block.ToPointer();
                            uint oldSize = *__pexit_list_size;
                            uint growEntries = (512U < oldSize) ? 512U : oldSize;
                            *__pexit_list_size = oldSize + growEntries;
                        }
                        catch (System.OutOfMemoryException)
                        {
                            System.IntPtr block = System.Runtime.InteropServices.Marshal.ReAllocHGlobal(new System.IntPtr((void*)begin), new System.IntPtr((int)(*__pexit_list_size * 4U + 8U)));
                            end = (delegate*<void>*)((long)block.ToPointer() - (long)begin + (long)end);
                            begin = (delegate*<void>*)block.ToPointer();
                            *__pexit_list_size = *__pexit_list_size + 4U;
                        }
                    }
                    *end = func;
                    end = (delegate*<void>*)((long)end + 4L);
                    registered = func;
                    *__ponexitbegin_e = (delegate*<void>*)Module1.EncodePointer(begin);
                    *__ponexitend_e = (delegate*<void>*)Module1.EncodePointer(end);
                }
                catch (System.OutOfMemoryException)
                {
                }
            }
            finally
            {
                Module1.aav();
            }
            if (registered != null)
            {
                return 0;
            }
        }
        return -1;
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe int _initatexit_m()
    {
        int result = 0;
        if (Module1.aaw())
        {
            // 128 bytes give room for 32 four-byte entries, which matches the size set below.
            System.IntPtr block = System.Runtime.InteropServices.Marshal.AllocHGlobal(128);
            Module1.ob = (delegate*<void>*)Module1.EncodePointer(block.ToPointer());
            Module1.oc = Module1.ob;
            Module1.oa = 32u;
            result = 1;
        }
        return result;
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe int _initatexit_app_domain()
    {
        if (Module1.aaw())
        {
            System.IntPtr block = System.Runtime.InteropServices.Marshal.AllocHGlobal(128);
            Module1.__onexitbegin_app_domain = (delegate*<void>*)Module1.EncodePointer(block.ToPointer());
            Module1.__onexitend_app_domain = Module1.__onexitbegin_app_domain;
            Module1.__exit_list_size_app_domain = 32u;
        }
        return 1;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal static System.ModuleHandle aay()
    {
        return typeof(b.ThisModule).Module.ModuleHandle;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe delegate*<void*> aaz(delegate*<void*> methodToken)
    {
        return (delegate*<void*>)Module1.aay().ResolveMethodHandle((int)methodToken).GetFunctionPointer().ToPointer();
    }
}
