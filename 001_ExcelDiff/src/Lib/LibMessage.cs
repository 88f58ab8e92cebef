using log4net;
using System;
using System.Reflection;
using System.Windows;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using LibAssembly;

namespace LibMessage
{
	/// <summary>
	/// Message boxes of the program: the caption is the product name; the text is a composite
	/// format string only when arguments are given.
	/// </summary>
	public static class MyMessage
	{
		private static readonly ILog logger = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

		private static string format(string text, object[] args)
		{
			return args == null || args.Length == 0 ? text : string.Format(text, args);
		}

		public static void ShowInfo(string text, params object[] args)
		{
			System.Windows.Forms.MessageBox.Show(format(text, args), AssemblyHelper.Product, MessageBoxButtons.OK, MessageBoxIcon.Information);
		}

		public static void ShowWar(string text, params object[] args)
		{
			System.Windows.Forms.MessageBox.Show(format(text, args), AssemblyHelper.Product, MessageBoxButtons.OK, MessageBoxIcon.Warning);
		}

		public static void ShowError(string text, params object[] args)
		{
			System.Windows.Forms.MessageBox.Show(format(text, args), AssemblyHelper.Product, MessageBoxButtons.OK, MessageBoxIcon.Error);
		}

		public static MessageBoxResult ShowInfoYesNo(string text, params object[] args)
		{
			var ret = System.Windows.Forms.MessageBox.Show(format(text, args), AssemblyHelper.Product, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
			return ret == DialogResult.Yes ? MessageBoxResult.Yes : MessageBoxResult.No;
		}

		/// <summary>
		/// Cancel gives an empty string, the same as an empty entry.
		/// </summary>
		public static string InputBox(string prompt, string defaultValue = "")
		{
			return Interaction.InputBox(prompt, AssemblyHelper.Product, defaultValue, -1, -1);
		}

		/// <summary>
		/// A cancellation is the user's choice: shown as information and not logged. Other errors
		/// show the message of the innermost cause and are logged whole.
		/// </summary>
		public static void ShowException(this Exception ex)
		{
			var inner = ex;
			while ((inner is AggregateException || inner is TargetInvocationException) && inner.InnerException != null) {
				inner = inner.InnerException;
			}
			if (inner is OperationCanceledException) {
				ShowInfo(inner.Message);
				return;
			}
			logger.Error(inner.Message, ex);
			ShowError(inner.Message);
		}
	}
}
