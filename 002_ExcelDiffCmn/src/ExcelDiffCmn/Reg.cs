/*
 * Reads and writes the install date and license key under one current-user registry key, and the
 * install folder under the local machine hive. Date parts are stored as integers shifted up by
 * offsetInstall and shifted back on read. On an exception, each getter returns a fallback
 * (DateTime.MinValue, an empty string, or the 32-bit registry view for the path), so callers check
 * the result rather than handle errors. IsProduct builds on GetLicenseKey.
 */
using Microsoft.Win32;
using System;

namespace ExcelDiffCmn
{
    public class Reg
    {
        // レジストリキーセクション
        const string keyInstallDate = @"SOFTWARE\EDFM5";
        const string itemInstallYear = "oeirjFDFik3";
        const string itemInstallMonth = "865PFIJRF3";
        const string itemInstallDay = "PIOUEJFR463";
        const string itemLicenseKey = "IuFkdfu";

        // レジストリ値を取得するために入れたオフセット値設定
        // DateTimeにレジストリから取得した値を入れる場合intへキャストが必要なので
        // 意味のない数字が入らないように規則を設けた
        const int offsetInstall = 123;

        /// <summary>
        /// インストールした日付をレジストリに保存します
        /// </summary>
        /// <param name="date">設定日</param>
        public static void SetInstallDate(DateTime date)
        {
            var regkey = Registry.CurrentUser.CreateSubKey(keyInstallDate);

            // Example: 2021-03-05 is stored as 2144, 126 and 128.
            regkey.SetValue(itemInstallYear, date.Year + offsetInstall);
            regkey.SetValue(itemInstallMonth, date.Month + offsetInstall);
            regkey.SetValue(itemInstallDay, date.Day + offsetInstall);
        }

        /// <summary>
        /// インストールした日付をDateTime型で取得します
        /// </summary>
        /// <returns>年月日のDateTime型で返します</returns>
        public static DateTime GetInstallDate()
        {
            try
            {
                // CreateSubKey creates the key if it is absent, so a missing key does not fail
                // here; a missing value makes the int cast throw, as does an impossible date, and
                // both end in DateTime.MinValue.
                var regkey = Registry.CurrentUser.CreateSubKey(keyInstallDate);

                var year = (int)regkey.GetValue(itemInstallYear) - offsetInstall;
                var month = (int)regkey.GetValue(itemInstallMonth) - offsetInstall;
                var day = (int)regkey.GetValue(itemInstallDay) - offsetInstall;

                return new DateTime(year, month, day);
            }
            catch (Exception)
            {
                return DateTime.MinValue;
            }
        }

        /// <summary>
        /// ライセンスキーをレジストリに保存します
        /// </summary>
        /// <param name="value">ライセンスキー</param>
        public static void SetLicenseKey(string value)
        {
            var regkey = Registry.CurrentUser.CreateSubKey(keyInstallDate);
            regkey.SetValue(itemLicenseKey, value);
        }

        /// <summary>
        /// ライセンスキーを取得します
        /// </summary>
        /// <returns>設定されているライセンスキーを返します</returns>
        public static string GetLicenseKey()
        {
            try
            {
                var regkey = Registry.CurrentUser.CreateSubKey(keyInstallDate);
                // A missing or non-string value yields null, not the empty string; IsProduct
                // treats both alike.
                string key = regkey.GetValue(itemLicenseKey) as string;
                return key;
            }
            catch (Exception)
            {
                return "";
            }
        }

        /// <summary>
        /// ライセンスキーを削除します
        /// </summary>
        public static void DeleteLicenseKey()
        {
            try
            {
                var regkey = Registry.CurrentUser.CreateSubKey(keyInstallDate);
                // DeleteValue throws when the value does not exist, so the empty catch turns
                // deleting an absent key into a no-op.
                regkey.DeleteValue(itemLicenseKey);
            }
            catch (Exception)
            {
            }
        }

        public static bool IsProduct()
        {
            return ! string.IsNullOrEmpty(GetLicenseKey());
        }

        public static void SetPath(string value)
        {
            // Writing under LocalMachine needs write access to that hive, usually administrative
            // rights; GetPath reads this value.
            var regkey = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\SYSALIO SYSTEMS\ExcelDiff\");
            regkey.SetValue("Path", value);
        }

        public static string GetPath()
        {
            try
            {
                // OpenSubKey returns null for a missing key, so GetValue then throws and control
                // falls to the WOW6432Node view that 32-bit programs use on 64-bit Windows.
                var regkey = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\SYSALIO SYSTEMS\ExcelDiff\");
                string key = regkey.GetValue("Path") as string;
                return key;
            }
            catch (Exception )
            {
                try
                {
                    var regkey = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\WOW6432Node\SYSALIO SYSTEMS\ExcelDiff\");
                    string key = regkey.GetValue("Path") as string;
                    return key;
                }
                catch (Exception)
                {
                    // With neither key readable, CommandLineArgs.Exec ends up starting a bare
                    // relative file name.
                    return "";
                }
            }
        }
    }
}
