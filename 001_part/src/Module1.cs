internal partial class Module1
{
    /// <summary>
    /// FixedAddressValueType keeps each of these statics at one address for the life of the app
    /// domain, so native code may hold pointers to them. mw acts as a one-shot latch. The first zy
    /// call that gets past the ng check swaps it from 0 to 1 with Interlocked.Exchange, and any
    /// later call sees 1 and does nothing. zi puts it back to 0.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int mw;

    /// <summary>
    /// Only zn is shown touching this field; it sets the field back to b.Progress.State.NotStarted.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress.State mz;

    /// <summary>
    /// Cleared to false by zj; no other code here reads or writes it.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static bool nb;

    /// <summary>
    /// Reset to NotStarted by zl, the same pattern as the other State fields, which zk, zm and zn
    /// reset.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress.State ne;

    /// <summary>
    /// Gate for zy: while this is zero, zy returns at once without touching mw or the nr count. zh
    /// writes zero here.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int ng;

    /// <summary>
    /// Reset to NotStarted by zk.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress.State nj;

    /// <summary>
    /// Reset to NotStarted by zm.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static b.Progress.State nm;

    /// <summary>
    /// Capacity of the app-domain exit table, counted in four-byte entries. _initatexit_app_domain
    /// sets it to 32 to match the 128-byte block it allocates, and _atexit_helper raises it as the
    /// table grows.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static uint __exit_list_size_app_domain;

    /// <summary>
    /// Start of the app-domain exit table, stored in the form returned by EncodePointer. Any code
    /// that walks the table must pass it through DecodePointer first.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitbegin_app_domain;

    /// <summary>
    /// Encoded end of the used part of the table. Right after _initatexit_app_domain it equals the
    /// begin pointer, which means the table holds no entries yet.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitend_app_domain;

    /// <summary>
    /// Raw GCHandle value that aao turns back into a handle. aat sets it to null before calling aap
    /// when aas reports no lock object.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static unsafe void* od;

    /// <summary>
    /// Nesting count of aat calls not yet matched by aax. aat restarts it at 0 when it creates a
    /// new lock object, and aax calls aar once the count drops back to 0.
    /// </summary>
    [System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int oe;

    /// <summary>
    /// Windows API that reverses EncodePointer and gives back the raw pointer. _atexit_helper
    /// decodes the stored table bounds this way before doing any arithmetic on them.
    /// </summary>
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

    /// <summary>
    /// Windows API that returns an encoded form of Ptr. The result is not a usable address until it
    /// has passed through DecodePointer.
    /// </summary>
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

    /// <summary>
    /// Standard C close of a FILE; it returns 0 on success. sz uses a non-zero result to report
    /// failure.
    /// </summary>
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

    /// <summary>
    /// Standard C setvbuf; it returns 0 when the new buffering mode and buffer were accepted. rh
    /// re-initializes the stream only after that zero result.
    /// </summary>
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

    /// <summary>
    /// Releases the per-FILE lock taken by _lock_file. ra calls it with the same FILE that qz
    /// locked.
    /// </summary>
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void _unlock_file(_iobuf* p0);

    /// <summary>
    /// Takes the C runtime's lock on one FILE so that other threads cannot use it until
    /// _unlock_file. qz calls this only when a FILE is attached.
    /// </summary>
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void _lock_file(_iobuf* p0);

    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void exit(int p0);

    /// <summary>
    /// Standard C ungetc pushes one byte back onto a FILE and returns -1 when it cannot. rc relies
    /// on that -1 to fall back to its own one-byte slot.
    /// </summary>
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

    /// <summary>
    /// Standard C runtime call returning the current time as a seconds count. It also stores that
    /// count through the pointer when the pointer is non-null.
    /// </summary>
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern unsafe long _time64(long* p0);

    /// <summary>
    /// Converts a seconds count into local calendar fields. The result points into a C runtime
    /// buffer that later calls overwrite.
    /// </summary>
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

    /// <summary>
    /// Standard C copy that stays correct when the source and destination ranges overlap. vk, vl,
    /// xg, xh and wr all copy through it and return the destination plus the byte count.
    /// </summary>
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

    /// <summary>
    /// Windows API that suspends the calling thread for the given number of milliseconds.
    /// </summary>
    [System.Runtime.InteropServices.DllImport("", EntryPoint = "", SetLastError = true, CallingConvention = System.Runtime.InteropServices.CallingConvention.StdCall)]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    [System.Security.SuppressUnmanagedCodeSecurity]
    internal static extern void Sleep(uint p0);

    /// <summary>
    /// C runtime termination processing that runs the registered exit work without ending the
    /// process. zw calls it only while nu is set.
    /// </summary>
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

    /// <summary>
    /// Has an empty body, so calling it has no effect on self.
    /// </summary>
    internal static unsafe void oj(std._Bool_struct* self)
    {
    }

    /// <summary>
    /// This two-argument delete has an empty body. The finally blocks in rm, rn, rp, aef, vi, wv,
    /// ww, wx, wy and xi that call it after an interrupted copy therefore release nothing through
    /// it, and the slot is left as it was.
    /// </summary>
    internal static unsafe void delete(void* memory, void* place)
    {
    }

    /// <summary>
    /// Hands the facet to aan, which pushes it onto the front of the nz list. aaj later pops every
    /// node from that list and passes each one to aak.
    /// </summary>
    internal static unsafe void om(std.locale.facet* facet)
    {
        aan(facet);
    }

    /// <summary>
    /// Calls abj on the stream with the value 0x2000 and the mask 0x3000. 0x2000 is one of the two
    /// bits that 0x3000 covers, because 0x3000 = 0x2000 | 0x1000. Returning the same pointer lets
    /// callers chain further stream operations on it.
    /// </summary>
    internal static unsafe std.ios_base* oq(std.ios_base* _Iosbase)
    {
        abj(_Iosbase, 0x2000, 0x3000);
        return _Iosbase;
    }

    /// <summary>
    /// Thin wrapper over _localtime64. Callers should copy fields out of the returned tm before the
    /// next conversion, because the runtime reuses that buffer.
    /// </summary>
    internal static unsafe tm* ot(long* _Time)
    {
        return Module1._localtime64(_Time);
    }

    /// <summary>
    /// Thin wrapper over _time64. A null _Time only gets the count returned; a non-null _Time also
    /// receives it.
    /// </summary>
    internal static unsafe long ou(long* _Time)
    {
        return Module1._time64(_Time);
    }

    /// <summary>
    /// Works on the member that starts at byte 80 of self. It calls ru on that address and then abp
    /// on the same address viewed as std.be*, in that order.
    /// </summary>
    internal static unsafe void po(std.ay* self)
    {
        std.ay* stream = (std.ay*)((long)self + 80L);
        Module1.ru(stream);
        Module1.abp((std.be*)stream);
    }

    /// <summary>
    /// Sets the int at byte 576 of self to 0 and the int at byte 580 to -1, and always reports 0.
    /// No other part of self is touched.
    /// </summary>
    internal static unsafe int qb(dalvolorLeeDatos* self)
    {
        *(int*)((long)self + 576L) = 0;
        *(int*)((long)self + 580L) = -1;
        return 0;
    }

    /// <summary>
    /// Passes self to qv with the argument 1 and returns self unchanged, so the call can be used
    /// where a pointer to the object is expected.
    /// </summary>
    internal static unsafe Escribe_parciales* ql(Escribe_parciales* self)
    {
        Module1.qv((std.ba*)self, 1);
        return self;
    }

    /// <summary>
    /// The three stores put the record into its empty inline state: capacity 15 at byte 20, length
    /// 0 at byte 16 and a zero first byte. self is thus consistent before the four-argument st is
    /// given it, with 0 and uint.MaxValue, to take over the contents of _Right.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe std.av* qp(std.av* self, std.av* _Right)
    {
        *(int*)((long)self + 20L) = 15;
        *(int*)((long)self + 16L) = 0;
        *(sbyte*)self = 0;
        Module1.st(self, _Right, 0u, uint.MaxValue);
        return self;
    }

    /// <summary>
    /// Default form: only sets the empty inline state. As ua shows, a capacity below 16 means the
    /// characters live in the record's own first bytes rather than in a heap block named by its
    /// first word.
    /// </summary>
    internal static unsafe std.av* qp(std.av* self)
    {
        *(int*)((long)self + 20L) = 15;
        *(int*)((long)self + 16L) = 0;
        *(sbyte*)self = 0;
        return self;
    }

    /// <summary>
    /// Sets the empty inline state, then counts the bytes of the zero-terminated _Ptr and hands the
    /// pointer and that count to the three-argument st.
    /// </summary>
    internal static unsafe std.av* qp(std.av* self, sbyte* _Ptr)
    {
        *(int*)((long)self + 20L) = 15;
        *(int*)((long)self + 16L) = 0;
        *(sbyte*)self = 0;
        sbyte* end = _Ptr;
        // The scan stops at the first zero byte, so end - _Ptr is the length without the
        // terminator. For "abc", end advances three times and the length is 3. For an empty string
        // the loop never runs and the length is 0.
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

    /// <summary>
    /// A capacity of 16 or more means the first word points to a heap block, which goes to delete.
    /// The record is then put back into the empty inline state. A repeated qq therefore sees
    /// capacity 15 and does not delete the same block twice.
    /// </summary>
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

    /// <summary>
    /// Assigns from _Right through the same four-argument st call the copy form of qp uses. It does
    /// not reset self first, so self must already be a valid record.
    /// </summary>
    internal static unsafe std.av* qr(std.av* self, std.av* _Right)
    {
        return Module1.st(self, _Right, 0u, uint.MaxValue);
    }

    /// <summary>
    /// Uses the same length scan as the pointer form of qp, then forwards _Ptr and that length to
    /// the three-argument qs. An empty string gives a length of 0.
    /// </summary>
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

    /// <summary>
    /// Locks the FILE held at byte 84, if any. With no FILE attached nothing is locked, and ra,
    /// which checks the same field, also does nothing. The field must not change between the two
    /// calls, or they stop pairing up.
    /// </summary>
    internal static unsafe void qz(std.bf* self)
    {
        _iobuf* file = (_iobuf*)(*(int*)((long)self + 84L));
        if (file != null)
        {
            Module1._lock_file(file);
        }
    }

    /// <summary>
    /// Counterpart of qz: unlocks the FILE at byte 84 when one is attached.
    /// </summary>
    internal static unsafe void ra(std.bf* self)
    {
        _iobuf* file = (_iobuf*)(*(int*)((long)self + 84L));
        if (file != null)
        {
            Module1._unlock_file(file);
        }
    }

    /// <summary>
    /// Puts _Meta back in front of the read position, where -1 means a putback with no particular
    /// byte. It tries three routes in order: the current get area through acn, the FILE through
    /// ungetc, and the one-byte slot at byte 72. It returns -1 when none applies.
    /// </summary>
    internal static unsafe int rc(std.bf* self, int _Meta)
    {
        // The first route needs a get area in which at least one byte has been read (acf below
        // acg). _Meta must also be -1 or equal to the byte just before acg. The comparison is on
        // unsigned bytes: _Meta 0xE9 matches a stored byte of -23, because (byte)(-23) is 0xE9.
        if (Module1.acg((std.bd*)self) != null && (ulong)Module1.acf((std.bd*)self) < (ulong)Module1.acg((std.bd*)self) && (-1 == _Meta || (byte)(*(Module1.acg((std.bd*)self) - 1)) == _Meta))
        {
            Module1.acn((std.bd*)self);
            // For -1 the result is 0 rather than -1, since -1 would tell the caller that the
            // putback failed.
            return (_Meta != -1) ? _Meta : 0;
        }
        _iobuf* file = (_iobuf*)(*(int*)((long)self + 84L));
        // Both FILE routes need a real byte. A -1 that the get area cannot take falls straight
        // through to the failure result.
        if (file != null && -1 != _Meta)
        {
            // ungetc is tried only when the int at byte 68 is zero, which is how rj leaves it when
            // it keeps no conversion object. With a converter stored there, this step is skipped
            // and the slot route is used instead.
            if (*(int*)((long)self + 68L) == 0 && Module1.ungetc((byte)_Meta, file) != -1)
            {
                return _Meta;
            }
            // The slot at byte 72 holds exactly one byte. If the get area already points at it,
            // the slot is in use and the call fails. Otherwise the byte is stored there and td
            // moves the get area onto the slot.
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

    /// <summary>
    /// Gives the attached FILE a new buffer. Mode 4 is passed only when _Buffer is null and _Count
    /// is zero; any other pair is passed with mode 0 and the given size. With no FILE, or a
    /// non-zero setvbuf result, the answer is null and the stream is not reset.
    /// </summary>
    internal static unsafe std.bd* rh(std.bf* self, sbyte* _Buffer, long _Count)
    {
        _iobuf* file = (_iobuf*)(*(int*)((long)self + 84L));
        if (file != null && 0 == Module1.setvbuf(file, _Buffer, (_Buffer == null && _Count == 0L) ? 4 : 0, (uint)_Count))
        {
            // ta re-reads the FILE's buffer fields, which setvbuf has just changed, and with
            // _Openfl it also sets the byte at 80 to 1.
            Module1.ta(self, (_iobuf*)(*(int*)((long)self + 84L)), std.bf._Initfl._Openfl);
            return (std.bd*)self;
        }
        return null;
    }

    /// <summary>
    /// Gets the conversion object for _Loc through vh. When abe reports true, the stream keeps no
    /// converter: byte 68 becomes 0, which enables the ungetc route in rc, and the early return
    /// skips adb. Otherwise the converter is stored at byte 68 and the one-argument adb is called
    /// on the stream.
    /// </summary>
    internal static unsafe void rj(std.bf* self, std.locale* _Loc)
    {
        std.bc* converter = Module1.vh(_Loc);
        if (Module1.abe((std.codecvt_base*)converter))
        {
            *(int*)((long)self + 68L) = 0;
            return;
        }
        *(int*)((long)self + 68L) = (int)converter;
        Module1.adb((std.bd*)self);
    }

    /// <summary>
    /// Forwards to tf, which empties every element, releases the storage and nulls the three words.
    /// </summary>
    internal static unsafe void rl(std.bg* self)
    {
        Module1.tf(self);
    }

    /// <summary>
    /// Appends a copy of the 28-byte record at _Val. The container keeps the first element at byte
    /// 0, the end of the used part at byte 4 and the end of the capacity at byte 8. If _Val lies
    /// inside the container, growing through te could move the storage and leave _Val dangling. Its
    /// position is therefore saved as an index first, and the source address is rebuilt afterwards.
    /// </summary>
    internal static unsafe void rm(std.bg* self, std.av* _Val)
    {
        uint last = (uint)(*(int*)((long)self + 4L));
        if ((ulong)_Val < last && (uint)(*(int*)self) <= (ulong)_Val)
        {
            // The index comes from the byte distance. With first at 0x1000 and _Val at 0x1038,
            // 0x38 = 56 and 56 / 28 gives index 2. If te then moves the storage to 0x2000, source
            // is rebuilt as 0x2000 + 56.
            long index = ((long)_Val - *(int*)self) / 28;
            // Growth is requested only when the used part already reaches the capacity end, that
            // is when no free slot is left.
            if ((int)last == *(int*)((long)self + 8L))
            {
                Module1.te(self, 1u);
            }
            std.av* source = (std.av*)(index * 28 + *(int*)self);
            std.av* target = (std.av*)(*(int*)((long)self + 4L));
            bool constructed = false;
            try
            {
                // The new slot is first put into the empty inline state so that st receives a
                // consistent record to assign into. A null slot skips the copy, but last still
                // advances by 28.
                if (target != null)
                {
                    *(int*)((long)target + 20L) = 15;
                    *(int*)((long)target + 16L) = 0;
                    *(sbyte*)target = 0;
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
        // Route for a _Val outside the container: no index is needed, because growth cannot move
        // the source.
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
    /// Same append scheme as rm, for four-byte ints. The index is the byte distance shifted right
    /// by 2, so _Val at first + 12 gives index 3. The value is copied with a single store instead
    /// of st.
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

    /// <summary>
    /// Makes an empty container by setting first, last and capacity end to null. rq, rr and wr all
    /// accept that state; rr gives 0 for it.
    /// </summary>
    internal static unsafe std.az* ro(std.az* self)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        return self;
    }

    /// <summary>
    /// Same aliasing-aware append for eight-byte doubles, with the index found by shifting the byte
    /// distance right by 3: _Val at first + 40 gives index 5. Offsets 0, 4 and 8 hold first, last
    /// and capacity end, as rq and rr read them.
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

    /// <summary>
    /// When the first pointer is non-null, aba is called on the container and the block goes to
    /// delete. The three words are then nulled, so a second call skips the release.
    /// </summary>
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

    /// <summary>
    /// Element count of a double container: (last - first) &gt;&gt; 3. With first at 0x1000 and
    /// last at 0x1028 the distance is 40 bytes, which gives 5. An empty container gives 0.
    /// </summary>
    internal static unsafe uint rr(std.az* self)
    {
        return (uint)(*(int*)((long)self + 4L) - *(int*)self >> 3);
    }

    /// <summary>
    /// Carries out exactly the steps of rp on the same layout. It is an append of one double that
    /// survives _Val pointing into the container, growing through th when last equals the capacity
    /// end.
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
    /// Puts _Meta back into an in-memory get area, where -1 asks only to step back. At least one
    /// byte must have been read, with acg above acf. The call fails with -1 in one case: _Meta is a
    /// real byte, it differs from the byte before acg, and bit 2 of the flags at byte 64 is set.
    /// Otherwise ack is called with -1 and, for a real byte, the byte at the position acg then
    /// returns is overwritten with _Meta.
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
            // Returns 0 for -1, so that a successful step back is never mistaken for the failure
            // value.
            return (_Meta != -1) ? _Meta : 0;
        }
        return -1;
    }

    /// <summary>
    /// Returns the next byte without consuming it, or -1. The byte goes through a (byte) cast, so
    /// 0xFF comes back as 255 and cannot be confused with -1. A null get area or an exhausted one
    /// with nothing further available gives -1.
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
        // Once the get area is used up, more bytes are counted as available when aci, or the mark
        // saved at byte 60, lies beyond acg. Bit 4 of the flags at byte 64 blocks this path. The
        // mark is first raised to aci if aci is further along. acl then moves the end of the get
        // area to the mark and keeps its start and current position.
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

    /// <summary>
    /// Nulls first, last and capacity end so that tn starts from an empty container, then passes
    /// _Count to tn.
    /// </summary>
    internal static unsafe std.bj* sc(std.bj* self, uint _Count)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        Module1.tn(self, _Count);
        return self;
    }

    /// <summary>
    /// Forwards to to, which runs wk on each element before releasing the block.
    /// </summary>
    internal static unsafe void sd(std.bj* self)
    {
        Module1.to(self);
    }

    /// <summary>
    /// Returns element _Pos of a container of 304-byte records by address arithmetic alone: _Pos 3
    /// gives first + 912. Nothing checks _Pos against the element count, so the caller must keep it
    /// below that count.
    /// </summary>
    internal static unsafe Modelo* se(std.bj* self, uint _Pos)
    {
        return (Modelo*)((int)(_Pos * 304U) + *(int*)self);
    }

    /// <summary>
    /// Same start-up as sc for the container of 52-byte elements, with the count passed to tp.
    /// </summary>
    internal static unsafe std.bk* sf(std.bk* self, uint _Count)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        Module1.tp(self, _Count);
        return self;
    }

    /// <summary>
    /// Forwards to tq, which runs wm on each 52-byte element before releasing the block.
    /// </summary>
    internal static unsafe void sg(std.bk* self)
    {
        Module1.tq(self);
    }

    /// <summary>
    /// Element access for 52-byte records: _Pos 2 gives first + 104. There is no range check here.
    /// </summary>
    internal static unsafe APORTA* sh(std.bk* self, uint _Pos)
    {
        return (APORTA*)((int)(_Pos * 52U) + *(int*)self);
    }

    /// <summary>
    /// Same start-up as sc for the container of 48-byte elements, with the count passed to tr.
    /// </summary>
    internal static unsafe std.bl* si(std.bl* self, uint _Count)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        Module1.tr(self, _Count);
        return self;
    }

    /// <summary>
    /// Forwards to ts, which runs wo on each 48-byte element before releasing the block.
    /// </summary>
    internal static unsafe void sj(std.bl* self)
    {
        Module1.ts(self);
    }

    /// <summary>
    /// Element access for 48-byte records: _Pos 2 gives first + 96. There is no range check here.
    /// </summary>
    internal static unsafe ACUIFERO* sk(std.bl* self, uint _Pos)
    {
        return (ACUIFERO*)((int)(_Pos * 48U) + *(int*)self);
    }

    /// <summary>
    /// Same start-up as sc for the container of 16-byte elements, with the count passed to tu.
    /// </summary>
    internal static unsafe std.bm* sl(std.bm* self, uint _Count)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        Module1.tu(self, _Count);
        return self;
    }

    /// <summary>
    /// wi first empties each 16-byte element between first and last, using the allocator member at
    /// byte 12. Only then does the block go to delete, since freeing it first would have wi read
    /// released memory. The three words are nulled afterwards.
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
    /// Element access for 16-byte records: _Pos 5 gives first + 80. There is no range check here.
    /// </summary>
    internal static unsafe FECHA_ACU* sn(std.bm* self, uint _Pos)
    {
        return (FECHA_ACU*)((int)(_Pos * 16U) + *(int*)self);
    }

    /// <summary>
    /// The two-argument form moves _Right into self; moving a record onto itself does nothing.
    /// Self's own heap block, if any, is released first. An inline _Right (capacity below 16) has
    /// length + 1 bytes copied, bringing the zero terminator along, so length 5 copies 6 bytes. A
    /// heap _Right hands over its pointer and gets a zeroed first word, which leaves the block with
    /// one owner. Length and capacity are then taken over, and _Right's are set to 0.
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

    /// <summary>
    /// Passes the count 1 and _Ch to the three-argument qs and returns what that call returns.
    /// </summary>
    internal static unsafe std.av* su(std.av* self, sbyte _Ch)
    {
        return Module1.qs(self, 1u, _Ch);
    }

    /// <summary>
    /// Closes the attached FILE and then detaches the stream whether or not closing worked. The
    /// result is null when there was no FILE, when tb returns false, or when fclose reports an
    /// error. fclose still runs after a failed tb. Detaching clears the bytes at 80 and 73, resets
    /// the pointers through adb, nulls the FILE field, stores mf at byte 76 and drops the converter
    /// at 68.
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
    /// Attaches _File. The byte at 80 becomes 1 for _Openfl and 0 for any other _Which. After adb
    /// clears the pointers, a non-null FILE has its own buffer fields wired in: the words at
    /// offsets 8, 0 and 4 of the _iobuf are passed for both the get and the put side. The stream
    /// then reads and writes directly in the FILE's buffer.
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
    /// Leaves the one-byte putback slot by restoring the get area saved at offsets 60 and 64, with
    /// the read position at its saved start.
    /// </summary>
    internal static unsafe void tc(std.bf* self)
    {
        // Acts only while the read position is the slot at byte 72. In any other state the values
        // at 60 and 64 may not describe the current area, so it is left alone.
        if ((long)Module1.acf((std.bd*)self) == (long)self + 72L)
        {
            sbyte* savedStart = (sbyte*)(*(int*)((long)self + 60L));
            Module1.acl((std.bd*)self, savedStart, savedStart, (sbyte*)(*(int*)((long)self + 64L)));
        }
    }

    /// <summary>
    /// Moves the get area onto the one-byte slot at byte 72, covering [72, 73) with the position at
    /// 72. The current start (acf) and end (acj) are saved at 60 and 64 first. The save is skipped
    /// when the get area is already the slot, since saving then would replace the real bounds with
    /// the slot's own and tc could not return to them.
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

    /// <summary>
    /// Empties every 28-byte record from first to last. A capacity of 16 or more means the record's
    /// first word names a heap block, which goes to delete, and the record is then left empty. The
    /// array block is freed after that and the three words nulled, so a second call finds first
    /// null and only re-nulls them.
    /// </summary>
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

    /// <summary>
    /// Performs the same release steps as rq on the double container.
    /// </summary>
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
    /// The block at the start of the get area (acf) goes to delete only when bit 1 of the flags at
    /// byte 64 is set. The get and put pointers are then set to null, the mark at 60 to 0 and bit 1
    /// cleared. A second call therefore deletes nothing.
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
    /// Runs wk on each 304-byte element from first to last, frees the block and nulls the three
    /// words. An empty container, with first null, only has its words nulled.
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

    /// <summary>
    /// Runs wm on each 52-byte element, then frees the block and nulls the words, in the same order
    /// as to.
    /// </summary>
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

    /// <summary>
    /// Runs wo on each 48-byte element, then frees the block and nulls the words, in the same order
    /// as to.
    /// </summary>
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
    /// Tells whether _Ptr points into the record's current characters, the half-open range [data,
    /// data + length). data is the heap block named by the first word when the capacity at byte 20
    /// is 16 or more, and the record itself otherwise. With data at 0x5000 and length 4, 0x5003
    /// gives true and 0x5004 false. A null _Ptr gives false.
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

    /// <summary>
    /// Empties each 28-byte record in [_First, _Last) in the same way as tf, but leaves the array
    /// block alone. The loop tests only for equality, so _Last must be a whole number of 28-byte
    /// steps from _First.
    /// </summary>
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

    /// <summary>
    /// Hands the element block to delete and ignores the count argument. The six deallocators that
    /// follow do the same for their element types.
    /// </summary>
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
    /// Reads one value through ve into an 8-byte block from adn and narrows it to float. If the
    /// byte at 1176 of self is zero, nothing is read and 1 is returned. A non-zero status from ve
    /// is passed back unchanged and *D is left untouched. The block goes to delete on both paths.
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
            Module1.delete((void*)value);
            return status;
        }
        *D = (float)(*value);
        Module1.delete((void*)value);
        return 0;
    }

    /// <summary>
    /// Follows the same steps as vc, but stores the double without conversion.
    /// </summary>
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
            Module1.delete((void*)value);
            return status;
        }
        *D = *value;
        Module1.delete((void*)value);
        return 0;
    }

    /// <summary>
    /// Follows the same steps as vc, with the double converted to int by truncation toward zero:
    /// 2.9 gives 2 and -2.9 gives -2.
    /// </summary>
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
            Module1.delete((void*)value);
            return status;
        }
        *D = (int)(*value);
        Module1.delete((void*)value);
        return 0;
    }

    /// <summary>
    /// Copies one double into _Pdest. A null _Pdest skips the copy without any error.
    /// </summary>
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

    /// <summary>
    /// Forwards the range copy to xa. It passes the member at byte 12 of self, typed as std.bo*,
    /// together with 0, and returns what xa returns.
    /// </summary>
    internal static unsafe std.av* vj(std.bg* self, std.av* _First, std.av* _Last, std.av* _Ptr)
    {
        return Module1.xa(_First, _Last, _Ptr, (std.bo*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Copies the ints in [_First, _Last) to _Ptr with memmove and returns the address just past
    /// the last one copied. The byte count is rounded down to whole ints: ranges 14 bytes apart
    /// copy 3 ints, or 12 bytes.
    /// </summary>
    internal static unsafe int* vk(std.bh* self, int* _First, int* _Last, int* _Ptr)
    {
        uint byteCount = (uint)((long)_Last - (long)_First >> 2) * 4u;
        return (int*)((long)Module1.memmove(_Ptr, _First, byteCount) + byteCount);
    }

    /// <summary>
    /// Double version of vk: ranges 40 bytes apart copy 5 doubles, and the result is _Ptr + 40.
    /// </summary>
    internal static unsafe double* vl(std.az* self, double* _First, double* _Last, double* _Ptr)
    {
        uint byteCount = (uint)((long)_Last - (long)_First >> 3) * 8u;
        return (double*)((long)Module1.memmove(_Ptr, _First, byteCount) + byteCount);
    }

    /// <summary>
    /// Forwards to xc with the member at byte 12 of self, the same pattern as vj.
    /// </summary>
    internal static unsafe Modelo* vp(std.bj* self, Modelo* _First, Modelo* _Last, Modelo* _Ptr)
    {
        return Module1.xc(_First, _Last, _Ptr, (std.bs*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Forwards to xd with the member at byte 12 of self.
    /// </summary>
    internal static unsafe APORTA* vq(std.bk* self, APORTA* _First, APORTA* _Last, APORTA* _Ptr)
    {
        return Module1.xd(_First, _Last, _Ptr, (std.bt*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Forwards to xe with the member at byte 12 of self.
    /// </summary>
    internal static unsafe ACUIFERO* vr(std.bl* self, ACUIFERO* _First, ACUIFERO* _Last, ACUIFERO* _Ptr)
    {
        return Module1.xe(_First, _Last, _Ptr, (std.bu*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Forwards to xf with the member at byte 12 of self.
    /// </summary>
    internal static unsafe FECHA_ACU* vs(std.bm* self, FECHA_ACU* _First, FECHA_ACU* _Last, FECHA_ACU* _Ptr)
    {
        return Module1.xf(_First, _Last, _Ptr, (std.bv*)((long)self + 12L), 0, default(std._Nonscalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Assigns each 304-byte element of [_First, _Last) onto the element already at _Dest, field by
    /// field, and returns the end of the written range. Plain ints and doubles are stored directly.
    /// The record at byte 24 goes through st, and the seven double containers at bytes 152 to 248,
    /// 16 bytes apart, go through wr. _Dest must therefore hold valid elements, because st and wr
    /// treat them as existing objects.
    /// </summary>
    internal static unsafe Modelo* wf(Modelo* _First, Modelo* _Last, Modelo* _Dest, std._Nonscalar_ptr_iterator_tag __unnamed003)
    {
        if (_First != _Last)
        {
            // source runs 16 bytes ahead of the element start. Each field is read at its offset
            // minus 16, and the loop ends when source - 16 reaches _Last.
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
    /// Assigns 52-byte elements onto the existing ones at _Dest: the int at 0, the record at 4
    /// through st, the double container at 32 through wr and the int at 48. source is kept 32 bytes
    /// ahead of the element start, which explains the -32 and -28 offsets and the end test on
    /// source - 32.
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
    /// Same assignment for 48-byte elements: the int at 0, the record at 4 (written as 32 - 28) and
    /// the double container at 32. Here _First itself advances by 48, so the end test compares it
    /// with _Last directly.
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

    /// <summary>
    /// Empties each 16-byte element in [_First, _Last). A non-null first word means aba is called
    /// and that block goes to delete; then the three words are nulled. The element memory itself
    /// stays, and sm releases it afterwards.
    /// </summary>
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

    /// <summary>
    /// Sets the element's three words to null, the empty state that wq, wi and wz all expect.
    /// </summary>
    internal static unsafe FECHA_ACU* wp(FECHA_ACU* self)
    {
        *(int*)self = 0;
        *(int*)((long)self + 4L) = 0;
        *(int*)((long)self + 8L) = 0;
        return self;
    }

    /// <summary>
    /// Releases the element's block, if any, after aba and nulls the three words, so repeating the
    /// call releases nothing.
    /// </summary>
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
    /// Assigns the doubles of _Right to self. Both keep first, last and capacity end at bytes 0, 4
    /// and 8. One of three cases is chosen by comparing the incoming count with self's size and
    /// then its capacity, so that existing storage is reused whenever it is large enough.
    /// </summary>
    internal static unsafe std.az* wr(std.az* self, std.az* _Right)
    {
        if (self != _Right)
        {
            Module1.aba((std._Container_base0*)self);
            int rightLast = *(int*)((long)_Right + 4L);
            int rightFirst = *(int*)_Right;
            int count = rightLast - rightFirst >> 3;
            // An empty _Right goes to ws, which handles the count of zero on its own.
            if (count == 0)
            {
                Module1.ws(self);
            }
            else
            {
                int first = *(int*)self;
                int size = *(int*)((long)self + 4L) - first >> 3;
                // The doubles fit within the used part: all count doubles are copied over the
                // start and last becomes first + count * 8. Any extra old elements drop off the
                // end.
                if ((uint)count <= (uint)size)
                {
                    Module1.memmove((void*)first, (void*)rightFirst, (uint)(rightLast - rightFirst >> 3 << 3));
                    *(int*)((long)self + 4L) = (*(int*)((long)_Right + 4L) - *(int*)_Right >> 3) * 8 + *(int*)self;
                }
                else if ((uint)count <= (uint)(*(int*)((long)self + 8L) - first >> 3))
                {
                    // The doubles fit in the capacity but not in the used part. The first size
                    // doubles overwrite the used part through xg, and the rest are copied to the
                    // free space after last. Example: size 2, capacity 4 and _Right holding 3
                    // doubles. middle is rightFirst + 16, xg copies 2 doubles, 8 tail bytes go to
                    // last, and last moves forward by 8.
                    double* middle = (double*)(size * 8 + rightFirst);
                    Module1.xg((double*)rightFirst, middle, (double*)first);
                    double* last = (double*)(*(int*)((long)self + 4L));
                    uint tailBytes = (uint)((*(int*)((long)_Right + 4L) - (long)middle >> 3) * 8);
                    *(int*)((long)self + 4L) = (int)((long)Module1.memmove(last, middle, tailBytes) + tailBytes);
                }
                else
                {
                    // The capacity is too small: the old block is released and wt is asked for
                    // room for newCount doubles. The copy through xh, which sets the new last,
                    // runs only when wt returns true.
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

    /// <summary>
    /// True when the first words of the two values differ; nothing else in them is compared.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool wu(std.au* self, std.au* _Right)
    {
        return *(int*)self != *(int*)_Right;
    }

    /// <summary>
    /// Copy-builds the element at _Pdest from _Src through wj when _Pdest is non-null. ww, wx and
    /// wy follow the same pattern with wl, wn and ro.
    /// </summary>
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

    /// <summary>
    /// Releases the double storage of the element at _Pdest and nulls its three words, leaving the
    /// element memory in place.
    /// </summary>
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

    /// <summary>
    /// Releases a record in place: the heap block is deleted when the capacity is 16 or more, and
    /// the record then returns to the empty inline state.
    /// </summary>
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

    /// <summary>
    /// Copies whole doubles from [_First, _Last) to _Dest with memmove and returns _Dest plus the
    /// bytes copied: 3 doubles make 24 bytes, giving _Dest + 24.
    /// </summary>
    internal static unsafe double* xg(double* _First, double* _Last, double* _Dest)
    {
        uint byteCount = (uint)((long)_Last - (long)_First >> 3) * 8u;
        Module1.memmove(_Dest, _First, byteCount);
        return (double*)(byteCount + (long)_Dest);
    }

    /// <summary>
    /// Performs the same copy as xg and returns the same end address; self is not used.
    /// </summary>
    internal static unsafe double* xh(std.az* self, double* _First, double* _Last, double* _Ptr)
    {
        uint byteCount = (uint)((long)_Last - (long)_First >> 3) * 8u;
        return (double*)((long)Module1.memmove(_Ptr, _First, byteCount) + byteCount);
    }

    /// <summary>
    /// Builds a new record at _Pdest by moving from _Src. The empty inline state is set first, so
    /// that the release check inside the two-argument st sees capacity 15 instead of leftover
    /// bytes. st then leaves _Src with length and capacity 0.
    /// </summary>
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

    /// <summary>
    /// Forwards the range to xk with the member at byte 12 of self, typed as std.br*.
    /// </summary>
    internal static unsafe double* xj(std.az* self, std.au _First, std.au _Last, double* _Ptr)
    {
        return Module1.xk(_First, _Last, _Ptr, (std.br*)((long)self + 12L), default(std._Nonscalar_ptr_iterator_tag));
    }

    /// <summary>
    /// Returns false only when __native_dllmain_reason is 0 or 1 and __native_vcclrit_reason is
    /// uint.MaxValue. A dllmain reason of uint.MaxValue, or any vcclrit reason other than
    /// uint.MaxValue, gives true straight away.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool yx()
    {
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

    /// <summary>
    /// Always throws, combining the exception that started the failed load with the one raised
    /// while cleaning up, so both reach the handler.
    /// </summary>
    internal static void yy(System.Exception innerException, System.Exception nestedException)
    {
        throw new b.ModuleLoadExceptionHandlerException("A nested exception occurred after the primary exception that caused the C++ module to fail to load.\n", innerException, nestedException);
    }

    /// <summary>
    /// Builds a System.Guid from the 16-byte _GUID layout, read in order: a 32-bit value at 0,
    /// 16-bit values at 4 and 6, and eight single bytes from 8 to 15.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe System.Guid yz(_GUID* guid)
    {
        return new System.Guid((uint)(*(int*)guid), *(ushort*)((long)guid + 4L), *(ushort*)((long)guid + 6L), *(byte*)((long)guid + 8L), *(byte*)((long)guid + 9L), *(byte*)((long)guid + 10L), *(byte*)((long)guid + 11L), *(byte*)((long)guid + 12L), *(byte*)((long)guid + 13L), *(byte*)((long)guid + 14L), *(byte*)((long)guid + 15L));
    }

    /// <summary>
    /// Ignores cookie and always returns 0.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe int zc(void* cookie)
    {
        System.GC.KeepAlive(int.MaxValue);
        return 0;
    }

    /// <summary>
    /// True when zd holds and no is false. It is also true when ze holds, nq is false and the
    /// startup state is still uninitialized.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool zf()
    {
        return (Module1.zd() && !Module1.no) || (Module1.ze() && !Module1.nq && Module1.__native_startup_state == __enative_startup_state.__uninitialized);
    }

    /// <summary>
    /// This method and the six after it each put one shared field back to its start value: ng and
    /// mw to 0, nb to false, and the four State fields to NotStarted.
    /// </summary>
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

    /// <summary>
    /// Stores this step's failure text in the handle behind languageSupport, then calls zg. aac
    /// reads the stored text with aag when it builds a ModuleLoadException, so the text names the
    /// last step begun.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static unsafe void zp(b.LanguageSupport* languageSupport)
    {
        Module1.aaf((cv*)languageSupport, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
        Module1.zg();
    }

    /// <summary>
    /// Records this step's failure text, then registers zy as a handler on ModuleUninitializer so
    /// that zy runs when that event is raised.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void zt(b.LanguageSupport* languageSupport)
    {
        Module1.aaf((cv*)languageSupport, "The C++ module failed to load during registration for the unload events.\n");
        System.EventHandler handler = new System.EventHandler(Module1.zy);
        b.ModuleUninitializer._ModuleUninitializer.AddHandler(handler);
    }

    /// <summary>
    /// Forwards to the app-domain exit callback; zz calls it while unwinding a failed load.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static void zv()
    {
        Module1._app_exit_callback();
    }

    /// <summary>
    /// Runs the exit callback and clears no. When nu is set, _cexit runs, the startup state goes
    /// back to uninitialized and nu is cleared, so that branch runs at most once until nu is set
    /// again. nq is cleared in every case and 0 is returned.
    /// </summary>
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

    /// <summary>
    /// Shutdown handler. It does nothing while ng is zero. Otherwise Interlocked.Exchange lets
    /// exactly one caller swap mw from 0 to 1 and continue. That caller decrements nr, runs the
    /// app-domain exit callback, and calls zx only if the decrement reached zero.
    /// </summary>
    [System.Runtime.ConstrainedExecution.PrePrepareMethod]
    [System.Security.SecurityCritical]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    internal static void zy(object source, System.EventArgs arguments)
    {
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

    /// <summary>
    /// Unwinds after a failed load in aac. It drops this module's count in nr, runs zv, and calls
    /// zx when the count reached zero. Any exception from that work is turned by yy into a
    /// nested-failure exception carrying both the original and the new one.
    /// </summary>
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void zz(b.LanguageSupport* languageSupport, System.Exception innerException)
    {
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

    /// <summary>
    /// Creates the handle inside des through aad and returns des, so it can be used where the
    /// object pointer is expected.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static unsafe b.LanguageSupport* aaa(b.LanguageSupport* des)
    {
        Module1.aad((cv*)des);
        return des;
    }

    /// <summary>
    /// Frees the handle created by aaa through aae.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static unsafe void aab(b.LanguageSupport* src)
    {
        Module1.aae((cv*)src);
    }

    /// <summary>
    /// Load sequence: it stores this step's message, increments nr and lets zu do the rest. The
    /// increment sits in the finally of an empty try, and a thread abort does not interrupt such a
    /// finally. registered is therefore true exactly when the increment happened, so the catch
    /// undoes only a real increment.
    /// </summary>
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void aac(b.LanguageSupport* languageSupport)
    {
        bool registered = false;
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
            // zz runs only after a real increment. If zz itself fails, yy throws a nested-failure
            // exception that replaces the ModuleLoadException below.
            if (registered)
            {
                Module1.zz(languageSupport, innerException);
            }
            // The message comes from whatever aaf stored last, so it names the last step that
            // started.
            throw new b.ModuleLoadException(Module1.aag((cv*)languageSupport), innerException);
        }
    }

    /// <summary>
    /// Allocates a normal GCHandle with no target and stores its value in the first word of des.
    /// aaf later sets the target, aag reads it and aae frees it.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecuritySafeCritical]
    internal static unsafe cv* aad(cv* des)
    {
        System.IntPtr handle = (System.IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(null);
        *(int*)des = (int)handle.ToPointer();
        return des;
    }

    /// <summary>
    /// Frees the handle stored by aad and zeroes the word, so the object no longer names a freed
    /// handle.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void aae(cv* src)
    {
        System.IntPtr handle = new System.IntPtr(*(int*)src);
        System.Runtime.InteropServices.GCHandle gcHandle = (System.Runtime.InteropServices.GCHandle)handle;
        gcHandle.Free();
        *(int*)src = 0;
    }

    /// <summary>
    /// Replaces the handle's target with message, so the most recent call decides what aag returns.
    /// languageSupport is returned unchanged.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe cv* aaf(cv* languageSupport, string message)
    {
        System.IntPtr handle = new System.IntPtr(*(int*)languageSupport);
        System.Runtime.InteropServices.GCHandle gcHandle = (System.Runtime.InteropServices.GCHandle)handle;
        gcHandle.Target = message;
        return languageSupport;
    }

    /// <summary>
    /// Reads the handle's current target back as a string, the text last stored through aaf.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe string aag(cv* languageSupport)
    {
        System.IntPtr handle = new System.IntPtr(*(int*)languageSupport);
        System.Runtime.InteropServices.GCHandle gcHandle = (System.Runtime.InteropServices.GCHandle)handle;
        return (string)gcHandle.Target;
    }

    /// <summary>
    /// Releases every facet registered through aan. adq(0) takes a lock and adp(0) releases it. The
    /// take happens in the finally of an empty try, so locked is set exactly when the lock is held.
    /// The outer finally then releases it only in that case, even if aak throws.
    /// </summary>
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
            // Each node is unlinked before aak destroys it: nz moves to the next pointer stored in
            // the node's first word. The list head therefore never points at a freed node.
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

    /// <summary>
    /// Runs aai on the node and, when bit 0 of flags is set, hands its memory to delete. aaj passes
    /// 1, so nodes are freed there. The returned pointer is the node address whether or not it was
    /// freed.
    /// </summary>
    internal static unsafe void* aak(std._Fac_node* node, uint flags)
    {
        Module1.aai(node);
        if ((flags & 1u) != 0u)
        {
            Module1.delete((void*)node);
        }
        return node;
    }

    /// <summary>
    /// Registers aam to run at app-domain exit, which empties the facet list through aaj.
    /// </summary>
    internal static unsafe void aal()
    {
        Module1._atexit_m_appdomain(&Module1.aam);
    }

    internal static void aam()
    {
        Module1.aaj();
    }

    /// <summary>
    /// Pushes facptr onto the front of the nz list. Each node takes 8 bytes: the previous head at
    /// byte 0 and the facet pointer at byte 4, the layout aaj walks. nz is assigned only after the
    /// node has been filled in.
    /// </summary>
    internal static unsafe void aan(std.locale.facet* facptr)
    {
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

    /// <summary>
    /// Turns the raw value in od back into a GCHandle and returns it boxed. With od null the result
    /// is null.
    /// </summary>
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

    /// <summary>
    /// True when aaq returns an object, that is, when a lock object exists for aau and aav to use.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecuritySafeCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool aas()
    {
        return Module1.aaq() != null;
    }

    /// <summary>
    /// Counts one more user of the lock object. When aas finds none, od is cleared, aap is given a
    /// new object and the count restarts at 0 before the increment, so the first call leaves oe at
    /// 1.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void aat()
    {
        if (!Module1.aas())
        {
            Module1.od = null;
            Module1.aap(new object());
            Module1.oe = 0;
        }
        Module1.oe++;
    }

    /// <summary>
    /// Enters the monitor of the object from aaq when one exists and reports whether it did.
    /// Callers pair a true result with aav, as _atexit_helper does in its finally.
    /// </summary>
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

    /// <summary>
    /// Exits the monitor of the same object and returns true only when an object was present.
    /// </summary>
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

    /// <summary>
    /// Registers a user through aat, then reports whether a lock object now exists. The _initatexit
    /// methods allocate their tables only on true.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static bool aaw()
    {
        Module1.aat();
        return Module1.aas();
    }

    /// <summary>
    /// Drops one user and calls aar when the count reaches 0. After two aat calls oe is 2: the
    /// first aax leaves 1, and the second reaches 0 and calls aar.
    /// </summary>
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

    /// <summary>
    /// Appends func to an exit table whose begin and end pointers are stored encoded and whose
    /// capacity, in four-byte entries, is at __pexit_list_size. It returns 0 once func is stored,
    /// and -1 when func is null, no lock object exists, or memory runs out. All updates happen
    /// while the monitor from aau is held, and aav releases it in the finally.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static unsafe int _atexit_helper(delegate*<void> func, uint* __pexit_list_size, delegate*<void>** __ponexitend_e, delegate*<void>** __ponexitbegin_e)
    {
        delegate*<void> registered = null;
        if (func == null)
        {
            return -1;
        }
        if (Module1.aau())
        {
            try
            {
                try
                {
                    delegate*<void>* begin = (delegate*<void>*)Module1.DecodePointer(*__ponexitbegin_e);
                    delegate*<void>* end = (delegate*<void>*)Module1.DecodePointer(*__ponexitend_e);
                    // usedBytes / 4 is the number of entries in use. The table grows when that
                    // count exceeds size - 1, that is when every slot is taken: with size 32 and
                    // 128 bytes used, 31 < 32, so it grows.
                    int usedBytes = (int)((long)end - (long)begin);
                    if (*__pexit_list_size - 1U < (uint)usedBytes >> 2)
                    {
                        try
                        {
                            // Normal growth doubles the table but adds at most 2048 bytes, or 512
                            // entries. Size 32 grows from 128 to 256 bytes and 64 entries; size
                            // 1024 grows from 4096 to 6144 bytes and 1536 entries. end keeps its
                            // byte offset from the start of the new block.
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
                            // If the larger request runs out of memory, a second attempt asks for
                            // only two more entries, size * 4 + 8 bytes. end is rebased onto the
                            // new block at the same offset.
                            System.IntPtr block = System.Runtime.InteropServices.Marshal.ReAllocHGlobal(new System.IntPtr((void*)begin), new System.IntPtr((int)(*__pexit_list_size * 4U + 8U)));
                            end = (delegate*<void>*)((long)block.ToPointer() - (long)begin + (long)end);
                            begin = (delegate*<void>*)block.ToPointer();
                            *__pexit_list_size = *__pexit_list_size + 2U;
                        }
                    }
                    *end = func;
                    // end advances by one four-byte entry, and both bounds are encoded again
                    // before being stored, because later readers decode them.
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
            // registered is set only after the append completes. An OutOfMemoryException caught by
            // the inner handler therefore leads to -1 instead of 0.
            if (registered != null)
            {
                return 0;
            }
        }
        return -1;
    }

    /// <summary>
    /// Sets up the module exit table when aaw reports a lock object. A 128-byte block holds 32
    /// four-byte entries, begin and end are the same encoded pointer to mark the table empty, and
    /// oa records 32. It returns 1 only in that case and 0 otherwise.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe int _initatexit_m()
    {
        int result = 0;
        if (Module1.aaw())
        {
            System.IntPtr block = System.Runtime.InteropServices.Marshal.AllocHGlobal(128);
            Module1.ob = (delegate*<void>*)Module1.EncodePointer(block.ToPointer());
            Module1.oc = Module1.ob;
            Module1.oa = 32u;
            result = 1;
        }
        return result;
    }

    /// <summary>
    /// Performs the same setup for the app-domain table, but returns 1 even when aaw is false and
    /// nothing was allocated.
    /// </summary>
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

    /// <summary>
    /// Returns the handle of the module that defines b.ThisModule; aaz resolves tokens against that
    /// module.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    internal static System.ModuleHandle aay()
    {
        return typeof(b.ThisModule).Module.ModuleHandle;
    }

    /// <summary>
    /// Treats the value of methodToken as a metadata token, resolves it in the module from aay and
    /// returns the native entry address of that method. ResolveMethodHandle throws for a token the
    /// module does not define.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe delegate*<void*> aaz(delegate*<void*> methodToken)
    {
        return (delegate*<void*>)Module1.aay().ResolveMethodHandle((int)methodToken).GetFunctionPointer().ToPointer();
    }
}
