' Runs a macro kept in a separate workbook against the workbook currently active in the shared
' excelApl instance, and maps integer type codes to export file extensions. extMacroExe records
' the active workbook's name first, opens the macro workbook only when no workbook of that file
' name is loaded, calls the macro through excelApl.run, closes only a workbook it opened itself,
' and reactivates the recorded workbook at the end.
Option Explicit On

Imports System.Runtime.Serialization.Formatters.Binary
Imports ADODB


Namespace ExcelDiff
Partial Public Class clsExcel

    ''=======================================================
    ''メソッド    ：extMacroExe
    ''機能概要    ：マクロを実行する
    ''第１引数    ：マクロファイル名(フルパス)
    ''第２引数    ：マクロ名
    ''第３引数～  ：引数（省略可）
    ''返り値      ：マクロの戻り値
    ''機能説明    ： 
    ''備考        ：
    ''=======================================================
    Public Function extMacroExe(ByVal macroFileName As String _
                              , ByVal macroName As String _
                              , Optional ByVal arg1 As Object = Nothing _
                              , Optional ByVal arg2 As Object = Nothing _
                              , Optional ByVal arg3 As Object = Nothing _
                              , Optional ByVal arg4 As Object = Nothing _
                              , Optional ByVal arg5 As Object = Nothing _
                              , Optional ByVal arg6 As Object = Nothing _
                              , Optional ByVal arg7 As Object = Nothing _
                              , Optional ByVal arg8 As Object = Nothing _
                              , Optional ByVal arg9 As Object = Nothing _
                              , Optional ByVal arg10 As Object = Nothing) As Object

        ' True when this call must open the macro workbook and later close it; False when the same
        ' file is already loaded.
        Dim isMacro As Boolean

        '処理対象ブックの名前の取得
        Dim prevWorkbookFullName As String = CStr(excelApl.ActiveWorkbook.Name)

        '実行するマクロブックの名前（ファイル名）の取得
        Dim macBookName As String = My.Computer.FileSystem.GetName(macroFileName)

        'マクロファイルの有無を確認する
        If Not (My.Computer.FileSystem.FileExists(macroFileName)) Then
            ' A missing file returns Nothing without touching Excel.
            Exit Function
        End If

        isMacro = True

        '対象マクロをチェックする
        For Each chkVBC As Object In excelApl.Workbooks
            ' Excel cannot hold two open workbooks with the same file name, so a name match
            ' decides whether the given file can be opened; the path check below ignores case, so
            ' "C:\A\M.xlsm" and "c:\a\m.xlsm" count as the same file.
            If chkVBC.Name = macBookName Then

                'リソース上に同一名のマクロファイルが存在する時
                'フルパスもチェックする
                If DirectCast(chkVBC.FullName, String).ToLower = macroFileName.ToLower Then

                    'フルパスまで同じ場合はマクロを開かず通過させる
                    isMacro = False
                    Exit For

                Else
                    ' Same name but a different path: the user is warned and the function returns
                    ' Nothing without running the macro.
                    MsgBox(My.Resources.msg_ExecMacroSameFile, MsgBoxStyle.Exclamation)
                    Exit Function
                End If

            End If
        Next


        If isMacro Then
            '実行するマクロが開かれていない時にはマクロを開き、
            '処理対象ブックをアクティブにする
            excelApl.Workbooks.Open(macroFileName)
            ' Opening the macro workbook makes it active, so the target workbook is reactivated
            ' before the macro runs against it.
            excelApl.Workbooks(prevWorkbookFullName).Activate()
        End If

        '引数は２つまで渡す
        If arg2 Is Nothing Then
            ' Qualifying the macro with its workbook name, e.g. "Tools.xlsm!Main", keeps a
            ' same-named macro in another open workbook from being run.
            extMacroExe = excelApl.run(macBookName & "!" & macroName, arg1)
        Else
            extMacroExe = excelApl.run(macBookName & "!" & macroName, arg1, arg2)
        End If

        If isMacro Then
            ' Only a workbook opened by this call is closed; one the user already had open stays
            ' open.
            excelApl.Workbooks(macBookName).Close()
        End If

        '処理対象ブックをアクティブにする
        excelApl.Workbooks(prevWorkbookFullName).Activate()

    End Function


    '=======================================================
    '関数名    ：mstrGetExpName
    '機能      ：ファイルタイプから出力するファイルの拡張子を戻す
    '返り値    ：出力するファイルの拡張子
    '機能説明  ：
    '備考      ：
    '=======================================================
    Private Function mstrGetExpName(ByVal pintType As Integer) As String


        ' Codes 2 and 100 both give "cls"; any code not listed, including 0, falls through to
        ' "txt".
        Select Case pintType
            Case 1
                mstrGetExpName = "bas"

            Case 2
                mstrGetExpName = "cls"

            Case 3
                mstrGetExpName = "frm"

            Case 11
                mstrGetExpName = "act"

            Case 100
                mstrGetExpName = "cls"

            Case Else
                mstrGetExpName = "txt"


        End Select


    End Function

End Class
End Namespace
