/*
 * Converts version-4 project data into a ProjectModel, adding one converted page for each element
 * of pageData in array order.
 */
using System.Xml.Serialization;
using ExcelDiff.Models;
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;
using ExcelDiff.Extentions;
using ExcelDiff.Models.Base;
using ExcelDiffCmn.Properties;

namespace ExcelDiff.Models.Project.Old
{
    /// <summary>
    /// プロジェクト項目・詳細部モデル
    /// </summary>
    public struct structChildDataV4
    {
        public structFrmDiffInfoV4[] pageData;

        public ProjectModel ToV5()
        {
            var projectModel = new ProjectModel();
            // pageData must be non-null, because foreach over a null array throws. An empty array
            // yields a ProjectModel with no added pages.
            foreach (var item in pageData)
            {
                projectModel.AddPageModel(item.ToV5(), 0);
            }
            return projectModel;
        }
    }
}
