/*
 * Reports this installation to an update server over HTTP and checks for a newer release. Each
 * public method builds a query from machine, user, OS and locale details and sends it with
 * WebClient to the CGI under the configured base URL. Only the update check uses the reply: it
 * pulls the "ExcelDiff" number out with getData and compares it with the running version. Every
 * call needs a network to be available and swallows any exception, so network or parse failures
 * end silently.
 */
using System;
using System.IO;
using System.Net;
using System.Windows.Forms;
using System.Net.NetworkInformation;
using System.Linq;
using System.Diagnostics;
using ExcelDiffCmn;
using ExcelDiff.Properties;
using System.Windows;
using LibMessage;
using LibAssembly;

namespace ExcelDiff
{
    class ServerAccess
    {
        public enum eMsgFlag
        {
            Auto=0,        // 前回の通知から10日以上経過している場合のみメッセージを表示する
            ForceShow,     // 強制的にメッセージを表示する
            notShow,       // 強制的に最新版がある場合でもメッセージを表示しない
        }

        public const string cLisenceV2 = "http://www.product.example/ExcelDiff/contact/licenseV2.html";

        /// <summary>
        /// Read on every use, so a change to the UpdateBaseUrl setting applies to the next request.
        /// </summary>
        private static string baseUrl => Settings.Default.UpdateBaseUrl;
        public static void UpdateAccess(eMsgFlag msgFlag)
        {
            var ver = AssemblyHelper.Version;
            // Version parts are joined without separators, e.g. 5.2.3 gives "523". This text is
            // later compared as a number with the server's value, so both sides must use the same
            // joined form.
            var nowVersion = $"{ver.Major}{ver.Minor}{ver.Build}";

            try
            {
                if (NetworkInterface.GetIsNetworkAvailable())
                {
                    string response;

                    string cgiaddr = baseUrl + "ExcelDiff_V5.cgi";

                    // With no stored license key, pl stays null and an empty Pid is sent.
                    var lic = ExcelDiffCmn.Reg.GetLicenseKey();
                    ProductLicense pl = null;
                    if (lic != null)
                    {
                        pl = new ProductLicense(lic);
                    }
                    // Pid is the GUID from the stored license, ExcelVer comes from the
                    // ExcelVersion setting, and each value is escaped before it is appended.
                    string query = "?Type=Update&Mac=" + Uri.EscapeUriString(getMacAddress())
                                    + "&Pid=" + Uri.EscapeUriString(pl == null ? "" : pl.GetGUID())
                                    + "&PCName=" + Uri.EscapeUriString(Environment.MachineName)
                                    + "&UserName=" + Uri.EscapeUriString(Environment.UserName)
                                    + "&OSVer=" + Uri.EscapeUriString(OsInfo.GetOsVersion().ToString())
                                    + "&OSLocale=" + Uri.EscapeUriString(OsInfo.GetSystemLocale().ToString())
                                    + "&UserLocale=" + Uri.EscapeUriString(OsInfo.GetUserLocale().ToString())
                                    + "&UILocale=" + Uri.EscapeUriString(OsInfo.GetUILocale().ToString())
                                    + "&ExcelDiffVer=" + Uri.EscapeUriString(nowVersion)
                                    + "&ExcelVer=" + Uri.EscapeUriString(ExcelDiff.Properties.Settings.Default.ExcelVersion)
                                    + "&Today=" + Uri.EscapeUriString(DateTime.Today.ToString("yyyy/MM/dd"));


                    long version = 0;

                    string url = cgiaddr + query;
                    var client = new WebClient();
                    
                    client.Credentials = new NetworkCredential("<user>", "<password>");
                    Stream resStream = client.OpenRead(url);
                    var sr = new StreamReader(resStream);
                    response = sr.ReadToEnd();
                    // getData returns null when the reply has no "ExcelDiff/..." entry, and
                    // Convert.ToInt64 turns null into 0, so no update is reported; non-numeric
                    // text throws and ends in the catch.
                    version = Convert.ToInt64(getData(ref response, "ExcelDiff"));

                    if (version > Convert.ToInt64(nowVersion))
                    {
                        // ForceShow always asks, Auto asks only when at least 10 days have passed
                        // since the stored UpdateDate, and notShow never asks.
                        bool showMessage = false;
                        if (msgFlag == eMsgFlag.ForceShow)
                        {
                            showMessage = true;
                        }
                        else if (msgFlag == eMsgFlag.Auto)
                        {
                            if ((DateTime.Today - Settings.Default.UpdateDate).Days >= 10)
                            {
                                showMessage = true;
                                // Stamping today in the settings keeps a later Auto check quiet
                                // for 10 days; e.g. a check 9 days later gives 9 < 10 and shows
                                // nothing.
                                Settings.Default.UpdateDate = DateTime.Today;

                            }
                        }
                        if (showMessage)
                        {
                            // Choosing Yes opens the homepage URL from the resources.
                            if (MyMessage.ShowInfoYesNo(string.Format(Properties.Resources.msg_UpdateCheck, nowVersion, version)) == MessageBoxResult.Yes)
                            {
                                Process.Start(Properties.Resources.url_Homepage);
                            }
                        }
                    }
                    else if (msgFlag == eMsgFlag.ForceShow)
                    {
                        // An equal or older server version only gets a reply when the user asked
                        // for the check with ForceShow.
                        MyMessage.ShowInfo(Resources.msg_UpdateCheckLatest);
                    }

                    resStream.Close();
                }
            }
            catch (Exception e)
            {
            }

        }

