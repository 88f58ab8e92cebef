' Shows a modal list picker over a caller-supplied ArrayList. The caller reads selectArea after
' the form closes: it holds the chosen item's text, or "" when cancelled. When InitialArea is set
' before showing, the matching item starts out selected.
Namespace ExcelDiff
Public Class FrmList

    Sub New(ByVal selectList As ArrayList)
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.listBox.DataSource = selectList

        ' Starting at "" means a close through the title bar also reads as no choice.
        selectArea = ""
    End Sub

    Public selectArea As String
    Public InitialArea As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK, double-click and Enter all take the list's current text the same way.
        selectArea = Me.listBox.Text
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        selectArea = ""
        Me.Close()
    End Sub

    Private Sub listBox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBox.DoubleClick
        selectArea = Me.listBox.Text
        Me.Close()
    End Sub

    Private Sub listBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles listBox.KeyDown
        If e.KeyCode = Keys.Return Then
            selectArea = Me.listBox.Text
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The first item equal to InitialArea is selected. When nothing matches, the selection is left
    ''' unchanged.
    ''' </summary>
    Private Sub FrmList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim value As Object
        For Each value In Me.listBox.Items
            ' 配列を展開した際に該当項目を選択した状態で開く
            If value = InitialArea Then
                Me.listBox.SelectedItem = value
                Exit For
            End If
        Next
    End Sub

End Class
End Namespace
