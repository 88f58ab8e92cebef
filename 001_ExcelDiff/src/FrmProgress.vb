' Runs one or more comparisons against a single Excel instance while showing page and overall
' progress. When the form is shown, it starts Excel, then for each entry in diffProgressData
' activates that form, checks its conditions and runs ExecuteDiff with the shared Excel object and
' outputFileName. SetPageCount, ProgStartPage and UpdateProgress each end by calling IsAbort, so
' after Abort is clicked the next of these calls throws diffAbortException and the loop unwinds.
' The Finally block then either shows Excel with its open books or closes them and quits Excel,
' and the form always closes itself.
Namespace ExcelDiff
Public Class FrmProgress
#Region "定数定義"
    Private Const UnkownStr As String = "--------------"
#End Region

#Region "構造体定義"
    Public Structure structureDiffProgressData
        Dim diffForm As FrmMainChild
        Dim tabType As eTabType
    End Structure
#End Region

#Region "変数定義"
    ''' <summary>
    ''' Set by btnAbort_Click and read by IsAbort; it is never reset to False here.
    ''' </summary>
    Public abortFlag As Boolean = False
    Public outputFileName As String = ""
    ''' <summary>
    ''' When True, the Finally block closes every book and quits Excel even if the option asks to
    ''' open the result.
    ''' </summary>
    Public notOpenFlag As Boolean = False
    ''' <summary>
    ''' Must be filled before the form is shown; its length becomes projectCount and sets how many
    ''' comparisons run.
    ''' </summary>
    Public diffProgressData() As structureDiffProgressData

    Private projectCount As Integer = 0
    Private pageCount As Integer = 0
    Private prgValue As Double
    Private prgTotalValue As Double
#End Region

#Region "メイン処理"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Public Sub SetPageCount(ByVal count As Integer)

        '総頁数をセット
        pageCount = count

        '中断確認
        IsAbort()

    End Sub
    Public Sub ProgStartPage(ByVal pageName As String, ByVal count As Integer)

        '頁名をセット
        txtPage.Text = "(" & count.ToString & "/" & pageCount.ToString & ") " & pageName

        'プログレス値をクリア
        prgValue = 0
        ' Each page starts its own bar from zero, while the total bar keeps its accumulated value.
        prgPage.Value = prgValue

        'メッセージループ
        Application.DoEvents()

        '中断確認
        IsAbort()

    End Sub

    Public Sub UpdateProgress(ByVal value As Double)

        'ページ内のプログレス更新
        prgValue += value
        ' Caps the page value at 100 even if the increments for one page add up to more.
        If prgValue > 100 Then
            prgValue = 100
        End If


        'プロジェクト内のプログレス更新
        prgTotalValue += value / (pageCount * projectCount)
        If prgTotalValue > 100 Then
            prgTotalValue = 100
        End If

        '現在のプログレスをセット
        prgPage.Value = prgValue
        prgTotal.Value = prgTotalValue

        '画面を最新にする
        Application.DoEvents()

        '中断確認
        IsAbort()

    End Sub

    ''' <summary>
    ''' Turns the flag into an exception; the DoEvents calls in the progress methods let the Abort
    ''' click be handled during long work, so the flag is seen on the next call.
    ''' </summary>
    Public Sub IsAbort()

        'フラグのチェック
        If abortFlag Then
            '例外発生
            Throw New diffAbortException(My.Resources.ERR_diffAbort, Nothing)
        End If

    End Sub

    Private Sub FrmProgress_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim objAplWidth As New Stopwatch
        Dim objAplTotalWidth As New Stopwatch

        'Excelアプリケーションオブジェクトの初期化
        Dim objAplThis As Object = Nothing

        'オプションの取得
        Dim objCurrntOption As clsOption = clsOptionList.GetInstance.CurrentObjOption

        ' Setting both MaximumSize and MinimumSize to the current size keeps the form at a fixed
        ' size.
        SetMaxSize()

        'ツールチップを削除
        My.Forms.FrmMainParent.DellToolTips()

        '開始時間の記録
        objAplTotalWidth.Start()

        Try
            '前回の手続きの実行結果を初期化
            txtProject.Text = UnkownStr
            txtPage.Text = UnkownStr
            Application.DoEvents()

            '1.3.Excel起動
            clsUtl.DebugPrint(0, "Excel起動", objAplWidth, clsUtl.enumStartStop.startMode)
            'Excelアプリを起動
            objAplThis = clsExcel.CreateExcelApl

            'Excelオブジェクトを外に移す
            clsExcel.moveOutExcel(objAplThis)

            clsUtl.DebugPrint(0, "Excel起動", objAplWidth, clsUtl.enumStartStop.endMode)

            '中断確認
            IsAbort()

            ' The project count must be set before any diff calls UpdateProgress, because it is
            ' part of the divisor for the total bar.
            projectCount = diffProgressData.Length
            For i = 0 To diffProgressData.Length - 1

                'プロセスバーの値を取得
                Dim value As Integer

                value = prgTotal.Value

                'プロジェクトの処理名をプログレスにセット
                txtProject.Text = "(" & (i + 1).ToString & "/" & diffProgressData.Length.ToString & ") " & diffProgressData(i).diffForm.fileName
                prgPage.Value = 0

                '頁の開始をプログレスにセット
                txtPage.Text = My.Resources.const_CheckContent
                Application.DoEvents()

                'フォームをアクティブにする
                diffProgressData(i).diffForm.Activate()

                clsUtl.DebugPrint(0, "比較内容を確認【" & txtProject.Text & "】", objAplWidth, clsUtl.enumStartStop.startMode)
                '比較内容を確認
                If Not diffProgressData(i).diffForm.CheckCondition(diffProgressData(i).tabType) Then
                    Me.DialogResult = DialogResult.Abort
                    Exit Sub
                End If
                clsUtl.DebugPrint(0, "比較内容を確認【" & txtProject.Text & "】", objAplWidth, clsUtl.enumStartStop.endMode)

                clsUtl.DebugPrint(0, "比較【" & txtProject.Text & "】", objAplWidth, clsUtl.enumStartStop.startMode)
                '4.比較実行
                If Not diffProgressData(i).diffForm.ExecuteDiff(diffProgressData(i).tabType, objAplThis, outputFileName) Then
                    Exit Sub
                End If
                clsUtl.DebugPrint(0, "比較【" & txtProject.Text & "】", objAplWidth, clsUtl.enumStartStop.endMode)

            Next

            '新規にブックが開かれていなければメッセージを表示する
            If objCurrntOption.Pdf_ResultFileOpen Then
                ' When result opening is enabled and no workbook is open after all diffs, a
                ' message is shown instead of an empty Excel.
                Dim objBooks As Object = objAplThis.Workbooks
                If objBooks.Count < 1 Then
                    MsgBox(My.Resources.msg_NotFoundDiff, MsgBoxStyle.Information)
                End If
                clsExcel.ReleaseObj(objBooks)
            End If
        Catch ex As diffAbortException
            ' The abort message is shown only if Excel exists and holds at least one workbook;
            ' otherwise the abort ends silently.
            If Not objAplThis Is Nothing AndAlso objAplThis.Workbooks.Count >= 1 Then
                clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)
            End If
        Catch ex As ExcelDiffException
            clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)

        Finally
            ' Excel is shown only when it has a workbook, notOpenFlag is False and result opening
            ' is enabled; otherwise its books are closed and Excel quits.
            If Not objAplThis Is Nothing Then
                If objAplThis.Workbooks.Count >= 1 Then
                    If Not notOpenFlag And objCurrntOption.Pdf_ResultFileOpen Then
                        'Excel.Applicationプロセスの抽出と表示
                        Call clsExcel.moveInExcel(objAplThis)

                        ' Restores alerts, events and remote requests before making the instance
                        ' visible to the user.
                        With objAplThis
                            .IgnoreRemoteRequests = False
                            .DisplayAlerts = True
                            .EnableEvents = True
                            .EnableAnimations = False
                            .visible = True
                        End With

                        'Excelオブジェクトの解放
                        clsExcel.ReleaseObj(objAplThis)
                    Else
                        'ブックを全て閉じる
                        For Each book In objAplThis.Workbooks
                            book.close()
                            clsExcel.ReleaseObj(book)
                        Next

                        'Excel終了
                        Call clsExcel.QuitExcelApl(objAplThis)
                    End If
                Else
                    'Excel終了
                    Call clsExcel.QuitExcelApl(objAplThis)
                End If
            End If
            objAplTotalWidth.Stop()
            'フォームを閉じる
            Me.Close()
        End Try

    End Sub

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        ' Disabling the button makes the abort a one-time request; the work stops at the next
        ' IsAbort call.
        btnAbort.Enabled = False
        abortFlag = True
    End Sub
#End Region

#Region "private関数"
    ''' <summary>
    ''' フォームの最大化・最小化の無効化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetMaxSize()

        'フォームの大きさを設定
        Dim sz As New Size

        sz.Width = Me.Size.Width
        sz.Height = Me.Size.Height

        '最大化サイズ設定
        Me.MaximumSize = sz

        '最小化ボタン無効
        Me.MinimumSize = sz

    End Sub
#End Region

End Class
End Namespace
