' Runs the license registration dialog, where the user enters a product ID and a four-part license
' key. On OK, the key is tried against the V2, V3 and V4 license checks in turn, and the product
' ID is validated before the V3 and V4 checks. A successful V3 or V4 check deletes the old
' registry entries, saves the license to My.Settings and closes the form with DialogResult.OK. The
' closeCancel field links the click handlers to FormClosing, which keeps the form open after a
' failed attempt.
Imports System.Reflection

Namespace ExcelDiff

'---------------------------------------------------------------------------------------
' Class     : FrmUserEntry
' Base      : System.Windows.Forms.Form
' Function  : ラインセンス登録用画面
' Date      : 2013.07.09
' Path      : Form_userEntry.vb
'---------------------------------------------------------------------------------------
<Obfuscation(Exclude:=True, ApplyToMembers:=True)> _
Public Class FrmUserEntry
    ''' <summary>
    ''' FormClosing copies this flag into e.Cancel. While it is True, every close attempt is
    ''' blocked, including the window's close box, until Cancel or a successful registration clears
    ''' it.
    ''' </summary>
    Private closeCancel As Boolean = False              '画面クローズの中断フラグ

    '-----------------------------------------------------------------------------------
    ' Function  : OK_Button_Click()
    ' Overload  : -
    ' Date      : 2013.07.09
    ' Parameter : sender : System.Object
    '             e      : System.EventArgs
    ' Return    : -
    ' Path      : Form_userEntry.vb
    '-----------------------------------------------------------------------------------
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Dim cReg As clsReg = New clsReg
        Dim pid As String = txtPid.Text
        Dim isChk As Boolean
        Dim setKey() As String

        '収支抽出計（V2）
        setKey = New String() {txtKey1.Text _
                             , txtKey2.Text _
                             , txtKey3.Text _
                             , txtKey4.Text}
        ' The V2 check uses only the key and runs before the product ID is validated.
        isChk = clsLicenseV2.IsCorrect(setKey)
        If isChk = True Then
            '「収支抽出計Suite」は「Excel差分」に統合されます
            If (MsgBox(My.Resources.msg_LicenseV2, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                Process.Start("http://jp.vendor.example/ExcelDiff/contact/licenseV2.html")
                ' Returning here skips the V3 and V4 checks. If the user answers No, the sub also
                ' ends without touching closeCancel or the settings.
                Return '次のライセンスチェックは不要
            End If
        Else
            '製品IDのチェック
            If checkProductId(pid) = False Then
                ' checkProductId has already shown the error message, so the handler only keeps
                ' the form open.
                closeCancel = True
                Return
            End If

            'V3の100人ライセンス
            setKey = New String() {txtKey1.Text _
                                 , txtKey2.Text _
                                 , txtKey3.Text _
                                 , txtKey4.Text}
            ' Reached only when the V2 check fails and the product ID contains nothing but letters
            ' and digits once hyphens and underscores are removed.
            isChk = clsLicenseV3.IsCorrect(pid, setKey)
            If isChk = True Then
                ' The V2 and V3 registry subkeys are both removed before the new license is
                ' written to My.Settings.
                cReg.DeleteReg(clsReg.eSubKey.productEntryV2) '旧バージョンのレジストリを削除
                cReg.DeleteReg(clsReg.eSubKey.productEntryV3) '旧バージョンのレジストリを削除

                '-- 登録成功！
                My.Settings.ProductVer = 3
                ' The V3 path stores version 3 as a fixed value. The key is saved as its four
                ' boxes joined by hyphens, for example "AAAA-BBBB-CCCC-DDDD".
                My.Settings.ProductEntry = True
                My.Settings.ProductId = txtPid.Text
                My.Settings.LicenseKey = txtKey1.Text & "-" & txtKey2.Text & "-" & txtKey3.Text & "-" & txtKey4.Text
                clsWeb.UpdateAccess(eMsgFlag.notShow)

                MsgBox(My.Resources.msg_LisenceSuccess, MsgBoxStyle.Information)

                Me.DialogResult = Windows.Forms.DialogResult.OK
                ' The flag is cleared before Close so that FormClosing lets the dialog close and
                ' return OK.
                closeCancel = False
                Me.Close()
                Return
            End If

            'V4用
            setKey = New String() {txtKey1.Text _
                                 , txtKey2.Text _
                                 , txtKey3.Text _
                                 , txtKey4.Text}
            ' Tried only when the V3 check fails for this product ID and key.
            isChk = clsLicenseV4.IsCorrect(pid, setKey)
            If isChk = True Then
                cReg.DeleteReg(clsReg.eSubKey.productEntryV2) '旧バージョンのレジストリを削除
                cReg.DeleteReg(clsReg.eSubKey.productEntryV3) '旧バージョンのレジストリを削除

                '-- 登録成功！
                My.Settings.ProductVer = clsLicenseV4.GetVersion(pid)
                ' Unlike the V3 path, the stored version comes from clsLicenseV4.GetVersion(pid).
                My.Settings.ProductEntry = True
                My.Settings.ProductId = txtPid.Text
                My.Settings.LicenseKey = txtKey1.Text & "-" & txtKey2.Text & "-" & txtKey3.Text & "-" & txtKey4.Text
                clsWeb.UpdateAccess(eMsgFlag.notShow)

                MsgBox(My.Resources.msg_LisenceSuccess, MsgBoxStyle.Information)

                Me.DialogResult = Windows.Forms.DialogResult.OK
                closeCancel = False
                Me.Close()
                Return
            End If

            '-- 登録失敗
            MsgBox(My.Resources.msg_LicenseInvalid, MsgBoxStyle.Critical)

            ' All three checks failed, so the form stays open for another attempt.
            closeCancel = True
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Clearing the flag lets Cancel close the form even after a failed attempt.
        closeCancel = False
        Me.Close()
    End Sub

    Private Sub FrmUserEntry_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = closeCancel
    End Sub

#Region "Private Method"

    '---------------------------------------------------------
    ' 製品ＩＤチェック()
    '   IN : pid   製品ＩＤ
    '---------------------------------------------------------
    Private Function checkProductId(ByVal pid As String) As Boolean
        checkProductId = False

        ' For example, "AB-12_c" becomes "AB12c" and passes, while "AB 12" fails on the space. An
        ' empty ID skips the loop and returns True.
        pid = pid.Replace("-", "").Replace("_", "")
        For idx As Integer = 1 To Len(pid)
            ' Like tests one character at a time against ASCII letters and digits; the empty Then
            ' branch means the character is accepted.
            If Mid(pid, idx, 1) Like "[0-9a-zA-Z]" Then
            Else
                MsgBox(My.Resources.msg_LicenseInvalid, MsgBoxStyle.Critical)
                Return False
            End If
        Next

        checkProductId = True
    End Function

#End Region

End Class

End Namespace