        /// <summary>
        /// Sends a Type=Install report with a smaller set of fields; the reply is read only to
        /// complete the request and its content is discarded.
        /// </summary>
        public static void InstallAccess()
        {
            try
            {
                if (NetworkInterface.GetIsNetworkAvailable())
                {
                    string response;

                    string cgiaddr = baseUrl + "ExcelDiff_V5.cgi";



                    string query = "?Type=Install&Mac=" + Uri.EscapeUriString(getMacAddress())
                                      + "&PCName=" + Uri.EscapeUriString(Environment.MachineName)
                                      + "&UserName=" + Uri.EscapeUriString(Environment.UserName)
                                      + "&OSVer=" + Uri.EscapeUriString(OsInfo.GetOsVersion().ToString())
                                      + "&OSLocale=" + Uri.EscapeUriString(OsInfo.GetSystemLocale().ToString())
                                      + "&Today=" + Uri.EscapeUriString(DateTime.Today.ToString("yyyy/MM/dd"));


                    string url = cgiaddr + query;

                    var client = new WebClient();
                    client.Credentials = new NetworkCredential("<user>", "<password>");

                    Stream resStream = client.OpenRead(url);

                    var sr = new StreamReader(resStream);
                    response = sr.ReadToEnd();

                    resStream.Close();
                }
            }
            catch (Exception e)
            {
            }

        }

        /// <summary>
        /// Same request as InstallAccess but with Type=UnInstall; the reply is read and discarded.
        /// </summary>
        public static void UnInstallAccess()
        {
            try
            {
                if (NetworkInterface.GetIsNetworkAvailable())
                {
                    string response;


                    string cgiaddr = baseUrl + "ExcelDiff_V5.cgi";



                    string query = "?Type=UnInstall&Mac=" + Uri.EscapeUriString(getMacAddress())
                                      + "&PCName=" + Uri.EscapeUriString(Environment.MachineName)
                                      + "&UserName=" + Uri.EscapeUriString(Environment.UserName)
                                      + "&OSVer=" + Uri.EscapeUriString(OsInfo.GetOsVersion().ToString())
                                      + "&OSLocale=" + Uri.EscapeUriString(OsInfo.GetSystemLocale().ToString())
                                      + "&Today=" + Uri.EscapeUriString(DateTime.Today.ToString("yyyy/MM/dd"));


                    string url = cgiaddr + query;
                    var client = new WebClient();
                    client.Credentials = new NetworkCredential("<user>", "<password>");

                    Stream resStream = client.OpenRead(url);
                    var sr = new StreamReader(resStream);
                    response = sr.ReadToEnd();
                    resStream.Close();
                }
            }
            catch (Exception e)
            {
            }
        }

        /// <summary>
        /// Uses whichever interface GetAllNetworkInterfaces lists first, formatted as hex digits
        /// without separators; with no interfaces First throws, and the callers' catch absorbs it.
        /// </summary>
        private static string getMacAddress()
        {
            return NetworkInterface.GetAllNetworkInterfaces().First().GetPhysicalAddress().ToString();
        }

        /// <summary>
        /// Splits the reply on '&amp;', then on newlines, then on '/', and returns the trimmed text
        /// after the first '/' of the first piece whose name equals key. For example,
        /// "Name/x&amp;ExcelDiff/523\n" with key "ExcelDiff" gives "523". It returns null if
        /// nothing matches, and recvData is not changed despite ref.
        /// </summary>
        private static string getData(ref string recvData, string key)
        {
            string[] reqData;
            string[] tmpData;

            reqData = recvData.Split('&');
            foreach (string data in reqData)
            {
                tmpData = data.Split('\n');
                foreach (string data2 in tmpData)
                {
                    // Reusing reqData does not disturb the outer foreach, which keeps iterating
                    // the array it started with.
                    reqData = data2.Split('/');
                    if (reqData[0].Trim() == key)
                    {
                        return reqData[1].Trim();
                    }
                }
            }

            return null;
        }

    }

}
