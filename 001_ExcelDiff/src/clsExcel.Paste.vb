' Pastes a string into one worksheet cell via the clipboard, retrying failed pastes every half
' second, and returns False after 501 failures.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Namespace ExcelDiff
Partial Public Class clsExcel

    'コピーのやり直し500回までトライする
    Private Function cellPaste(ByRef sheet As Object, ByRef setStr As String, ByVal offsetX As Integer, ByVal offsetY As Integer) As Boolean

        Dim flag As Boolean = True

        System.Windows.Forms.Clipboard.SetDataObject(setStr, False, 500, 500) '貼付失敗する回数減る

        ' Paste targets the selection, so the cell is selected once before retrying.
        sheet.cells(offsetX, offsetY).select()
        Dim rettry As Long = 0
        Do
            Try
                sheet.Paste()
            Catch ex As Exception

                clsLog.WriteEventLog("Paste is fail(rettry = " & rettry.ToString() & ")", eLogType.War)

                Threading.Thread.Sleep(500)
                rettry += 1 '無限ループしないようにする

                ' Failures skip Exit Do to reach the limit check.
                GoTo Label_cellPaste '貼付のリトライ
            End Try

            Exit Do '成功時

Label_cellPaste:

            System.Windows.Forms.Application.DoEvents() '必ず入れる

            ' rettry counts failures, so at worst there are 501 attempts and about 250 seconds of
            ' sleep.
            If rettry > 500 Then 'ここ増やしたら完全に貼付出来るが時間かかる
                flag = False
                Exit Do
            End If

        Loop While True

        Return flag

    End Function

End Class
End Namespace
