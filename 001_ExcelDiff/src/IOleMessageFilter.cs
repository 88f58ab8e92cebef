/*
 * Declares a COM interface through which managed code can receive OLE message-filter callbacks
 * about incoming calls, rejected calls and pending messages, each returning a raw integer result
 * to COM.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace ExcelDiff
{
    /// <summary>
    /// Because it is InterfaceIsIUnknown, the vtable holds these three methods after IUnknown in
    /// declared order, so reordering them breaks dispatch.
    /// </summary>
    [ComImport(), Guid("00000016-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    internal interface IOleMessageFilter
    {
        /// <summary>
        /// PreserveSig passes the Int32 straight back to COM instead of turning failures into
        /// exceptions.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.I4)]
        Int32 HandleInComingCall(
            [In, MarshalAs(UnmanagedType.U4)] Int32 dwCallType,
            [In] IntPtr hTaskCaller,
            [In, MarshalAs(UnmanagedType.U4)] Int32 dwTickCount,
            [In] IntPtr lpInterfaceInfo);

        /// <summary>
        /// The returned value tells COM whether, and after how long, to retry the rejected call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.I4)]
        Int32 RetryRejectedCall(
            [In] IntPtr hTaskCallee,
            [In, MarshalAs(UnmanagedType.U4)] Int32 dwTickCount,
            [In, MarshalAs(UnmanagedType.U4)] Int32 dwRejectType);

        [MethodImpl(MethodImplOptions.PreserveSig)]
        [return: MarshalAs(UnmanagedType.I4)]
        Int32 MessagePending(
            [In] IntPtr hTaskCallee,
            [In, MarshalAs(UnmanagedType.U4)] Int32 dwTickCount,
            [In, MarshalAs(UnmanagedType.U4)] Int32 dwPendingType);
    }
}
