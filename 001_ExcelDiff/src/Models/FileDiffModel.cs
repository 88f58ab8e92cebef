/*
 * Describes one file pair in a folder comparison: whether the file exists on one or both sides,
 * whether the contents match, and display data for each side. The constructor does all the work
 * once, so every property is read-only. The name, relative folder and extension come from
 * whichever side exists, with the first side preferred.
 */
using System;
using System.IO;
using ExcelDiff.Extentions;
using ExcelDiffCmn.Enums;

namespace ExcelDiff.Models
{
    public class FileDiffModel
    {
        public string FolderName { get; }

        public string FileName { get; }

        public string FullFileName1 { get; }

        public string FullFileName2 { get; }

        public FileDiffType FileDiffType { get; }

        public string Extension { get; }

        public DateTime? LastWriteTime1 { get; }

        public DateTime? LastWriteTime2 { get; }

        public string FileSize1 { get; }

        public string FileSize2 { get; }

        public FileDiffModel(string rootFolder, string fileName1, string fileName2)
        {
            if (File.Exists(fileName1) && File.Exists(fileName2))
            {
                var md5File1 = new FileInfo(fileName1).GetMD5();
                var md5File2 = new FileInfo(fileName2).GetMD5();
                // Files with the same content hash are unchanged; any content difference is
                // reported as FileDiff.
                if (md5File1 == md5File2)
                    FileDiffType = FileDiffType.FileSame;
                else
                    FileDiffType = FileDiffType.FileDiff;
            }
            else if (File.Exists(fileName1))
            {
                FileDiffType = FileDiffType.File1Only;
            }
            else if (File.Exists(fileName2))
            {
                FileDiffType = FileDiffType.File2Only;
            }
            else
            {
                // A pair with neither file present is rejected with a plain Exception.
                throw new Exception();
            }

            FullFileName1 = fileName1;
            FullFileName2 = fileName2;
            // Only a pair that exists on the second side alone takes its name, folder and
            // extension from the second path.
            var targetFile = FileDiffType == FileDiffType.File2Only ? fileName2 : fileName1;
            FileName = Path.GetFileName(targetFile);
            FolderName = new FileInfo(targetFile).GetRelativeParrentPath(rootFolder);
            Extension = Path.GetExtension(targetFile);

            // Time and size are filled only for sides that exist; the other side's values stay
            // null.
            if (FileDiffType != FileDiffType.File2Only)
            {
                LastWriteTime1 = File.GetLastWriteTime(fileName1);
                FileSize1 = getFormattedSize(fileName1);
            }

            if (FileDiffType != FileDiffType.File1Only)
            {
                LastWriteTime2 = File.GetLastWriteTime(fileName2);
                FileSize2 = getFormattedSize(fileName2);
            }
        }

        /// <summary>
        /// Divides by 1024 while the size is at least 1024 and a larger unit remains, then formats
        /// with up to two decimals; for example, 1536 bytes gives "1.5 KB" and 500 bytes gives "500
        /// B".
        /// </summary>
        private string getFormattedSize(string fileName)
        {
            double size = new FileInfo(fileName).Length;
            string[] units = {"B", "KB", "MB", "GB"};
            var index = 0;
            while (size >= 1024.0 && ++index < units.Length) size /= 1024.0;
            return $"{size:0.##} {units[index]}";
        }
    }
}
