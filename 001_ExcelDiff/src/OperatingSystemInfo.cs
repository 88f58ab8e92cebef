/*
 * Reports facts about the environment the program runs in: which Windows release it is, whether
 * the process is 64-bit, and three cultures (system, user and UI). GetOsVersion reads
 * Environment.OSVersion and walks nested switches on platform, major and minor version to pick a
 * WindowsVersion value, falling back to Unkown when no case matches. Is64BitOs decides from the
 * pointer size of the running process. The system culture comes from a kernel32 P/Invoke, the user
 * culture from the current thread, and the UI culture from the option model's current item. All
 * members are static and keep no state, so they can be called in any order.
 */
using ExcelDiff.Models;
using System;
using System.Globalization;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

namespace ExcelDiff
{
    /// <summary>
    /// OSやアーキテクチャに関する情報を提供する処理を集めたクラスです
    /// </summary>
    internal class OperatingSystemInfo
    {
        /// <summary>
        /// Win32 API GetSystemDefaultLCID を P/Invoke のために宣言します。
        /// </summary>
        [DllImport(@"kernel32.dll", CharSet = CharSet.Auto)]
        internal static extern int GetSystemDefaultLCID();

        /// <summary>
        /// 様々な Windows OS の列挙値です。
        /// </summary>
        public enum WindowsVersion
        {
            /// <summary>
            /// Windows 95
            /// </summary>
            Win95,

            /// <summary>
            /// Windows 98
            /// </summary>
            Win98,

            /// <summary>
            /// Windows Me
            /// </summary>
            WinMe,

            /// <summary>
            /// Windows NT 3.0
            /// </summary>
            WinNt3,

            /// <summary>
            /// Windows NT 3.1
            /// </summary>
            WinNt31,

            /// <summary>
            /// Windows NT 3.5
            /// </summary>
            WinNt35,

            /// <summary>
            /// Windows NT 3.51
            /// </summary>
            WinNt351,

            /// <summary>
            /// Windows NT 4.0
            /// </summary>
            WinNt4,

            /// <summary>
            /// Windows 2000
            /// </summary>
            Win2000,

            /// <summary>
            /// Windows XP
            /// </summary>
            WinXP,

            /// <summary>
            /// Windows Server 2003
            /// </summary>
            Win2003Server,

            /// <summary>
            /// Windows Vista
            /// </summary>
            WinVista,

            /// <summary>
            /// Windows 7
            /// </summary>
            Win7,

            /// <summary>
            /// Windows 8
            /// </summary>
            Win8,

            /// <summary>
            /// Windows 8.1
            /// </summary>
            Win81,

            /// <summary>
            /// Windows 10
            /// </summary>
            Win10,

            /// <summary>
            /// Windowsが見つからない場合
            /// </summary>
            Unkown,
        }

