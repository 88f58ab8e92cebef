' Shows a trial and licence dialog and decides whether the program may start. CheckTrial reads the
' licence state from settings and the registry, fills the remaining-days text and progress bar,
' then shows the form modally. Its result depends on which button closes the dialog. The shared
' closeCancelFlag decides whether FormClosing lets the form close, and each button sets it before
' it sets DialogResult.
Namespace ExcelDiff
Public Class FrmLicence
    ''' <summary>
    ''' Length of the trial in days. It is also the progress bar maximum and the base for the
    ''' remaining-days count.
    ''' </summary>
    Const TRY_INTERVAL_DATE As Integer = 30

    ''' <summary>
    ''' While True, FormClosing cancels every close attempt.
    ''' </summary>
    Private closeCancelFlag As Boolean = False

    ''' <summary>
    ''' Returns True without showing the form when settings already record a licence or a V3
    ''' registry entry is migrated. Otherwise it returns whether the dialog closed with OK.
    ''' </summary>
    Public Function CheckTrial() As Boolean
        Dim ret As Boolean

        Dim reg As New clsReg

        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = TRY_INTERVAL_DATE

        If My.Settings.ProductEntry Then
            ' ライセンス登録済みなので試用を確認せずOKとする
            ret = True
        Else
            ' A V2 registry entry only prompts, optionally opening a page, and then falls through
            ' to the normal trial check.
            If reg.ProductEntryV2 Then
                If MsgBox(My.Resources.msg_LicenseV2, vbYesNo + vbQuestion) = vbYes Then
                    System.Diagnostics.Process.Start("http://jp.vendor.example/ExcelDiff/contact/licenseV2.html")
                End If
            ElseIf reg.ProductEntryV3 Then
                ' V3へのバージョン移行
                reg.DeleteReg(clsReg.eSubKey.productEntryV2)
                reg.DeleteReg(clsReg.eSubKey.productEntryV3)
                ' Migration moves the licence into settings, stores a key derived from the
                ' registry product ID, and returns True without showing the dialog.
                My.Settings.ProductEntry = True
                My.Settings.ProductVer = 3
                My.Settings.ProductId = reg.ProductId
                My.Settings.LicenseKey = clsLicenseV3.pid2Key(reg.ProductId)

                reg.DeleteReg(clsReg.eSubKey.productEntryV3)

                ret = True
                Return ret
            End If

            ' Whole days since the install date, for example 10 for an install ten days ago. The
            ' value is negative when today is earlier than the stored date.
            Dim leftDate As Long = DateDiff(DateInterval.Day, My.Settings.InstallDate, System.DateTime.Today)
            ' Expired when negative or over 30. Exactly 30 still passes, with 0 days left.
            If (leftDate < 0 Or leftDate > TRY_INTERVAL_DATE) Then
                Me.txtRest.Text = clsMsg.GetErrText(My.Resources.msg_TrialExpired, TRY_INTERVAL_DATE.ToString)
                Me.ProgressBar1.Value = 0

                Me.txtRest.ForeColor = Color.Red
                Me.btnStart.Enabled = False
            Else
                ' Relies on the designer text containing "xx". With leftDate 10, both the text and
                ' the bar show 20 of 30.
                Me.txtRest.Text = Me.txtRest.Text.Replace("xx", CStr(TRY_INTERVAL_DATE - leftDate))
                Me.ProgressBar1.Value = TRY_INTERVAL_DATE - leftDate

                Me.btnStart.Enabled = True
            End If

            ' ダイアログ表示
            Me.ShowDialog()

            ' 戻り値に応じた値を返す
            If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                ret = True
            Else
                ret = False
            End If
        End If

        Return ret
    End Function

    Private Sub FrmLicence_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = closeCancelFlag
    End Sub

    ''' <summary>
    ''' After this, the flag keeps the dialog open until Start, Exit or a successful licence entry
    ''' clears it.
    ''' </summary>
    Private Sub btnPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPay.Click
        Dim url As String = My.Resources.url_Purchase
        ' If the default shell launch throws, the URL is passed to iexplore.exe instead.
        Try
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            System.Diagnostics.Process.Start("iexplore.exe", url)
        End Try

        ' 購入画面起動後も本体は使えるようにする
        Me.closeCancelFlag = True
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.closeCancelFlag = False
        ' The flag is cleared first, because setting DialogResult closes the modal form through
        ' FormClosing.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Me.closeCancelFlag = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnLicenceEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLicenceEntry.Click
        ' ライセンス入力機能起動
        Dim dlg As DialogResult = FrmUserEntry.ShowDialog()

        ' Any result other than OK leaves this dialog open for another choice.
        If dlg = Windows.Forms.DialogResult.OK Then
            ' メイン画面作成continue
            Me.closeCancelFlag = False
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Flushes first so the log file is current, then opens the folder that holds it.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' ログの内容を吐き出して終了する
        My.Application.Log.DefaultFileLogWriter.Flush()

        ' フォルダのオープン
        System.Diagnostics.Process.Start(My.Computer.FileSystem.GetParentPath(My.Application.Log.DefaultFileLogWriter.FullLogFileName))
    End Sub

End Class
End Namespace
