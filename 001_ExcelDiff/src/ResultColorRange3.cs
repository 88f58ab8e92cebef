/*
 * Sorts result cells of a three-file comparison into union ranges, one per accepted pair of diff
 * types from two comparisons. SetRange takes both types for a target and merges it into the
 * matching field. ResultColor3.SetColor then copies a palette block onto each field, and Dispose
 * releases them all.
 */
using ExcelDiff.Extentions;
using ExcelDiffCmn.Enums;
using System;

namespace ExcelDiff
{
    /// <summary>
    /// Double
    /// </summary>
    public class ResultColorRange3 : IDisposable
    {
        /// <summary>
        /// Twelve fields, each null until SetRange first sees its combination;
        /// ResultColor3.SetColor reads all twelve.
        /// </summary>
        public NetOffice.ExcelApi.Range AddDel_DelDel;
        public NetOffice.ExcelApi.Range DelAdd_AddDel;
        public NetOffice.ExcelApi.Range DelDel_DelAdd;
        public NetOffice.ExcelApi.Range AddDel_DelAdd;
        public NetOffice.ExcelApi.Range ChgChg_AddDel;
        public NetOffice.ExcelApi.Range DelAdd_ChgChg;
        public NetOffice.ExcelApi.Range DelAdd_SameSame;
        public NetOffice.ExcelApi.Range ChgChg_ChgChg;
        public NetOffice.ExcelApi.Range ChgChg_SameSame;
        public NetOffice.ExcelApi.Range SameSame_AddDel;
        public NetOffice.ExcelApi.Range SameSame_ChgChg;
        public NetOffice.ExcelApi.Range DelDel_DelDel;

