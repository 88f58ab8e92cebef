/*
 * Holds the settings for one launch of the comparison executable and converts them to and from a
 * command line. The string constructor parses arguments into the properties, and getArgsString
 * writes them back in the same switch syntax, so settings built in one process can be handed to
 * another through Exec. Exec finds the executable's folder through Reg.GetPath and starts it,
 * optionally blocking until it exits.
 */
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;

namespace ExcelDiffCmn
{
    public class CommandLineArgs
    {
        /// <summary>プロセス種別</summary>
        public ProcessType ProcessType { get; set; }
        /// <summary>処理終了後にプログラムを終了するかどうか(true:終了する)</summary>
        public bool ExitOnFinishProcess { get; set; }
        /// <summary>オプション名</summary>
        public string OptionName { get; set; }
        /// <summary>結果ファイル名</summary>
        public string ResultFileName { get; set; }
        /// <summary>プロジェクトファイル名</summary>
        public string ProjectFileName { get; set; }
        /// <summary>差分比較結果ファイルを開くかどうか(true:開く)</summary>
        public bool ResultFileOpenOption { get; set; } = true;
        /// <summary>
        /// Three comparison slots, empty by default; the parser fills them in order, and
        /// getArgsString leaves out any that stay empty.
        /// </summary>
        public string[] TargetFile { get; set; } = new string[] { "", "", "" };

        public CommandLineArgs()
        {
        }

        /// <summary>
        /// コマンドライン引数(getArgsStringの書式)を読み込みます
        /// </summary>
        /// <param name="args">プログラムパスを除いた引数</param>
        public CommandLineArgs(string[] args)
        {
            // Next free slot in TargetFile; it only advances when a path is stored.
            int targetIndex = 0;
            // Arguments are read left to right, so a repeated switch keeps its last value, e.g.
            // "/O:a /O:b" leaves OptionName as "b".
            foreach (var arg in args)
            {
                // Switches are matched without regard to case; every other argument is a path.
                if (arg.Equals("/P", StringComparison.OrdinalIgnoreCase)) ProcessType = ProcessType.MakeProject;
                else if (arg.Equals("/E", StringComparison.OrdinalIgnoreCase)) ProcessType = ProcessType.ExeDiff;
                else if (arg.Equals("/C", StringComparison.OrdinalIgnoreCase)) ExitOnFinishProcess = true;
                else if (arg.Equals("/V", StringComparison.OrdinalIgnoreCase)) ResultFileOpenOption = false;
                else if (arg.StartsWith("/O:", StringComparison.OrdinalIgnoreCase)) OptionName = arg.Substring(3);
                else if (arg.StartsWith("/F:", StringComparison.OrdinalIgnoreCase)) ResultFileName = arg.Substring(3);
                else if (arg.IsEdf()) ProjectFileName = arg;
                // Paths past the third are ignored, as when files are dropped on the main window.
                else if (arg.Length > 0 && targetIndex < TargetFile.Length) TargetFile[targetIndex++] = arg;
            }
        }

        /// <summary>実行</summary>
        public void Exec(bool waitFlag)
        {
            // The executable is looked up in the folder recorded in the registry.
            var psi = new ProcessStartInfo()
            {
                FileName = Path.Combine(Reg.GetPath(), "ExcelDiff.exe"),
                Arguments = getArgsString(),
            };
            var process = Process.Start(psi);
            // With waitFlag false the call returns as soon as the process has started.
            if (waitFlag)
            {
                process.WaitForExit();
            }
        }

        private string getArgsString()
        {
            List<string> args = new List<string>();
            // SetOpen, the enum's default, adds no switch, and the parser then leaves ProcessType
            // at that same default.
            if (ProcessType == ProcessType.MakeProject)
            {
                args.Add("/P");
            }
            else if (ProcessType == ProcessType.ExeDiff)
            {
                args.Add("/E");
            }

            if (ExitOnFinishProcess)
            {
                args.Add("/C");
            }

            if (!string.IsNullOrEmpty(OptionName))
            {
                args.Add("/O:" + OptionName);
            }

            if (!string.IsNullOrEmpty(ResultFileName))
            {
                args.Add("/F:" + ResultFileName);
            }

            if (!ResultFileOpenOption)
            {
                args.Add("/V");
            }

            // A project file replaces the target files on the command line when both are set; each
            // path is quoted so that spaces survive the split into arguments.
            if (!string.IsNullOrEmpty(ProjectFileName))
            {
                args.Add("\"" + ProjectFileName +"\"");
            }
            else
            {
                // Example: MakeProject with slots "a.xlsx", "b c.xlsx" and "" gives /P "a.xlsx" "b
                // c.xlsx".
                var quotedFiles = from x in TargetFile where !string.IsNullOrEmpty(x) select "\"" + x + "\"";
                args.Add(string.Join(" ", quotedFiles));
            }

            return string.Join(" ", args);
        }
    }
}
