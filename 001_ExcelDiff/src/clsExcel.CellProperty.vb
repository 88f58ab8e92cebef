Imports System.Globalization
Imports System.Threading

Namespace ExcelDiff
Partial Public Class clsExcel

#Region "結果シートの言語"
    ''' <summary>
    ''' 結果シートの言語にスレッドの UI カルチャを切り替える（Auto はそのまま）。元のカルチャは orgCul に保持し、
    ''' setCulterOriginal で戻す。
    ''' </summary>
    Private Sub setCulterResultFile(ByVal lang As eResultSheetLang)
        ' The culture is saved even for Auto, so setCulterOriginal always has one to restore.
        ' Calls must be paired, because a second call before restoring would save the culture that
        ' was already switched.
        orgCul = Thread.CurrentThread.CurrentUICulture
        Select Case lang
            Case eResultSheetLang.Jap
                Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("ja-JP")
            Case eResultSheetLang.Eng
                ' CreateSpecificCulture turns the neutral "en" into a specific English culture
                ' that can be used as the UI culture.
                Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("en")
        End Select
    End Sub

    ''' <summary>setCulterResultFile の前のカルチャに戻す</summary>
    Private Sub setCulterOriginal()
        ' Before the first switch orgCul is Nothing, so the culture is left unchanged.
        If orgCul IsNot Nothing Then
            Thread.CurrentThread.CurrentUICulture = orgCul
        End If
    End Sub
#End Region

#Region "セルのプロパティ比較"
    ''' <summary>
    ''' オプション（Pdf_chk*）で選ばれたセルのプロパティ（フォント・サイズ・文字色・セル色・取消線・数式・ハイパーリンク）を
    ''' 比べる。違いがあれば True を返し、changed を True にし、違う項目を「項目名:値」の行で text1・text2 に足す。
    ''' </summary>
    Private Function diffCellProperty(ByVal cell1 As Object, ByVal cell2 As Object, ByRef changed As Boolean, ByRef text1 As String, ByRef text2 As String) As Boolean
        Dim opt As clsOption = clsOptionList.GetInstance().CurrentObjOption
        Dim items As New List(Of Object())
        ' Each selected property adds one row of {label, first cell's value, second cell's value}.
        ' The cells are late-bound, so a wrong member only fails at run time.
        If CBool(opt.Pdf_chkFont) Then items.Add({My.Resources.result_Font, cell1.Font.Name, cell2.Font.Name})
        If CBool(opt.Pdf_chkFontSize) Then items.Add({My.Resources.result_FontSize, cell1.Font.Size, cell2.Font.Size})
        If CBool(opt.Pdf_chkFontColor) Then items.Add({My.Resources.result_FontColor, cell1.Font.Color, cell2.Font.Color})
        If CBool(opt.Pdf_chkCellColor) Then items.Add({My.Resources.result_CellColor, cell1.Interior.Color, cell2.Interior.Color})
        If CBool(opt.Pdf_chkTorikeshi) Then items.Add({My.Resources.result_Strikethrough, cell1.Font.Strikethrough, cell2.Font.Strikethrough})
        If CBool(opt.Pdf_chkFormula) Then items.Add({My.Resources.result_Formulas, cell1.Formula, cell2.Formula})
        If CBool(opt.Pdf_chkHyperlink) Then items.Add({My.Resources.result_Hyperlink, hyperlinkAddress(cell1), hyperlinkAddress(cell2)})

        Dim found As Boolean = False
        For Each item As Object() In items
            ' Values are compared as text, so Nothing and "" count as equal. For example, sizes 11
            ' and 12 add the size label with ":11" and a line feed to text1, and with ":12" to
            ' text2.
            Dim v1 As String = Convert.ToString(item(1))
            Dim v2 As String = Convert.ToString(item(2))
            If v1 <> v2 Then
                text1 &= item(0) & ":" & v1 & vbLf
                text2 &= item(0) & ":" & v2 & vbLf
                found = True
            End If
        Next
        ' changed is only ever set to True here, so an earlier True from the caller survives a
        ' call that finds nothing.
        If found Then changed = True
        Return found
    End Function

    ''' <summary>セルの最初のハイパーリンクのアドレス（なければ ""）</summary>
    Private Function hyperlinkAddress(ByVal cell As Object) As String
        If cell.Hyperlinks.Count = 0 Then Return ""
        ' Hyperlinks is 1-based, so index 1 is the first link. When a cell has several links, only
        ' the first one is compared.
        Return Convert.ToString(cell.Hyperlinks(1).Address)
    End Function
#End Region

End Class
End Namespace
