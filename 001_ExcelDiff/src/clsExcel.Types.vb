' Builds the workbook that receives the comparison results, starting from bytes embedded in the
' resources. makeInitData writes those bytes to disk and opens them through workbooksOpen. If the
' target is not .xls, it goes through a temporary .xls and a SaveAs. It then switches culture
' according to the result-sheet language option. When the UI culture is not Japanese, it sets
' fonts and styles to Arial 10 and saves. Finally it restores the original culture.
Option Explicit On

Imports System.IO
Imports System.Threading

Namespace ExcelDiff
Partial Public Class clsExcel

    Private Enum eAutoCell
        CellIsAll = 0
        CellIsPrint = 1
    End Enum

    Private Enum startEndType
        typeStart = 0
        typeEnd = 1
    End Enum

    Private Structure structSheetConstInfo
        Dim sheetName As String
        Dim fileName As String
        Dim comment As String
    End Structure

    Private Structure structPropertyChange
        Dim range As Object
        Dim text As String
    End Structure

    Public Structure typeTitleLong
        Dim row As String
        Dim column As String
    End Structure

    Public Enum titleType
        titleIsRow
        titleIsColumn
    End Enum
#Region "--- createResultBook -----------------------------------------------------"
    ''' <summary>
    ''' 結果ファイルの作成
    ''' </summary>
    ''' <param name="excelApl">Excel.Applicationオブジェクト</param>
    ''' <param name="resultFileName">結果ブックのフルパス名　エクセル形式</param>
    Private Function makeInitData(ByRef excelApl As Object, ByVal resultFileName As String) As Object
        Dim rBook As Object

        ' The template is stored as .xls bytes, so it can be written straight out only when the
        ' result name also ends in .xls.
        Dim tbookBin() As Byte = My.Resources.InitData

        Dim myOption As clsOption = clsOptionList.GetInstance.CurrentObjOption
        ' The extension check is case-sensitive, so a name ending ".XLS" takes the temporary-file
        ' branch.
        If Path.GetExtension(resultFileName) = ".xls" Then
            File.WriteAllBytes(resultFileName, tbookBin)
            rBook = workbooksOpen(excelApl, resultFileName)
        Else
            ' The temporary name gets an extra ".xls" appended so Excel opens the template in its
            ' real format before converting it.
            Dim tempfileName As String = My.Computer.FileSystem.GetTempFileName & ".xls"
            File.WriteAllBytes(tempfileName, tbookBin)
            rBook = workbooksOpen(excelApl, tempfileName)
            ' The workbook now lives under resultFileName, so the temporary file can be deleted
            ' while the workbook stays open.
            rBook.saveAs(resultFileName, 52)
            My.Computer.FileSystem.DeleteFile(tempfileName)
        End If
        ''カルチャーをオリジナルに保持し,ロケール解決
        setCulterResultFile(CType(myOption.Pdf_ResultSheetLang, eResultSheetLang))
        ' This test runs after setCulterResultFile, so it sees whatever UI culture that call
        ' leaves for the chosen result-sheet language.
        If Thread.CurrentThread.CurrentUICulture.ToString <> "ja-JP" Then
            Dim ws As Object = rBook.Worksheets
            ' Excel collections are 1-based, so the loop runs from 1 to count and covers every
            ' sheet.
            For i As Object = 1 To ws.count
                ws(i).cells.font.name = "Arial"
                ws(i).cells.font.size = 10
            Next

            With rBook.Styles("Normal")
                .IncludeNumber = True
                .IncludeFont = True
                .IncludeAlignment = True
                .IncludeBorder = True
                .IncludePatterns = True
                .IncludeProtection = True
            End With

            With rBook.Styles("Normal").Font
                .Name = "Arial"
                .Size = 10
                .Bold = False
                .Italic = False
                .Underline = -4142  '-4142:xlnone
                .Strikethrough = False
                .ColorIndex = -4105
            End With

            ' The Hyperlink style is limited to its font, so changing it leaves number format,
            ' alignment and borders of linked cells alone.
            With rBook.Styles("Hyperlink")
                .IncludeNumber = False
                .IncludeFont = True
                .IncludeAlignment = False
                .IncludeBorder = False
                .IncludePatterns = False
                .IncludeProtection = False
            End With

            With rBook.Styles("Hyperlink").Font
                .Name = "Arial"
                .Size = 10
                .Bold = False
                .Italic = False
                .Underline = 2  '2:xlSingle
                .Strikethrough = False
                .ColorIndex = 5
            End With
            rBook.save()
        End If
        ' This runs on both branches, so the culture is always restored before the workbook is
        ' returned.
        setCulterOriginal()
        Return rBook
    End Function
#End Region

#Region "--- workbooksOpen --------------------------------------------------------"
    ''' <summary>
    ''' Workbooks.Openで開く
    ''' </summary>
    ''' <param name="excelApl">Excel.Applicationオブジェクト</param>
    ''' <param name="filename">ファイル名</param>
    Private Function workbooksOpen(ByRef excelApl As Object, ByVal filename As String) As Object
        Dim retValue As Object
        ' The intermediate Workbooks collection is released here, while the opened workbook is
        ' returned for the caller to own.
        Dim wb As Object = excelApl.workbooks()
        retValue = wb.open(filename)
        ReleaseObj(wb)
        Return retValue
    End Function
#End Region

End Class
End Namespace
