using System;
using System.Runtime.InteropServices;

namespace ExcelDiff
{
	/// <summary>
	/// COM message filter of the UI thread: a call that Excel rejects because it is busy is retried
	/// instead of failing. Where there is no COM (not Windows), Register and Revoke do nothing.
	/// </summary>
	internal class MessageFilter : IOleMessageFilter
	{
		private const int SERVERCALL_ISHANDLED = 0;
		private const int SERVERCALL_RETRYLATER = 2;
		private const int PENDINGMSG_WAITDEFPROCESS = 2;

		[DllImport("Ole32.dll")]
		private static extern int CoRegisterMessageFilter(IOleMessageFilter newFilter, out IOleMessageFilter oldFilter);

		private static bool HasCom => Environment.OSVersion.Platform == PlatformID.Win32NT;

		public static void Register()
		{
			if (!HasCom) return;
			CoRegisterMessageFilter(new MessageFilter(), out IOleMessageFilter oldFilter);
		}

		public static void Revoke()
		{
			if (!HasCom) return;
			CoRegisterMessageFilter(null, out IOleMessageFilter oldFilter);
		}

		int IOleMessageFilter.HandleInComingCall(int dwCallType, IntPtr hTaskCaller, int dwTickCount, IntPtr lpInterfaceInfo)
		{
			return SERVERCALL_ISHANDLED;
		}

		/// <summary>
		/// 99 asks COM to retry at once; -1 cancels the call.
		/// </summary>
		int IOleMessageFilter.RetryRejectedCall(IntPtr hTaskCallee, int dwTickCount, int dwRejectType)
		{
			return dwRejectType == SERVERCALL_RETRYLATER ? 99 : -1;
		}

		int IOleMessageFilter.MessagePending(IntPtr hTaskCallee, int dwTickCount, int dwPendingType)
		{
			return PENDINGMSG_WAITDEFPROCESS;
		}
	}
}
