' Lists entries from infoData in a grid, with file name, sheet name and path columns, and plays
' the Asterisk sound when shown. The caller fills infoData before the form loads, because Load
' reads its Length to build the rows. Load creates a DataTable whose column names come from
' resource strings and maps fileName, areaName and fileNameFull into those columns; the comment
' field is never shown. A context-menu item copies the selected grid cells to the clipboard.
Namespace ExcelDiff
Public Class FrmErrorList

    Public Structure structInfoData
        Public fileName As String
        Public fileNameFull As String
        Public areaName As String
        Public comment As String
    End Structure
    ''' <summary>
    ''' Must be assigned before Load runs; an empty array gives a grid with no rows.
    ''' </summary>
    Public infoData() As structInfoData

    ''' <summary>
    ''' The table is kept in a field and gets its columns in Load, so every lookup by
    ''' resource-string name matches the columns added there.
    ''' </summary>
    Dim dt As New DataTable
    Dim Row As DataRow

    Private Sub FrmErrorList_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        System.Media.SystemSounds.Asterisk.Play()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    Private Sub FrmErrorList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        dt.Columns.Add(New DataColumn(My.Resources.const_FileName, GetType(String)))
        dt.Columns.Add(New DataColumn(My.Resources.const_SheetName, GetType(String)))
        dt.Columns.Add(New DataColumn(My.Resources.const_Path, GetType(String)))

        ' With zero entries the loop range is 0 To -1, so the loop body never runs.
        For i = 0 To infoData.Length - 1
            Row = dt.NewRow()
            Row(My.Resources.const_FileName) = infoData(i).fileName
            Row(My.Resources.const_SheetName) = infoData(i).areaName
            Row(My.Resources.const_Path) = infoData(i).fileNameFull
            dt.Rows.Add(Row)
        Next

        Me.DataGridView1.DataSource = dt
    End Sub

    Private Sub コピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーToolStripMenuItem.Click
        ' Passing True keeps the copied cells on the clipboard after the application exits.
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent, True)
    End Sub
End Class
End Namespace
