namespace ExcelDiff
{
    /// <summary>
    /// OS情報（ServerAccess が呼ぶ名前）。中身は OperatingSystemInfo。
    /// </summary>
    internal class OsInfo : OperatingSystemInfo
    {
    }
}
