/*
 * Reads a version-4 project file and returns its XML content deserialized as structChildDataV4.
 * Any exception from opening or deserializing is rethrown from the catch block to the caller.
 */
using ExcelDiff.Extentions;
using Microsoft.VisualBasic;
using System;
using System.IO;
namespace ExcelDiff.Models.Project.Old
{
    /// <summary>
    /// プロジェクト読み込みクラス
    /// </summary>
    public class ProjectV4
    {


        //--------------------------------------------------
        // Read(ファイル名)
        //--------------------------------------------------
        public static structChildDataV4 Read(string fileName)
        {

            try
            {
                // The stream is opened read-only with FileMode.Open, so a missing file throws
                // rather than being created. The using block closes it on return and on error.
                using (var fs = new FileStream(fileName, System.IO.FileMode.Open, FileAccess.Read))
                {
                    var newObj = new System.Xml.Serialization.XmlSerializer(typeof(structChildDataV4));
                    return (structChildDataV4)newObj.Deserialize(fs);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
