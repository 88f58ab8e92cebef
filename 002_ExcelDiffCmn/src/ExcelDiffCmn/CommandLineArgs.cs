using ExcelDiffCmn.Enums;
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
        /// Always three entries, indexed 0 to 2; empty strings mean unused.
        /// </summary>
        public string[] TargetFile { get; set; } = new string[] { "", "", "" };

        public CommandLineArgs()
        {
        }

        /// <summary>実行</summary>
        public void Exec(bool waitFlag)
        {
            var psi = new ProcessStartInfo()
            {
                FileName = Path.Combine(Reg.GetPath(), "ExcelDiff.exe"),
                Arguments = getArgsString(),
            };
            var process = Process.Start(psi);
            if (waitFlag)
            {
                process.WaitForExit();
            }
        }

        private string getArgsString()
        {
            List<string> args = new List<string>();
            // SetOpen adds no switch.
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

            // A project file replaces the target list; the two are never both passed.
            if (!string.IsNullOrEmpty(ProjectFileName))
            {
                // Quoting keeps paths with spaces as one argument; a path that itself contains a
                // quote is not escaped.
                args.Add("\"" + ProjectFileName +"\"");
            }
            else
            {
                var quotedFiles = from x in TargetFile where !string.IsNullOrEmpty(x) select "\"" + x + "\"";
                args.Add(string.Join(" ", quotedFiles));
            }

            // Example: MakeProject with targets a.xlsx and b.csv gives /P "a.xlsx" "b.csv".
            return string.Join(" ", args);
        }
    }
}
