/*
 * Converts a version-4 page into a ProjectPageModel. It copies the page name and assigns the
 * converted file entries by position to ProjectFile1, ProjectFile2 and ProjectFile3.
 */
using System.Linq;

namespace ExcelDiff.Models.Project.Old
{
    /// <summary>
    /// ページ
    /// </summary>
    public struct structFrmDiffInfoV4
    {
        public string pageName;
        public structFrmDifInfoFileV4[] fileData;

        public ProjectPageModel ToV5()
        {
            var pageModel = new ProjectPageModel();
            pageModel.PageName = pageName;
            // Entries past the third are ignored. If there are fewer than three, the remaining
            // slots keep the empty files that the ProjectPageModel constructor created with Index
            // 0–2. ThreeWay is not set here, so it stays false.
            foreach (var item in fileData.Select((v, i) => new { v, i }))
            {
                if (item.i == 0)
                {
                    pageModel.ProjectFile1 = item.v.ToV5(pageModel);
                }
                else if (item.i == 1)
                {
                    pageModel.ProjectFile2 = item.v.ToV5(pageModel);
                }
                else if (item.i == 2)
                {
                    pageModel.ProjectFile3 = item.v.ToV5(pageModel);
                }
            }
            return pageModel;
        }
    }
}