        /// <summary>
        /// Of the 25 combinations of the five types, 12 are stored, Same followed by Same is
        /// accepted but not stored, and the other 12 throw ApplicationException, as does any type
        /// outside the five. The accepted ones are exactly those where the right side of the first
        /// pair and the left side of the second agree on whether the cell exists: NoExist on both,
        /// or Add, Change or Same on both.
        /// </summary>
        public void SetRange(NetOffice.ExcelApi.Application excel, DiffCellType diffType, DiffCellType diffType2, NetOffice.ExcelApi.Range targetRange)
        {
            // The field names list the first comparison's pair and then the second's. For example,
            // Add_NoExist followed by NoExist_NoExist goes to AddDel_DelDel.
            switch (diffType)
            {
                // After Add_NoExist only a NoExist-led second pair is valid: NoExist_Add or
                // NoExist_NoExist.
                case DiffCellType.Add_NoExist:
                    switch (diffType2)
                    {
                        case DiffCellType.Add_NoExist:
                            //KEYエラー
                            throw new ApplicationException();
                        case DiffCellType.NoExist_Add:
                            AddDel_DelAdd = excel.UnionEx(AddDel_DelAdd, targetRange);
                            break;
                        case DiffCellType.Change_Change:
                            //KEYエラー
                            throw new ApplicationException();
                        case DiffCellType.NoExist_NoExist:
                            AddDel_DelDel = excel.UnionEx(AddDel_DelDel, targetRange);
                            break;
                        case DiffCellType.Same:
                            //KEYエラー
                            throw new ApplicationException();
                        default:
                            throw new ApplicationException();
                    }
                    break;
                // After NoExist_Add the second pair must start with an existing cell; the two
                // NoExist-led pairs throw.
                case DiffCellType.NoExist_Add:
                    switch (diffType2)
                    {
                        case DiffCellType.Add_NoExist:
                            DelAdd_AddDel = excel.UnionEx(DelAdd_AddDel, targetRange);
                            break;
                        case DiffCellType.NoExist_Add:
                            //キー相違
                            throw new ApplicationException();
                        case DiffCellType.Change_Change:
                            DelAdd_ChgChg = excel.UnionEx(DelAdd_ChgChg, targetRange);
                            break;
                        case DiffCellType.NoExist_NoExist:
                            //キー相違
                            throw new ApplicationException();
                        case DiffCellType.Same:
                            // For example NoExist_Add then Same merges the target into
                            // DelAdd_SameSame, which ResultColor3 colors from the block at row 19.
                            DelAdd_SameSame = excel.UnionEx(DelAdd_SameSame, targetRange);
                            break;
                        default:
                            throw new ApplicationException();
                    }
                    break;
                // Same rule as NoExist_Add above: Add_NoExist, Change_Change and Same are stored,
                // and the NoExist-led pairs throw.
                case DiffCellType.Change_Change:
                    switch (diffType2)
                    {
                        case DiffCellType.Add_NoExist:
                            ChgChg_AddDel = excel.UnionEx(ChgChg_AddDel, targetRange);
                            break;
                        case DiffCellType.NoExist_Add:
                            //キー相違
                            throw new ApplicationException();
                        case DiffCellType.Change_Change:
                            // Change in both comparisons; ResultColor3 colors this from the block
                            // at row 22 (Change1, Change2, Change3).
                            ChgChg_ChgChg = excel.UnionEx(ChgChg_ChgChg, targetRange);
                            break;
                        case DiffCellType.NoExist_NoExist:
                            //キー相違
                            throw new ApplicationException();
                        case DiffCellType.Same:
                            ChgChg_SameSame = excel.UnionEx(ChgChg_SameSame, targetRange);
                            break;
                        default:
                            throw new ApplicationException();
                    }
                    break;
                // Mirror of the Add_NoExist case: only NoExist_Add and NoExist_NoExist are
                // accepted.
                case DiffCellType.NoExist_NoExist:
                    switch (diffType2)
                    {
                        case DiffCellType.Add_NoExist:
                            //キー相違
                            throw new ApplicationException();
                        case DiffCellType.NoExist_Add:
                            DelDel_DelAdd = excel.UnionEx(DelDel_DelAdd, targetRange);
                            break;
                        case DiffCellType.Change_Change:
                            //キー相違
                            throw new ApplicationException();
                        case DiffCellType.NoExist_NoExist:
                            // NoExist in every position; colored from the block at row 37, whose
                            // three rows all use the NoExist cell color when options are not
                            // default.
                            DelDel_DelDel = excel.UnionEx(DelDel_DelDel, targetRange);
                            break;
                        case DiffCellType.Same:
                            //KEYエラー
                            throw new ApplicationException();
                        default:
                            throw new ApplicationException();
                    }
                    break;
                // After Same, Add_NoExist and Change_Change are stored; Same/Same has no field
                // here, and ResultColor3 offers SetSame with its own block.
                case DiffCellType.Same:
                    switch (diffType2)
                    {
                        case DiffCellType.Add_NoExist:
                            SameSame_AddDel = excel.UnionEx(SameSame_AddDel, targetRange);
                            break;
                        case DiffCellType.NoExist_Add:
                            //KEYエラー
                            throw new ApplicationException();
                        case DiffCellType.Change_Change:
                            SameSame_ChgChg = excel.UnionEx(SameSame_ChgChg, targetRange);
                            break;
                        case DiffCellType.NoExist_NoExist:
                            //KEYエラー
                            throw new ApplicationException();
                        case DiffCellType.Same:
                            break;
                        default:
                            throw new ApplicationException();
                    }
                    break;
                // Any first type outside the five known values throws before any field changes.
                default:
                    throw new ApplicationException();
            }
        }

        /// <summary>
        /// Releases every collected range and nulls it, so a repeated call does nothing further and
        /// the object holds no Excel ranges afterwards.
        /// </summary>
        public void Dispose()
        {
            AddDel_DelDel?.Dispose();
            AddDel_DelDel = null;
            DelAdd_AddDel?.Dispose();
            DelAdd_AddDel = null;
            DelDel_DelAdd?.Dispose();
            DelDel_DelAdd = null;
            AddDel_DelAdd?.Dispose();
            AddDel_DelAdd = null;
            ChgChg_AddDel?.Dispose();
            ChgChg_AddDel = null;
            DelAdd_ChgChg?.Dispose();
            DelAdd_ChgChg = null;
            DelAdd_SameSame?.Dispose();
            DelAdd_SameSame = null;
            ChgChg_ChgChg?.Dispose();
            ChgChg_ChgChg = null;
            ChgChg_SameSame?.Dispose();
            ChgChg_SameSame = null;
            SameSame_AddDel?.Dispose();
            SameSame_AddDel = null;
            SameSame_ChgChg?.Dispose();
            SameSame_ChgChg = null;
            DelDel_DelDel?.Dispose();
            DelDel_DelDel = null;
        }
    }
}