        /// <summary>
        /// 現在稼動している Windows のバージョンを WindowsVersion の列挙値で取得します。
        /// </summary>
        /// <returns>WindowsVersion の列挙値</returns>
        public static WindowsVersion GetOsVersion()
        {
            // The platform is read once here and then drives the outer switch, while the nested
            // switches compare the major and minor parts of the same Version object.
            OperatingSystem osinfo = Environment.OSVersion;
            PlatformID platformID = osinfo.Platform;

            switch (platformID)
            {
                case PlatformID.Win32Windows:
                    // The Win32Windows family is recognized only with major version 4 or higher
                    // and minor 0, 10 or 90; for example 4.10 returns Win98, while 4.5 or a major
                    // below 4 breaks out of the switch and ends at Unkown.
                    if (osinfo.Version.Major >= 4)
                    {
                        switch (osinfo.Version.Minor)
                        {
                            case 0:
                                {
                                    return WindowsVersion.Win95;
                                }

                            case 10:
                                {
                                    return WindowsVersion.Win98;
                                }

                            case 90:
                                {
                                    return WindowsVersion.WinMe;
                                }
                        }
                    }

                    break;

                // For the NT family the major number selects a group and the minor number the
                // release; for example 6.1 returns Win7 and 10.0 returns Win10, while any unlisted
                // pair such as 6.4 or 5.3 breaks out and returns Unkown.
                case PlatformID.Win32NT:
                    switch (osinfo.Version.Major)
                    {
                        case 3:
                            switch (osinfo.Version.Minor)
                            {
                                case 0:
                                    {
                                        return WindowsVersion.WinNt3;
                                    }

                                case 1:
                                    {
                                        return WindowsVersion.WinNt31;
                                    }

                                case 5:
                                    {
                                        return WindowsVersion.WinNt35;
                                    }

                                // Minor is an integer, so NT 3.5 is matched as minor 5 and NT 3.51
                                // as minor 51; they never collide.
                                case 51:
                                    {
                                        return WindowsVersion.WinNt351;
                                    }
                            }

                            break;

                        case 4:
                            switch (osinfo.Version.Minor)
                            {
                                case 0:
                                    {
                                        //Windows NT 4.0
                                        return WindowsVersion.WinNt4;
                                    }
                            }
                            // Only 4.0 is recognized in this group; any other minor with major 4
                            // ends at Unkown.
                            break;

                        case 5:
                            switch (osinfo.Version.Minor)
                            {
                                case 0:
                                    {
                                        return WindowsVersion.Win2000;
                                    }

                                case 1:
                                    {
                                        return WindowsVersion.WinXP;
                                    }

                                case 2:
                                    {
                                        // Version 5.2 is mapped to the Win2003Server value.
                                        return WindowsVersion.Win2003Server;
                                    }
                            }
                            break;

                        case 6:
                            switch (osinfo.Version.Minor)
                            {
                                case 0:
                                    {
                                        return WindowsVersion.WinVista;
                                    }

                                case 1:
                                    {
                                        return WindowsVersion.Win7;
                                    }

                                case 2:
                                    {
                                        return WindowsVersion.Win8;
                                    }

                                case 3:
                                    {
                                        return WindowsVersion.Win81;
                                    }
                            }

                            // Majors 7, 8 and 9, and 6 with a minor above 3, have no case and end
                            // at Unkown.
                            break;

                        case 10:
                            switch (osinfo.Version.Minor)
                            {
                                case 0:
                                    {
                                        return WindowsVersion.Win10;
                                    }
                            }

                            break;
                    }

                    // Other PlatformID values, such as Unix or Win32S, skip both inner switches
                    // and reach the final return.
                    break;
            }

            // Every path that finds no exact match lands here, so the method never throws and
            // always returns an enum value.
            return WindowsVersion.Unkown;
        }

        /// <summary>
        /// 64bit であるかどうかを判定します。
        /// </summary>
        /// <returns>64bit なら true</returns>
        public static bool Is64BitOs()
        {
            // IntPtr.Size is the pointer size of the current process, 4 bytes in a 32-bit process
            // and 8 in a 64-bit one, so the result follows how the process runs; a 32-bit process
            // on 64-bit Windows gets false.
            switch (IntPtr.Size)
            {
                case 4: // 32bit
                    return false;

                case 8: // 64bit
                    return true;

                default:
                    // Any other pointer size raises an ApplicationException with no message
                    // instead of guessing.
                    throw new ApplicationException();
            }
        }
        /// <summary>
        /// System.Globalization.CultureInfo を取得
        /// </summary>
        public static CultureInfo GetSystemLocale()
        {
            // The locale identifier comes straight from kernel32, and a new CultureInfo is built
            // on each call; the constructor throws if the runtime does not recognize the
            // identifier.
            int nLCID = GetSystemDefaultLCID();
            return new CultureInfo(nLCID);
        }
        /// <summary>
        /// System.Globalization.CultureInfo を取得
        /// </summary>
        public static CultureInfo GetUserLocale()
        {
            // This is the culture of whichever thread calls the method, so a call from a worker
            // thread can return a different culture than one from the UI thread.
            return Thread.CurrentThread.CurrentCulture;
        }
        /// <summary>
        /// System.Globalization.CultureInfo を取得
        /// </summary>
        public static CultureInfo GetUILocale()
        {
            // The culture depends on whichever item the option model holds as current at call
            // time; there are no null checks, so a null anywhere in this chain ends in a
            // NullReferenceException.
            return OptionListModel.GetInstance().CurrentItem.GetResultSheetLangObject().Culture;
        }
    }
}
