' V3 のプロジェクトファイル（読み込みのみ、FrmMainChild.readProject が V4 に変換する）
Namespace ExcelDiff

    ''' <summary>V3 プロジェクトファイルのルート</summary>
    Public Class clsFileInfo
        ''' <summary>
        ''' XmlSerializer matches stored elements to these field names, so the names in these types
        ''' must stay as written for V3 files to load.
        ''' </summary>
        Public FileInfoData As structChildData
    End Class

    ''' <summary>プロジェクト（V3）</summary>
    Public Structure structChildData
        Public pageData() As structFrmDiffInfo
    End Structure

    ''' <summary>ページ（V3）</summary>
    Public Structure structFrmDiffInfo
        Public pageName As String
        Public fileData() As structFrmDifInfoFile
    End Structure

    ''' <summary>ファイル情報（V3：範囲タイプは画面の文字列のまま）</summary>
    Public Structure structFrmDifInfoFile
        Public fileName As String
        ''' <summary>
        ''' Holds the screen's label text; opening converts, for example, the sheet-name label to
        ''' eAreaType.sheetName.
        ''' </summary>
        Public areaType As String
        Public areaName As String
        Public rangeType As String
        Public rangeStr As rangeStr
        Public tilteCheck As typeTitleCheck
        Public titleType As typeTitleStr
    End Structure

End Namespace
