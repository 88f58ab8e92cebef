/*
 * Wraps WinForms message boxes and the Visual Basic input box so every dialog is titled
 * "ExcelDiff". The Show methods pass text and args through string.Format. ShowException sorts
 * exceptions: cancellations become information boxes and are not logged, while any other failure
 * is shown as an error and logged through log4net.
 */
using ExcelDiffCmn.Extentions;
using log4net;
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using IWin32Window = System.Windows.Forms.IWin32Window;

namespace ExcelDiffCmn
{
    public static class MyMessageBox
    {
        private const string productName = "ExcelDiff";

        /// <summary>
        /// Passing -1 for both positions leaves the dialog at its default position; the input box
        /// returns an empty string when the user cancels.
        /// </summary>
        public static string InputBox(string text, string defaultValue = "")
        {
            return Interaction.InputBox(text, MyMessageBox.productName, defaultValue, -1, -1);
        }

        /// <summary>
        /// Because text is a format string, literal braces in it must be doubled whenever it
        /// reaches string.Format.
        /// </summary>
        public static void ShowInfo(string text, params object[] args)
        {
            MessageBox.Show(string.Format(text, args), MyMessageBox.productName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
        }

        public static DialogResult ShowInfoYesNo(string text, params object[] args)
        {
            return MessageBox.Show(string.Format(text, args), MyMessageBox.productName, MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk);
        }

        public static void ShowWar(string text, params object[] args)
        {
            MessageBox.Show(string.Format(text, args), MyMessageBox.productName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        public static void ShowError(string text, params object[] args)
        {
            MessageBox.Show(string.Format(text, args), MyMessageBox.productName, MessageBoxButtons.OK, MessageBoxIcon.Hand);
        }

        public static void ShowException(Exception ex)
        {
            ILog logger = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);
            if (ex is OperationCanceledException)
            {
                // A cancelled operation counts as a normal outcome, so it gets an information box
                // and no log entry. Passing the message as an argument keeps any braces in it from
                // being read as format items.
                MyMessageBox.ShowInfo("{0}", ex.Message);
                return;
            }
            if (ex is AggregateException)
            {
                AggregateException aggregateEx = (AggregateException)ex;
                // Flatten unwraps nested aggregates, so a cancellation buried two levels deep is
                // still found by the check below.
                IEnumerable<Exception> exceptions=aggregateEx.Flatten().InnerExceptions;
                if(exceptions.OfType<OperationCanceledException>().Any())
                {
                    MyMessageBox.ShowInfo("{0}", exceptions.OfType<OperationCanceledException>().First().Message);
                    return;
                }
                // Only the first inner exception is shown to the user, but the whole aggregate is
                // logged so the others are kept.
                MyMessageBox.ShowError("{0}", exceptions.First().GetOriginalException().Message);
                logger.Error(aggregateEx);
                return;
            }
            MyMessageBox.ShowError("{0}", ex.GetOriginalException().Message);
            logger.Error(ex.GetOriginalException());
        }
    }
}
