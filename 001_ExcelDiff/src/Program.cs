/*
 * Starts the desktop app: log4net is configured from the application config, visual styles are
 * set, and the main form runs until it is closed.
 */
using ExcelDiff.Properties;
using System;
using System.Windows.Forms;
using ExcelDiff.Views;
using System.Runtime.Remoting;

namespace ExcelDiff
{
    static class Program
    {

        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main()
        {
            log4net.Config.XmlConfigurator.Configure();
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            Application.Run(new MainForm());

            // Reached only after the main form closes, so the process waits here for
            // ResultManager's pending dispose work before exiting.
            ResultManager.WaitDisposeTasks();
        }
    }
}
