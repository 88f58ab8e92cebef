Imports System.Collections
Imports System.Windows.Forms

' 起動：メインフォーム、試用期間の確認、各フォームのリソース（xvfb-run の下、テストホストの HOME は obj/testhome）
<CollectionDefinition("Forms", DisableParallelization:=True)>
Public Class FormsCollection
End Class

' フォームは他のテストと並行させない
<Collection("Forms")>
Public Class StartTests

    ''' <summary>
    ''' Clearing ProductEntry sends CheckTrial down the trial path. The tests share one settings
    ''' instance, and the Forms collection keeps them from running in parallel.
    ''' </summary>
    Private Shared Sub SetInstallDate(ByVal value As Date)
        Dim t As Type = GetType(FrmLicence).Assembly.GetType("My.MySettings")
        Dim settings As Object = t.GetProperty("Default").GetValue(Nothing)
        t.GetProperty("ProductEntry").SetValue(settings, False)
        t.GetProperty("InstallDate").SetValue(settings, value)
    End Sub

    ' 試用ダイアログが出たら、押せるなら「開始」を、押せなければ「終了」を押す
    Private Shared Function RunCheckTrial(ByRef startEnabled As Boolean) As Boolean
        ' The Shown handler is attached before CheckTrial, so it is in place when the form
        ' appears. Find searches nested controls, and (0) takes the first match, so a renamed
        ' button makes the handler throw.
        Using frm As New FrmLicence
            Dim enabled As Boolean
            AddHandler frm.Shown, Sub()
                                      enabled = frm.Controls.Find("btnStart", True)(0).Enabled
                                      CType(frm.Controls.Find(If(enabled, "btnStart", "btnExit"), True)(0), Button).PerformClick()
                                  End Sub
            ' The return value is taken while the form is still alive, and the Using block
            ' disposes the form only after that. enabled is copied out only afterwards, because
            ' the handler sets it during CheckTrial.
            RunCheckTrial = frm.CheckTrial()
            startEnabled = enabled
        End Using
    End Function

    <Fact>
    Public Sub CheckTrial_LetsFreshInstallIn()
        ' Installed today means zero days used, so btnStart should be enabled and CheckTrial
        ' should return True.
        SetInstallDate(Date.Today)
        Dim startEnabled As Boolean
        Assert.True(RunCheckTrial(startEnabled))
        Assert.True(startEnabled)
    End Sub

    <Fact>
    Public Sub CheckTrial_RefusesOncePastTrial()
        ' An install date 31 days back must count as past the trial. startEnabled starts as True,
        ' so the last assertion fails unless the handler really ran and found btnStart disabled.
        SetInstallDate(Date.Today.AddDays(-31))
        Dim startEnabled As Boolean = True
        Assert.False(RunCheckTrial(startEnabled))
        Assert.False(startEnabled)
    End Sub

    <Fact>
    Public Sub MainForm_IsMdiWithMenusThatHaveText()
        Using frm As New FrmMainParent
            Assert.True(frm.IsMdiContainer)
            ' objExcel is shared, and building the main form must leave it set.
            Assert.NotNull(FrmMainParent.objExcel)
            ' A For Each with a declared element type casts each top-level item, so any item that
            ' is not a ToolStripMenuItem would throw here.
            For Each item As ToolStripMenuItem In frm.MainMenuStrip.Items
                Assert.False(String.IsNullOrEmpty(item.Text))
            Next
            Assert.NotNull(frm.MainMenuStrip.MdiWindowListItem)
            ' 子ウィンドウがないときはページの操作はできない
            Assert.False(CType(frm.MainMenuStrip.Items(1), ToolStripMenuItem).Enabled)
        End Using
    End Sub

    ' 各フォームが自分のリソース（文字列、位置、コンボの項目、HelpNavigator、ImageStream）で組み上がる
    <Theory>
    <InlineData("FrmDiffInfo")>
    <InlineData("FrmDiffInfoFile")>
    <InlineData("FrmError")>
    <InlineData("FrmErrorList")>
    <InlineData("FrmLicence")>
    <InlineData("FrmList")>
    <InlineData("FrmProgress")>
    <InlineData("FrmUserEntry")>
    <InlineData("FrmMainChild")>
    <InlineData("FrmMainChildFolder")>
    <InlineData("FrmBatchDiff")>
    <InlineData("FrmOpen")>
    <InlineData("FrmOption")>
    Public Sub EachForm_ConstructsFromItsResources(ByVal name As String)
        ' The full type name is built in the main assembly's namespace. A renamed form makes
        ' GetType return Nothing, and CreateInstance then throws.
        Dim t As Type = GetType(FrmMainParent).Assembly.GetType("ExcelDiff." & name)
        ' A Nothing argument list means the parameterless constructor; FrmOption takes a string
        ' and FrmList an ArrayList of sheet names, so those two are given arguments.
        Dim args() As Object = Nothing
        If name = "FrmOption" Then args = {"Standard"}
        If name = "FrmList" Then args = {New ArrayList From {"Sheet1"}}
        Using ctl As Control = CType(Activator.CreateInstance(t, args), Control)
            ' Forms must have title text, while other controls only need a height above zero.
            If TypeOf ctl Is Form Then
                Assert.False(String.IsNullOrEmpty(ctl.Text))
            Else
                Assert.True(ctl.Height > 0)
            End If
            ' Only direct children are checked; child.Name becomes the failure message, which
            ' identifies the control that built with no size.
            For Each child As Control In ctl.Controls
                Assert.True(child.Width > 0 AndAlso child.Height > 0, child.Name)
            Next
        End Using
    End Sub

End Class
