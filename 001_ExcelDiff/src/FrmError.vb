' Shows an error dialog that plays the system Hand sound when it appears. Pressing OK saves the
' error detail text to a timestamped .err file in the user's application data folder, uploads it
' with credentials from settings, and then deletes the local copy. Any exception in the save or
' upload is caught and ignored, so the dialog still closes with an OK result.
Option Strict Off
Option Explicit On

Imports System
Imports System.Text
Imports System.IO
Imports System.Net
Imports System.Windows.Forms

Namespace ExcelDiff
Public Class FrmError
    Private Sub FrmError_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        System.Media.SystemSounds.Hand.Play()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' The name is the current time to the second plus ".err". Two clicks in the same
            ' second reuse one name, and append mode adds to that file.
            Dim fileName As String = DateTime.Now.ToString("yyyyMMddHHmmss") & ".err"
            Dim filePath As String = My.Application.UserAppDataPath & "\" & fileName
            Dim ws As New StreamWriter(filePath, True, System.Text.Encoding.UTF8)
            ws.WriteLine(txtErrorDetail.Text)
            ws.Close()

            Dim req As WebClient = New WebClient
            req.Credentials = New NetworkCredential(My.Settings.ErrorUploadUser, My.Settings.ErrorUploadPassword)

            ' The remote name is the URL setting with the file name joined on directly, so the
            ' setting needs its own trailing separator.
            req.UploadFile(My.Settings.ErrorUploadUrl & fileName, filePath)
            ' This runs only if the upload did not throw; otherwise the .err file stays in the
            ' folder.
            Kill(filePath)
        Catch ex As Exception

        End Try

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
