/*
 * Reads an older-format project file by deserializing its XML into a clsFileInfo, whose only
 * content is a single structChildData field.
 */
using ExcelDiff.Extentions;
using Microsoft.VisualBasic;
using System.IO;
namespace ExcelDiff.Models.Project.Old
{
    /// <summary>
    /// プロジェクト読み込みクラス
    /// </summary>
    public class ProjectV3
    {


        //--------------------------------------------------
        // Read(ファイル名)
        //--------------------------------------------------
        public static clsFileInfo Read(string fileName)
        {
            var newObj = new System.Xml.Serialization.XmlSerializer(typeof(clsFileInfo));
            // FileMode.Open requires the file to exist, so a missing path throws instead of
            // creating an empty file. The using block closes the stream even when Deserialize
            // throws.
            using (System.IO.FileStream fs = new System.IO.FileStream(fileName, System.IO.FileMode.Open))
            {
                return (clsFileInfo)newObj.Deserialize(fs);
            }
        }
    }

    public class clsFileInfo
    {
        public structChildData FileInfoData;
    }

}
