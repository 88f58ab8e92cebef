/*
 * Per-file comparison settings held as public fields, with ToV5 mapping them onto a
 * ProjectFileModel.
 */
using ExcelDiff.Models.Project;

namespace ExcelDiff.Models.Project.Old
{
    public struct structFrmDifInfoFileV4
    {
        public string fileName;
        public enum eAreaType
        {
            sheetName,
            cellName,
        }
        public eAreaType areaType;
        public string areaName;
        public enum eRangeType
        {
            all,
            print,
            address,
            value,
            none
        };
        public eRangeType rangeType;
        public rangeStr rangeStr;

        public typeTitleCheck tilteCheck;
        public typeTitleStr titleType;

        public bool chkIgnoreRange;
        public string txtIgnoreRange;


        public ProjectFileModel ToV5(ProjectPageModel parrent)
        {
            // The title settings cross over: the row fields of tilteCheck and titleType fill the
            // Column properties, and their column fields fill the Row properties. Keep this
            // pairing when either side changes.
            return new ProjectFileModel()
            {
                FileName = this.fileName,
                AreaType = (ExcelDiffCmn.Enums.AreaType)((int)this.areaType),
                AreaName = this.areaName,
                RangeType = (ExcelDiffCmn.Enums.RangeType)((int)this.rangeType),
                RangeStart = this.rangeStr.startStr,
                RangeEnd = this.rangeStr.endStr,
                CheckTitleColumn = this.tilteCheck.row,
                TitleColumn = titleType.row,
                CheckTitleRow = this.tilteCheck.column,
                TitleRow = titleType.column,
                CheckIgnoreRange = this.chkIgnoreRange,
                IgnoreRange = this.txtIgnoreRange
            };
        }
    }

}
