Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Runs before the main form (and so before Excel) is made: the first run records the
        ''' install date that the trial counts from, and a refused trial ends the program.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If My.Settings.InstallDate = Nothing Then
                My.Settings.InstallDate = Today
                My.Settings.Save()
            End If
            If Not My.Forms.FrmLicence.CheckTrial() Then
                e.Cancel = True
                Exit Sub
            End If
            Global.ExcelDiff.clsOptionList.GetInstance.CurrentItemName = My.Resources.file_OptionStandard
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Global.ExcelDiff.clsException.ShowException(e.Exception)
        End Sub
    End Class
End Namespace
