Imports ClosedXML.Excel
Imports System.Windows.Forms

' 比較の一連の仕事：FrmMainChild.SetDiffData（2 ファイル → ページ）、ExecuteDiff（clsDiff・clsExcel.CellSet → 結果ブック）
<Collection("Forms")>
Public Class JobTests

    ''' <summary>"Sheet!A1=v;B1=w" の形でブックを書く。"@http://..." の値はハイパーリンク付き</summary>
    Friend Shared Function Book(ByVal path As String, ParamArray sheets As String()) As String
        ' Each spec is split on "!" into sheet name and cell list, then on ";" and "=";
        ' "Data!A1=x;B1=y" puts x in A1 and y in B1 of sheet Data.
        Using wb As New XLWorkbook()
            For Each spec As String In sheets
                Dim ws As IXLWorksheet = wb.AddWorksheet(spec.Split("!"c)(0))
                For Each kv As String In spec.Split("!"c)(1).Split(";"c)
                    Dim v As String = kv.Split("="c)(1)
                    Dim cell As IXLCell = ws.Cell(kv.Split("="c)(0))
                    ' The cell shows only the text before the first "@", so a linked value keeps
                    ' its plain text.
                    cell.Value = v.Split("@"c)(0)
                    If v.Contains("@") Then cell.SetHyperlink(New XLHyperlink(New Uri(v.Split("@"c)(1))))
                Next
            Next
            wb.SaveAs(path)
        End Using
        Return path
    End Function

    ''' <summary>
    ''' Each recorded Run call is an array: element 0 the macro text, 1 the Range, 2 the next
    ''' argument. Calls whose text ends in "!" plus macro are kept, and when arg is given only those
    ''' whose element 2 equals it; addresses come back in call order. Equals compares boxed values,
    ''' so an Integer 2 does not match a Long 2.
    ''' </summary>
    Private Shared Function Ranges(ByVal apl As NetOffice.ExcelApi.Application, ByVal macro As String, ByVal arg As Object) As String()
        Return apl.RunCalls.Where(Function(c) CStr(c(0)).EndsWith("!" & macro) AndAlso (arg Is Nothing OrElse Equals(c(2), arg))) _
            .Select(Function(c) CType(c(1), NetOffice.ExcelApi.Range).Address).ToArray()
    End Function

    ''' <summary>起動時と同じく Excel の手伝いと標準オプションを用意する</summary>
    Friend Shared Function Standard() As clsOption
        ' The helper is created only when none exists yet, so a later test keeps the one an
        ' earlier test made.
        If FrmMainParent.objExcel Is Nothing Then FrmMainParent.objExcel = New clsExcel()
        Dim list As clsOptionList = clsOptionList.GetInstance()
        list.CurrentItemName = list.Dic.Keys.First()
        ' This is the set other code reads through CurrentObjOption, so a test that changes its
        ' fields must set them back in Finally, as the tests here do.
        Return list.CurrentObjOption
    End Function

    ''' <summary>My.Resources の文字列（App の Friend な My.Resources はテストからは名前では見えない）</summary>
    Friend Shared Function Res(ByVal name As String) As String
        ' GetProperty returns Nothing for an unknown name, so a mistyped resource name fails here
        ' with a NullReferenceException.
        Return CStr(GetType(clsExcel).Assembly.GetType("My.Resources.Resources").GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing))
    End Function

    ''' <summary>開いた間、モーダルの画面（MsgBox、Excel の InputBox）にタイマーから answer で答える。MsgBox の文は texts に残す</summary>
    Friend Shared Function Answering(ByVal texts As List(Of String), Optional ByVal answer As Action(Of Form) = Nothing) As Timer
        ' A Windows Forms timer ticks from the message loop, which a modal dialog keeps running,
        ' so the handler can close the dialog that is blocking the test.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' ToList copies OpenForms first, because closing a form inside the
                               ' loop would change the collection.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' Message boxes are recognised by their form type name and
                                   ' their text is read from a private field, so this works only
                                   ' where MsgBox is itself a Form.
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       texts.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                       f.Close()
                                   ElseIf f.Modal AndAlso answer IsNot Nothing Then
                                       answer(f)
                                   End If
                               Next
                           End Sub
        ' Disposing the returned timer, usually through Using, stops the answers.
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub CompareAllPages_WritesBothFilesRowsAndMarksChangedAddedDeleted()
        ' A GUID-named folder gives each run its own place for the two books and the result.
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        ' Against a, b changes B2's link and C2 from 10 to 11, drops the 2,pear row and adds
        ' 4,kiwi; each book also has a sheet the other lacks.
        Dim a As String = Book(Path.Combine(dir, "a.xlsx"), "Data!A1=id;B1=name;C1=qty;A2=1;B2=apple@http://a.example/;C2=10;A3=2;B3=pear;C3=20;A4=3;B4=plum;C4=30", "Only1!A1=x")
        Dim b As String = Book(Path.Combine(dir, "b.xlsx"), "Data!A1=id;B1=name;C1=qty;A2=1;B2=apple@http://b.example/;C2=11;A3=3;B3=plum;C3=30;A4=4;B4=kiwi;C4=40", "Only2!A1=y")
        Dim opt As clsOption = Standard()
        ' Both options are strings rather than Booleans.
        opt.Pdf_chkCellProperty = "True"
        opt.Pdf_chkHyperlink = "True"
        ' The same factory the background worker uses at startup.
        Dim apl As NetOffice.ExcelApi.Application = clsExcel.CreateExcelApl()
        Try
            Using child As New FrmMainChild, errors As New FrmErrorList
                Dim unpaired As Integer = 0
                ' Data は対になり、Only1・Only2 は相手がないのでエラー一覧へ
                Assert.Equal(1, child.SetDiffData(Nothing, errors, unpaired, a, b))
                Assert.Equal({"Only1", "Only2"}, errors.infoData.Select(Function(i) i.areaName))
                Dim result As String = Path.Combine(dir, "result.xlsm")
                Assert.True(child.ExecuteDiff(eTabType.allTab, apl, result))

                ' 結果シート：比較の行 k はシートの行 10+2k-1（ファイル1）と 10+2k（ファイル2）、列 B から
                Using wb As New XLWorkbook(result)
                    Dim ws As IXLWorksheet = wb.Worksheet("Data")
                    Assert.Equal("id", ws.Cell("B11").GetString())
                    ' k=2 is the 1,apple pair in rows 13 and 14; qty sits in column D because the
                    ' data starts at B.
                    Assert.Equal({10.0, 11.0}, {ws.Cell("D13").GetDouble(), ws.Cell("D14").GetDouble()})
                    ' k=3 is a's 2,pear with no partner, so row 16 stays empty; k=4, the 3,plum
                    ' pair in rows 17 and 18, is not checked here.
                    Assert.Equal({"pear", ""}, {ws.Cell("C15").GetString(), ws.Cell("C16").GetString()})
                    ' k=5 is b's 4,kiwi, so file 1's row 19 stays empty.
                    Assert.Equal({"", "kiwi"}, {ws.Cell("C19").GetString(), ws.Cell("C20").GetString()})
                    ' 行番号（0 は相手なし）と列の対応
                    Assert.Equal({3.0, 0.0}, {ws.Cell("A15").GetDouble(), ws.Cell("A16").GetDouble()})
                    Assert.Equal("1,1", ws.Cell("B10").GetString())
                    ' ハイパーリンクの違いは両方のセルのコメントに
                    Assert.Contains("http://a.example/", ws.Cell("C13").GetComment().Text)
                    Assert.Contains("http://b.example/", ws.Cell("C14").GetComment().Text)
                End Using
            End Using
            ' 色づけは結果ブックのマクロに範囲を渡す（変更、追加 2・削除 1、相手のない半分）
            Assert.Equal({"$C$13:$C$14,$D$13:$D$14"}, Ranges(apl, "SetColorChangeCell", Nothing))
            ' Contains allows other calls; the kiwi pair at rows 19 and 20 is passed 2, the pear
            ' pair at 15 and 16 is passed 1.
            Assert.Contains("$B$19:$D$20", Ranges(apl, "SetColorAddCell", 2))
            Assert.Contains("$B$15:$D$16", Ranges(apl, "SetColorAddCell", 1))
            ' Each pair's empty half is marked in this order: row 19 for kiwi's missing file-1
            ' row, then row 16 for pear's missing file-2 row.
            Assert.Equal({"$B$19:$D$19", "$B$16:$D$16"}, Ranges(apl, "SetColorDelCell", 1))
        Finally
            ' Set back even when an assertion fails, since later tests read the same option
            ' object.
            opt.Pdf_chkCellProperty = "False"
            opt.Pdf_chkHyperlink = "False"
            ' Quit closes the application this test created, also when an assertion fails.
            apl.Quit()
        End Try
    End Sub


    ' 中断（FrmProgress の Abort）：次の確認で止まり、ページのない結果ブックは残らない
    <Fact>
    Public Sub Abort_StopsTheCompareAndLeavesNoResult()
        Standard()
        ' GetTempFileName creates an empty .tmp file; appending .xlsx gives a second path for the
        ' book, beside it.
        Dim a As String = Book(Path.GetTempFileName() & ".xlsx", "Data!A1=1")
        Dim b As String = Book(Path.GetTempFileName() & ".xlsx", "Data!A1=2")
        Dim apl As Object = clsExcel.CreateExcelApl()
        Dim result As String = Path.GetTempFileName() & ".xlsm"
        Using child As New FrmMainChild, errors As New FrmErrorList
            child.SetDiffData(Nothing, errors, 0, a, b)
            ' ExecuteDiff は既定のインスタンス（App の My.Forms.FrmProgress）に進みを知らせる
            Dim forms As Object = GetType(clsExcel).Assembly.GetType("My.MyProject").GetProperty("Forms", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
            Dim progress As FrmProgress = CType(forms.GetType().GetProperty("FrmProgress").GetValue(forms), FrmProgress)
            ' Setting the flag before the call makes the first check stop the compare.
            progress.abortFlag = True
            Try
                Assert.Throws(Of diffAbortException)(Sub() child.ExecuteDiff(eTabType.allTab, apl, result))
            Finally
                ' Cleared in Finally, because the default FrmProgress instance outlives this test.
                progress.abortFlag = False
            End Try
        End Using
        Assert.False(File.Exists(result))
    End Sub

    ' 名前の確認で止まったページの前に開いた元のブックも閉じる
    <Fact>
    Public Sub APageThatFailsItsNameCheck_StopsTheCompareAndClosesTheSourceBooks()
        Standard()
        ' Both books hold a sheet named TEMPSHEET, which the name check refuses.
        Dim a As String = Book(Path.GetTempFileName() & ".xlsx", "Data!A1=1", "TEMPSHEET!A1=1")
        Dim b As String = Book(Path.GetTempFileName() & ".xlsx", "Data!A1=2", "TEMPSHEET!A1=1")
        Dim texts As New List(Of String)
        ' The timer closes the message box the name check shows, so ExecuteDiff can return instead
        ' of waiting for a click.
        Using child As New FrmMainChild, errors As New FrmErrorList, answer As Timer = Answering(texts)
            child.SetDiffData(Nothing, errors, 0, a, b)
            ' The return value is ignored; only the message and the closed books are checked.
            child.ExecuteDiff(eTabType.allTab, clsExcel.CreateExcelApl(), Path.GetTempFileName() & ".xlsm")
            ' Reads the path-keyed dictionary that GetRange and openFileExceptExcel also use, from
            ' the shared clsExcel.
            Dim open As Object = GetType(clsExcel).GetField("excelBook", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(FrmMainParent.objExcel)
            Assert.False(open.ContainsKey(a))
        End Using
        ' Exactly one message was shown, with TEMPSHEET filled into msg_reservedName by
        ' clsMsg.GetErrText.
        Assert.Equal({clsMsg.GetErrText(Res("msg_reservedName"), "TEMPSHEET")}, texts)
    End Sub

    ' ページのコピーの名前は、ページ名（タブの末尾の空白を除く）に番号を付ける
    <Fact>
    Public Sub PageCopy_NumbersTheCopyAfterThePageName()
        Standard()
        Dim a As String = Book(Path.GetTempFileName() & ".xlsx", "Data!A1=1")
        Using child As New FrmMainChild, errors As New FrmErrorList
            ' Passing the same file twice pairs its one sheet, Data, with itself, giving one page.
            child.SetDiffData(Nothing, errors, 0, a, a)
            child.PageCommand(ePageCommand.pageCopy)
            ' The tab text keeps its trailing space, and the copy's number goes before that space.
            Assert.Equal({"Data ", "Data(1) "}, child.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        End Using
    End Sub

    ' 値で指定した範囲は開始の見出しの次の行から始まる（見出しが A1 にあっても）
    <Fact>
    Public Sub ValueRange_StartsBelowItsStartLabelAlsoInA1()
        Standard()
        ' Start is in A1 and End in B4, so the area runs from the row below Start to the row above
        ' End: A2 to B3.
        Dim a As String = Book(Path.GetTempFileName() & ".xlsx", "Data!A1=Start;A2=x;A3=y;B4=End")
        Dim area As New rangeStr With {.startStr = "Start", .endStr = "End"}
        ' GetRange checks the names with isRangeExist, then finds both ends by value; a label that
        ' was not found would fall back to A1:A2.
        Assert.Equal("$A$2:$B$3", New clsExcel().GetRange(a, eAreaType.sheetName, "Data", eRangeType.value, area).Address)
    End Sub

    ' CSV の高速読み込み：読み終えたファイルは手放し、読めない行があれば作ったブックも閉じる
    <Fact>
    Public Sub FastCsvReading_ReleasesTheFileAndClosesTheBookOfAnUnreadableFile()
        Dim opt As clsOption = Standard()
        opt.Gen_ChkHighSpeedCsvReading = True
        Dim good As String = Path.GetTempFileName() & ".csv"
        ' The quoted field holds a doubled quote, which reads back as a"b.
        File.WriteAllText(good, "id,name" & vbCrLf & "1,""a""""b""")
        Dim bad As String = Path.GetTempFileName() & ".csv"
        ' The quote inside the field after x makes this row unreadable.
        File.WriteAllText(bad, "id,""x""y")
        Dim excel As New clsExcel()
        Try
            ' Cells(2, 2) is the data row's name field within the returned range.
            Assert.Equal("a""b", excel.GetRange(good, eAreaType.sheetName, "good", eRangeType.all, New rangeStr).Cells(2, 2).Value)
            ' Opening with FileShare.None throws while any handle on the file is still open, so
            ' success shows the reader let it go.
            Using File.Open(good, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
            ' The open books are counted before the bad read, so an equal count afterwards shows
            ' the half-built book was closed.
            Dim books As Object = GetType(clsExcel).GetField("excelApl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(excel).Workbooks
            Dim count As Integer = books.Count
            Assert.ThrowsAny(Of Exception)(Sub() excel.GetRange(bad, eAreaType.sheetName, "bad", eRangeType.all, New rangeStr))
            Assert.Equal(count, books.Count)
        Finally
            ' Reset so later tests read CSV files the normal way.
            opt.Gen_ChkHighSpeedCsvReading = False
        End Try
    End Sub

    ' .xls は ADODB の速い読み方でシート名を取る（後始末で COM でない物を ReleaseComObject しないこと）
    <Fact>
    Public Sub SheetNamesOfXls_AreReadThroughAdodb()
        Standard()
        Dim xlsx As String = Book(Path.GetTempFileName() & ".xlsx", "One!A1=1", "Two!A1=2")
        ' The .xls file is made by renaming, so its bytes stay in the xlsx format.
        Dim xls As String = Path.ChangeExtension(xlsx, ".xls")
        File.Move(xlsx, xls)
        Assert.Equal({"One", "Two"}, New clsExcel().GetAreaName(xls, eAreaType.sheetName, True).Cast(Of String))
    End Sub

    ' 見出し列（行の指定）は選んだ行のどれもが比較範囲の中になければならない（先頭行だけでなく）
    <Fact>
    Public Sub TitleRowsOutsideTheRange_AreRefused()
        Dim a As String = Book(Path.GetTempFileName() & ".xlsx", "Data!A1=1;C4=2")
        Standard()
        Dim excel As New clsExcel()
        ' The compare area, A1 to C4, is given as addresses.
        Dim area As New rangeStr With {.startStr = "A1", .endStr = "C4"}
        Using Answering(New List(Of String), Sub(f)
                                                 ' The input box gets "3:6", rows 3 to 6, of which 5
                                                 ' and 6 lie below the area.
                                                 f.Controls.OfType(Of TextBox).First().Text = "3:6"
                                                 f.DialogResult = DialogResult.OK
                                             End Sub)
            ' CheckTitle runs for each selected row, so row 5 fails although row 3 is inside;
            ' titleIsColumn checks rows and throws titleColumnRangeOutException.
            Assert.Throws(Of titleColumnRangeOutException)(
                Sub() excel.TitleSelect(a, eAreaType.sheetName, "Data", eRangeType.address, area, clsExcel.titleType.titleIsColumn))
        End Using
    End Sub

    ' V3 のプロジェクトは clsFileInfo で読まれ、画面の文字列の種類が列挙値に直り、保存を促す状態になる
    <Fact>
    Public Sub V3Project_IsConvertedOnOpen()
        Dim a As String = Book(Path.GetTempFileName() & ".xlsx", "Data!A1=1")
        Dim v3 As New clsFileInfo
        ReDim v3.FileInfoData.pageData(0)
        v3.FileInfoData.pageData(0).pageName = "Old"
        ReDim v3.FileInfoData.pageData(0).fileData(1)
        For i As Integer = 0 To 1
            ' The strings are the screen labels for sheet name, address and whole range; after
            ' opening, the test expects eAreaType.sheetName, eRangeType.address and
            ' eRangeType.all.
            v3.FileInfoData.pageData(0).fileData(i) = New structFrmDifInfoFile With {.fileName = a, .areaType = "シート名", .areaName = "Data", .rangeType = If(i = 0, "アドレス", "全範囲"),
                .rangeStr = New rangeStr With {.startStr = "A1", .endStr = "B2"}}
        Next
        Dim edf As String = Path.GetTempFileName()
        ' Written with the same serializer the app reads with, so the file has clsFileInfo's V3
        ' layout.
        clsXml.Write(v3, edf)
        Dim texts As New List(Of String)
        ' The timer closes the one message shown on opening, checked at the end against
        ' msg_UpdateV3Project.
        Using child As New FrmMainChild, answer As Timer = Answering(texts)
            child.OpenProject(edf)
            Dim back As structChildDataV4 = child.GetData()
            Assert.Equal("Old", back.pageData(0).pageName)
            Assert.Equal({eRangeType.address, eRangeType.all}, back.pageData(0).fileData.Select(Function(f) f.rangeType).ToArray())
            Assert.Equal(eAreaType.sheetName, back.pageData(0).fileData(1).areaType)
            Assert.Equal("B2", back.pageData(0).fileData(0).rangeStr.endStr)
            Assert.Equal(eFileStatus.updateFile, child.fileStatus)
        End Using
        Assert.Equal({Res("msg_UpdateV3Project")}, texts)
    End Sub

    ' フォルダ比較：同じ・違う・片方だけに分け、片方だけの行（日付・サイズが空）があってもどの列でも並べ替えられる
    <Fact>
    Public Sub FolderList_ClassifiesAndSortsEveryColumn()
        Dim root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim d1 As String = Directory.CreateDirectory(Path.Combine(root, "1")).FullName
        Dim d2 As String = Directory.CreateDirectory(Path.Combine(root, "2")).FullName
        File.WriteAllText(Path.Combine(d1, "same.xlsx"), "x")
        File.WriteAllText(Path.Combine(d2, "same.xlsx"), "x")
        File.WriteAllText(Path.Combine(d1, "diff.xlsx"), "x")
        ' diff.xlsx differs in size, 1 byte against 2.
        File.WriteAllText(Path.Combine(d2, "diff.xlsx"), "yy")
        File.WriteAllText(Path.Combine(d1, "only1.xlsx"), "x")
        File.WriteAllText(Path.Combine(d2, "only2.xlsx"), "x")
        ' deep.xlsx exists only under d2's sub folder and is listed because SubFolder is True.
        File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(d2, "sub")).FullName, "deep.xlsx"), "x")
        Using frm As New FrmMainChildFolder With {.Filter = "*.xlsx", .SubFolder = True}
            frm.SetDiffData(New ToolStripProgressBar, False, d1 & "\", d2 & "\")
            ' Maps each file name to sub-item 2, the classification text compared below.
            Dim kinds As Dictionary(Of String, String) = frm.ListView1.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text, Function(i) i.SubItems(2).Text)
            Assert.Equal(Res("const_FileSame"), kinds("same.xlsx"))
            Assert.Equal(Res("const_FileDifferent"), kinds("diff.xlsx"))
            Assert.Equal(Res("const_File1Only"), kinds("only1.xlsx"))
            Assert.Equal(Res("const_File2Only"), kinds("only2.xlsx"))
            ' 下位フォルダの行は根からの相対の場所
            Assert.Equal(".\sub\", frm.ListView1.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "deep.xlsx").SubItems(1).Text)
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' The Load handler is called directly because the form is never shown.
            GetType(FrmMainChildFolder).GetMethod("FrmMainChildFolder_Load", flags).Invoke(frm, {frm, EventArgs.Empty})
            ' Reading Handle creates the window, which the sort needs.
            Assert.NotEqual(IntPtr.Zero, frm.ListView1.Handle) ' ListView は窓ができてから並べ替える
            Dim click As Reflection.MethodInfo = GetType(FrmMainChildFolder).GetMethod("ListView1_ColumnClick", flags)
            ' Clicking from column 7 down to 0 makes column 0, the file name, the last sort.
            For col As Integer = 7 To 0 Step -1
                click.Invoke(frm, {frm.ListView1, New ColumnClickEventArgs(col)})
            Next
            ' 最後はファイル名（昇順）。サイズ(2)の列（7）ではファイル 2 のない only1 が 0 として先頭
            Assert.Equal("deep.xlsx", frm.ListView1.Items(0).Text)
            ' Column 7 was clicked first in the loop, so this click does not repeat the last one.
            click.Invoke(frm, {frm.ListView1, New ColumnClickEventArgs(7)})
            Assert.Equal("only1.xlsx", frm.ListView1.Items(0).Text)
        End Using
        ' 重なるパターンに合うファイルも 1 行だけ
        Using frm As New FrmMainChildFolder With {.Filter = "*.xlsx;*.xls*"}
            frm.SetDiffData(New ToolStripProgressBar, False, d1 & "\", d2 & "\")
            ' Four rows: same, diff, only1 and only2; without SubFolder set, deep.xlsx under sub
            ' is not listed.
            Assert.Equal(4, frm.ListView1.Items.Count)
        End Using
    End Sub

    ' 一括比較の一覧は 1 行 1 ファイル（Mono の TextBox の改行は LF だけ）：行数が違えば実行できない
    <Fact>
    Public Sub BatchLists_CountLinesEndingInLf()
        Using frm As New FrmBatchDiff
            ' List 1 has two lines split by LF alone and list 2 has one, so the counts differ and
            ' the button stays disabled.
            frm.txtFileList1.Text = "a.xlsx" & vbLf & "b.xlsx"
            frm.txtFileList2.Text = "c.xlsx"
            Assert.False(frm.cmdDiff.Enabled)
            ' With CRLF the second list also counts two lines, matching the first, so the button
            ' is enabled.
            frm.txtFileList2.Text = "c.xlsx" & vbCrLf & "d.xlsx"
            Assert.True(frm.cmdDiff.Enabled)
        End Using
    End Sub

    ' オプションセット：新規・コピー・名前の変更・エクスポート・削除（コピーはファイルに書いた設定を引き継ぐ）
    <Fact>
    Public Sub OptionSets_CreateCopyRenameExportDelete()
        Dim list As clsOptionList = clsOptionList.GetInstance()
        ' An eight-character random suffix keeps the set names distinct across runs.
        Dim name As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Assert.True(list.CreateOption(name))
        ' The setting is saved before the copy; the export read back below shows it survived both
        ' the copy and the rename.
        list.Dic(name).Pdf_SameSheet = eSameSheet.onlyMergeCell
        list.AllOptionWrite()
        Assert.True(list.CopyOption(name, name & "c"))
        ' 標準オプションの名前（ファイルは option.xml）からもコピーできる
        Assert.True(list.CopyOption(Res("file_OptionStandard"), name & "s") And list.DeleteOption(name & "s"))
        Assert.True(list.RenameOption(name & "c", name & "r"))
        Assert.False(list.Dic.ContainsKey(name & "c"))
        Dim exported As String = Path.GetTempFileName()
        Assert.True(list.ExportOption(name & "r", exported))
        Dim back As New clsOption
        clsXml.Read(back, exported)
        Assert.Equal(CInt(eSameSheet.onlyMergeCell), back.Pdf_SameSheet)
        ' The file path is taken before the delete so its absence can be checked afterwards.
        Dim file As String = list.Dic(name & "r").OptionFileName
        ' And runs both deletes, removing the original set and the renamed copy.
        Assert.True(list.DeleteOption(name) And list.DeleteOption(name & "r"))
        Assert.False(IO.File.Exists(file))
    End Sub

    ' 登録画面：形の崩れた製品 ID はコードのメッセージで断られ、画面は閉じず、何も保存されない
    <Fact>
    Public Sub UserEntry_RefusesMalformedIdWithItsMessage()
        Dim texts As New List(Of String)
        Using frm As New FrmUserEntry, answer As Timer = Answering(texts)
            ' The ID contains "#", so OK shows msg_LicenseInvalid.
            frm.txtPid.Text = "ab#12"
            frm.txtKey1.Text = "ABCD"
            ' The form must be shown for Visible to tell whether OK closed it.
            frm.Show()
            ' PerformClick runs the OK handler at once; the timer closes the message box it
            ' raises.
            frm.OK_Button.PerformClick()
            Assert.True(frm.Visible)
        End Using
        Assert.Equal({Res("msg_LicenseInvalid")}, texts)
        ' My.MySettings is reached by reflection on the app assembly; ProductEntry still False
        ' shows nothing was saved.
        Dim t As Type = GetType(clsLicense).Assembly.GetType("My.MySettings")
        Assert.False(CBool(t.GetProperty("ProductEntry").GetValue(t.GetProperty("Default").GetValue(Nothing))))
    End Sub

End Class
