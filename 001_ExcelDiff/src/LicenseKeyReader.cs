/*
 * Looks up the license key in the per-user settings under local application data. It takes each
 * folder named "ExcelDiff.exe*", gathers their "4.*" version subfolders, sorts them by folder name
 * and keeps the last one that has a user.config. The key is read from the line after the
 * LicenseKey setting tag. A missing folder, file or tag, or any exception, gives an empty string.
 */
using System;
using System.IO;
using System.Linq;
using System.Net.NetworkInformation;
using System.Windows;
using ExcelDiff.Properties;
using ExcelDiffCmn;

namespace ExcelDiff
{
    public class LicenseKeyReader
    {
        public static string GetLicenseKey()
        {
            try
            {
                var userconfig = Directory.GetDirectories(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "SYSALIO_SYSTEMS"), "ExcelDiff.exe*")
                        .SelectMany(a => Directory.GetDirectories(a, "4.*"))
                        .Where(a => !string.IsNullOrEmpty(a))
                        .OrderBy(a => new DirectoryInfo(a).Name)
                        .ToArray()
                        .Select(a => Path.Combine(a, "user.config"))
                        .Where(a => File.Exists(a))
                        .LastOrDefault();
                if (!string.IsNullOrEmpty(userconfig))
                {
                    var line = File.ReadAllLines(userconfig);
                    foreach (var entry in line.Select((v, i) => new { v, i }))
                    {
                        if (entry.v.Contains(@"<setting name=""LicenseKey"" serializeAs=""String"">"))
                        {
                            // Assumes the value sits alone on the next line, e.g.
                            // "<value>ABC</value>" gives "ABC"; a tag on the last line throws and
                            // ends in the empty result.
                            return line[entry.i + 1].Replace("<value>", "").Replace("</value>", "").Trim();
                        }
                    }
                }
            }
            catch (Exception)
            {
            }

            return "";
        }
    }
}
