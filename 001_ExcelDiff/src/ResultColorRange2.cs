/*
 * Collects result cells of a two-file comparison into one union range per diff type, through
 * SetRange called for each target, and releases them through Dispose.
 */
using ExcelDiff.Extentions;
using ExcelDiffCmn.Enums;
using System;

namespace ExcelDiff
{
    class ResultColorRange2 : IDisposable
    {
        /// <summary>
        /// Each field starts null and stays null when no cell of its type is passed in.
        /// </summary>
        public NetOffice.ExcelApi.Range file1Add;
        public NetOffice.ExcelApi.Range file2Add;
        public NetOffice.ExcelApi.Range Change;
        public NetOffice.ExcelApi.Range DelDel;

        public void SetRange(NetOffice.ExcelApi.Application excel, DiffCellType diffType, NetOffice.ExcelApi.Range targetRange)
        {
            // Same cells are not collected, and any value outside the five known types throws.
            switch (diffType)
            {
                case DiffCellType.Same:
                    break;
                // Add_NoExist cells go to file1Add and NoExist_Add cells go to file2Add. Each kind is
                // collected in the field named after the other file.
                case DiffCellType.Add_NoExist:
                    file1Add = excel.UnionEx(file1Add, targetRange);
                    break;
                case DiffCellType.NoExist_Add:
                    file2Add = excel.UnionEx(file2Add, targetRange);
                    break;
                case DiffCellType.Change_Change:
                    Change = excel.UnionEx(Change, targetRange);
                    break;
                case DiffCellType.NoExist_NoExist:
                    DelDel = excel.UnionEx(DelDel, targetRange);
                    break;
                default:
                    throw new ApplicationException();
            }
        }

        public void Dispose()
        {
            // Each field is released and then nulled, so a second Dispose call does nothing more.
            file1Add?.Dispose();
            file1Add = null;
            file2Add?.Dispose();
            file2Add = null;
            Change?.Dispose();
            Change = null;
            DelDel?.Dispose();
            DelDel = null;
        }
    }
}
