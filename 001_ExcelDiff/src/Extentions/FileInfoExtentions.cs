/*
 * Adds FileInfo and DirectoryInfo helpers. They test the hidden attribute, hash file contents,
 * detect files held by another process, express paths relative to a folder and find an unused
 * numbered file name. Each helper stands alone, except that GetRelativeParrentPath builds on
 * GetRelativePath.
 */
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text.RegularExpressions;

namespace ExcelDiff.Extentions
{
    /// <summary>
    /// ファイル・フォルダ情報の拡張機能を提供します
    /// </summary>
    public static class FileInfoExtentions
    {
        /// <summary>
        /// 隠しファイルか
        /// </summary>
        public static bool IsHidden(this FileInfo my)
        {
            return (my.Attributes & FileAttributes.Hidden) == FileAttributes.Hidden;
        }

        /// <summary>
        /// ファイル内容のMD5（16進文字列）
        /// </summary>
        public static string GetMD5(this FileInfo my)
        {
            // The whole file is read through the hash. The result is 32 uppercase hex characters,
            // because BitConverter writes uppercase pairs joined by dashes, which are then
            // removed.
            using (var md5 = MD5.Create())
            using (var fs = my.OpenRead())
            {
                return BitConverter.ToString(md5.ComputeHash(fs)).Replace("-", "");
            }
        }

        /// <summary>
        /// ほかのプロセスが使用中か（排他で開けなければ使用中）
        /// </summary>
        public static bool IsFIleUse(this FileInfo my)
        {
            if (!my.Exists) return false;
            try
            {
                // Opening read-write with no sharing throws IOException while another process has
                // the file open; other exceptions, such as access denied, are not caught here.
                using (my.Open(FileMode.Open, FileAccess.ReadWrite, FileShare.None))
                {
                    return false;
                }
            }
            catch (IOException)
            {
                return true;
            }
        }

        /// <summary>
        /// 指定フォルダからの相対パス（例：フォルダ C:\a に対し C:\a\sub\x.xlsx は sub\x.xlsx）
        /// </summary>
        public static string GetRelativePath(this FileInfo my, string folderName)
        {
            // The folder is normalized to exactly one trailing separator, so C:\a does not match
            // C:\ab\x.xlsx. A file outside the folder returns its full path.
            var root = Path.GetFullPath(folderName.Trim()).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            var full = my.FullName;
            return full.StartsWith(root, StringComparison.OrdinalIgnoreCase) ? full.Substring(root.Length) : full;
        }

        /// <summary>
        /// ファイルのあるフォルダの、指定フォルダからの相対パス（直下なら空文字）
        /// </summary>
        public static string GetRelativeParrentPath(this FileInfo my, string folderName)
        {
            // For a file outside the folder, the full directory path comes back, because
            // GetRelativePath returned the full name.
            return Path.GetDirectoryName(my.GetRelativePath(folderName)) ?? "";
        }

        /// <summary>
        /// フォルダ内で使われていないファイル名を返す。末尾の番号（例：name_1.xlsx の 1）を増やして探し、
        /// 差分なしの印 "=" の付いた名前も使用中とみなす。
        /// </summary>
        public static string GetNextFileName(this DirectoryInfo my, string baseName)
        {
            var ext = Path.GetExtension(baseName);
            // Example: "report12.xlsx" splits into "report" and 12, so the next candidates are
            // report13.xlsx and then report14.xlsx. "report.xlsx" has no trailing digits and goes
            // on to report_2.xlsx.
            var m = Regex.Match(Path.GetFileNameWithoutExtension(baseName), @"^(.*?)(\d+)$");
            var head = m.Success ? m.Groups[1].Value : Path.GetFileNameWithoutExtension(baseName) + "_";
            var number = m.Success ? int.Parse(m.Groups[2].Value) : 1;
            var name = baseName;
            // baseName itself is returned when neither it nor its "="-prefixed form exists in the
            // folder.
            while (new[] { name, "=" + name }.Any(a => File.Exists(Path.Combine(my.FullName, a))))
            {
                number++;
                name = head + number + ext;
            }
            return name;
        }
    }
}
