/*
 * Declares static state with fixed addresses, plus the native entry points the managed side of
 * Module1 calls: CRT memory, string, formatting and exit routines, Win32 sleep and registry calls,
 * C++ exception-handling hooks, and native member functions over stream, exception, text and
 * result objects. Each method is static extern with MethodImplOptions.Unmanaged, so none has a
 * managed body and every argument crosses to native code exactly as declared. ThisCall
 * declarations pass p0 as the C++ object the function acts on. Cdecl and StdCall declarations are
 * free functions that take all their operands explicitly. The fields have no initializers, so each
 * holds its default (0, false or a null pointer) until a caller assigns it.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using Microsoft.VisualC;
using std;
using b;
using FoX;
using FoX.Care2;

internal partial class Module1
{
	/// <summary>
	/// FixedAddressValueType keeps each of these static fields at one address for its whole
	/// lifetime. A pointer to the field that is handed to native code then keeps naming the same
	/// storage the managed code reads and writes. Without it, the storage could move and such a
	/// pointer would go stale.
	/// </summary>
	[FixedAddressValueType]
	internal static int ErrorCode;

	/// <summary>
	/// Four separate fields share the Progress.State type. Nothing in their declarations ties them
	/// together, so writing one never updates the others, and callers must set each one themselves.
	/// </summary>
	[FixedAddressValueType]
	internal static Progress.State ProgressState;

	/// <summary>
	/// IsRunning starts false and RetryCount starts 0. No bound is declared for RetryCount, so any
	/// limit on it has to be enforced by whoever increments it.
	/// </summary>
	[FixedAddressValueType]
	internal static bool IsRunning;

	[FixedAddressValueType]
	internal static Progress.State CurrentState;

	[FixedAddressValueType]
	internal static int RetryCount;

	[FixedAddressValueType]
	internal static Progress.State PreviousState;

	[FixedAddressValueType]
	internal static Progress.State FinalState;

	/// <summary>
	/// Holds a uint count that is stored apart from the begin and end pointers below, so nothing
	/// here keeps it in step with them when either pointer changes.
	/// </summary>
	[FixedAddressValueType]
	internal static uint __exit_list_size_app_domain;

	/// <summary>
	/// The begin pointer and the end pointer on the next field mark out a table of parameterless
	/// function pointers. The number of slots between them is end minus begin in element units. For
	/// example, with 4-byte entries, begin at 0x1000 and end at 0x100C give 3 slots.
	/// </summary>
	[FixedAddressValueType]
	internal unsafe static delegate*<void>* __onexitbegin_app_domain;

	[FixedAddressValueType]
	internal unsafe static delegate*<void>* __onexitend_app_domain;

	/// <summary>
	/// An untyped pointer that is null until assigned. Dereferencing it before then faults, and the
	/// declaration ties no type or size to what it points at.
	/// </summary>
	[FixedAddressValueType]
	internal unsafe static void* FiberPointer;

	[FixedAddressValueType]
	internal static int FiberIndex;

	/// <summary>
	/// Has no DllImport, so its native body is bound within the module itself rather than loaded
	/// from a named library. PreserveSig passes the returned pointer back unchanged.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	public static extern unsafe void* _getFiberPtrId();

	/// <summary>
	/// SetLastError is true on every DllImport here, so the marshaller saves the Win32 last-error
	/// value after each call. Marshal.GetLastWin32Error then reports only the most recent such call
	/// on the thread, and any later call here overwrites it before it can be read. _amsg_exit takes
	/// a CRT runtime error number and does not return to the caller.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void _amsg_exit(int p0);

	/// <summary>
	/// Sets the value that the CRT stack-overrun checks compare against. It must run before any
	/// function guarded by those checks returns, because a guard that sees a different value on
	/// entry and exit reports an overrun and ends the process.
	/// </summary>
	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void __security_init_cookie();

	/// <summary>
	/// StdCall matches the Win32 WINAPI convention. The argument is in milliseconds. Sleep(0) gives
	/// up the rest of the time slice, and uint.MaxValue (INFINITE) never wakes.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.StdCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void Sleep(uint p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void ReportError(string p0, Exception p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void ReportMessage(string p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void ResetErrorState();

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void ChainExceptions(Exception p0, Exception p1);

	/// <summary>
	/// A managed delegate passed to native code is marshalled as a function pointer. The delegate
	/// must stay reachable for as long as native code may call it; otherwise the garbage collector
	/// can reclaim it and a later callback jumps into freed memory.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void RegisterExitHandler(EventHandler p0);

	/// <summary>
	/// Runs the registered atexit handlers and flushes and closes open CRT streams, then returns
	/// instead of ending the process. CRT stream output after this call is not reliable.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void _cexit();

	/// <summary>
	/// Calls the installed terminate handler, which by default calls abort, so control never comes
	/// back.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void terminate();

	/// <summary>
	/// ThisCall on x86 passes p0 in ECX as the C++ this pointer. p0 must therefore point at a live
	/// object of the declared native type. A pointer of another type, or one to a freed object,
	/// still compiles but corrupts native state. The same rule holds for every ThisCall declaration
	/// below.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe locale.facet* ReleaseLocaleFacet(locale.facet* p0);

	/// <summary>
	/// With ThisCall, p0 is the object acted on and p1 is the only real argument. The return value
	/// has the same pointer type as p0.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe ac* AssignString(ac* p0, ac* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void DisposeString(ac* p0);

	/// <summary>
	/// sbyte* is a narrow 8-bit character pointer. Turning it into managed text needs a narrow
	/// decode such as Marshal.PtrToStringAnsi, not the 16-bit char* routines declared further down.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe sbyte* GetStringData(ac* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void* @new(uint p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void delete(void* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void ReleaseMemory(void* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void SetRuntimeFlag(int p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void SetRuntimeOption(int p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe exception* AssignException(exception* p0, exception* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void DisposeException(exception* p0);

	/// <summary>
	/// Raises SIGABRT and ends the process, with exit code 3 under the default handler. It runs no
	/// atexit handlers and flushes no streams, unlike _cexit.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void abort();

	/// <summary>
	/// Encodes a pointer with a per-process value, so a stored function pointer is not kept in
	/// plain form. _decode_pointer(_encode_pointer(p)) returns p.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void* _encode_pointer(void* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void* _decode_pointer(void* p0);

	/// <summary>
	/// Returns the encoded form of null. A stored slot can be compared with this value to test for
	/// empty without decoding it first.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void* _encoded_null();

	/// <summary>
	/// Returns an SEH filter verdict. A value of 1 runs the handler, 0 keeps searching outer
	/// frames, and -1 resumes at the faulting instruction.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int __FrameUnwindFilter(_EXCEPTION_POINTERS* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe ac* AssignStringFromChars(ac* p0, sbyte* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* InitStream(QueryEntry* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* CopyStream(QueryEntry* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void DestroyStream(QueryEntry* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ShiftStreamIn(QueryEntry* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe ek* AssignBuffer(ek* p0, ek* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void DestroyRecordFilter(RecordFilter* p0);

	/// <summary>
	/// Gives the number of bytes a caller reserves for the buffer that __CxxRegisterExceptionObject
	/// fills. Registering must happen before the catch body uses the exception object, and
	/// __CxxUnregisterExceptionObject releases the same buffer when the body ends.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern int __CxxQueryExceptionSize();

	/// <summary>
	/// Tells whether the exception on p0 is being rethrown. Its result feeds the int argument of
	/// __CxxUnregisterExceptionObject, which must not free an object that is still being
	/// propagated.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int __CxxDetectRethrow(void* p0);

	/// <summary>
	/// Raises p0 as a native C++ exception, with p1 describing its type for matching catch clauses.
	/// It does not return normally, and StdCall means the callee pops the arguments.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.StdCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void _CxxThrowException(void* p0, _s__ThrowInfo* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void __CxxUnregisterExceptionObject(void* p0, int p1);

	/// <summary>
	/// Decides whether a catch clause accepts the current native exception. It returns an SEH
	/// filter verdict in the same range as __FrameUnwindFilter.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);

	/// <summary>
	/// Invokes the installed CRT invalid-parameter handler, which by default ends the process.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void _invalid_parameter_noinfo();

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int __CxxRegisterExceptionObject(void* p0, void* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe exception* AssignExceptionMessage(exception* p0, sbyte** p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe exception* CopyException(exception* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe sbyte* GetExceptionMessage(exception* p0);

	/// <summary>
	/// C# char is 16 bits, so char* here and in the wcs, W-suffixed and wide-printf routines is a
	/// UTF-16 string.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* WriteStreamChars(QueryEntry* p0, char* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void AssignStream(QueryEntry* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe uint GetStreamFlags(QueryEntry* p0);

	/// <summary>
	/// Every Construct* declaration has this shape: p0 is the exception object that ThisCall treats
	/// as the target, p1 is a QueryEntry argument, and a QueryEntry pointer is returned.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ConstructOutOfBounds(OutOfBoundsException* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ConstructXmlFormat(XMLFormatException* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void DestroyStructuredException(StructuredException* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ConstructStructuredException(StructuredException* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void DestroyWinOperation(WinOperationException* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ConstructWinOperation(WinOperationException* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ConstructCareException(CareException* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern void SetFlags(uint p0, uint p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe char* ReadText(TextStore* p0, aj* p1, uint p2, byte* p3);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe byte ReadTextByte(TextStore* p0, aj* p1, uint p2);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int AddResultItem(ResItem64* p0, float p1, ulong p2);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe TextItem* AssignTextItem(TextItem* p0, aj* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe TextItem* AssignTextItemChars(TextItem* p0, char* p1);

	/// <summary>
	/// MarshalAs U1 reads a one-byte native bool. Without it the default four-byte BOOL marshalling
	/// would read stray upper bytes of the return register and could report true for a false
	/// result. The same applies to the other U1 returns below.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe bool IsResultsEmpty(ResultsStore* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int GetResultsCount2(ResultsStore* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int GetResultsCapacity(ResultsStore* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ConstructBaseException(BaseException* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ConstructUserCanceled(UserCanceledException* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ConstructFileIO(FileIOException* p0, QueryEntry* p1);

	/// <summary>
	/// p1 is the destination capacity in chars, including the terminator, so copying "abc" needs at
	/// least 4. The function returns 0 on success and a nonzero error code when the source does not
	/// fit.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int wcscpy_s(char* p0, uint p1, char* p2);

	/// <summary>
	/// Rounds toward negative infinity, so floor(-1.5) is -2 while floor(1.5) is 1.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern double floor(double p0);

	/// <summary>
	/// Counts chars up to but not including the terminator, so "abc" gives 3 and a copy needs
	/// wcslen + 1 chars.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe uint wcslen(char* p0);

	/// <summary>
	/// Returns the CRT stdio stream array, where entry 0 is stdin, 1 is stdout and 2 is stderr.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe _iobuf* __iob_func();

	/// <summary>
	/// Allocates p0 elements of p1 bytes each, all zeroed, so calloc(10, 2) yields 20 zero bytes.
	/// It returns null when the request cannot be met, and the block goes back only through free.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void* calloc(uint p0, uint p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void free(void* p0);

	/// <summary>
	/// p1 is the destination size and p3 the number of bytes to copy. Overlapping ranges are
	/// handled, and the call fails with a nonzero result when p3 exceeds p1, for example copying 16
	/// bytes into an 8-byte buffer.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int memmove_s(void* p0, uint p1, void* p2, uint p3);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe char* GetStreamBuffer(QueryEntry* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ShiftStreamChars(QueryEntry* p0, char* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void ClearStream(QueryEntry* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe bool IsStreamGood(QueryEntry* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe ResultsStore* CreateResultsStore();

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryParameters* GetQueryParameters(CareQuery* p0);

	/// <summary>
	/// p3, p4 and p5 are pointers the callee may write through. Each must point at valid, unmoving
	/// storage, such as a local taken in a fixed block or stackalloc, for the whole call.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe bool TryRunQuery(CareQuery* p0, uint p1, QueryEntry* p2, float* p3, _eStrType* p4, ushort* p5);

	/// <summary>
	/// Closes a key from RegOpenKeyW and returns 0 on success. Each opened key needs exactly one
	/// close.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.StdCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int RegCloseKey(HKEY__* p0);

	/// <summary>
	/// Unlike the other QueryEntry calls, this one is Cdecl, so both operands travel on the stack
	/// as plain arguments. Declaring it ThisCall would move p0 into a register and shift every
	/// argument.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe QueryEntry* ConcatStream(QueryEntry* p0, QueryEntry* p1);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int GetRecordFilterState(RecordFilter* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe RecordFilter* CreateRecordFilter();

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.ThisCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe void ApplyRecordFilter(RecordFilter* p0, QueryEntry* p1, QueryVector* p2);

	/// <summary>
	/// p1 is the buffer size in chars, p2 the most chars to write (uint.MaxValue means truncate to
	/// fit), and p4 the native va_list. It returns the number of chars written, or -1 when output
	/// was truncated.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int _vsnwprintf_s(char* p0, uint p1, uint p2, char* p3, sbyte* p4);

	/// <summary>
	/// Opens subkey p1 under p0 and stores the new handle through p2. It returns 0 on success, and
	/// the handle must later go to RegCloseKey.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.StdCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int RegOpenKeyW(HKEY__* p0, char* p1, HKEY__** p2);

	/// <summary>
	/// p2 is reserved and must be null, p3 receives the value type and p4 the data. p5 holds the
	/// buffer size in bytes on entry and the bytes used on return, so 10 chars plus a terminator
	/// need 22. A buffer that is too small returns ERROR_MORE_DATA, with the required size in p5.
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.StdCall, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int RegQueryValueExW(HKEY__* p0, char* p1, uint* p2, uint* p3, byte* p4, uint* p5);

	/// <summary>
	/// Parses a leading integer, so "42abc" gives 42. Text with no digits, such as "abc", gives 0,
	/// which cannot be told apart from a real "0".
	/// </summary>
	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe int _wtoi(char* p0);

	[DllImport("", ExactSpelling = false, EntryPoint = "", SetLastError = true, CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
	[SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	public static extern unsafe bool StreamContainsChars(QueryEntry* p0, char* p1);
}
