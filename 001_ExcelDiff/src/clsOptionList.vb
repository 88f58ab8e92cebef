' Keeps the saved option profiles as XML files in the user's application-data folder and mirrors
' them in Dic, keyed by profile name. One shared instance is created when the class is first used.
' Its constructor makes sure the folder and the standard file exist, then Update loads every XML
' file. CreateOption, CopyOption, RenameOption and DeleteOption change the file and the dictionary
' together, and the first three run checkFileName before touching the disk. Setting
' CurrentItemName selects the profile that CurrentObjOption hands to other code, such as the batch
' diff in clsUtl.
Namespace ExcelDiff
    ''' <summary>オプション一覧管理クラス</summary>
    Public Class clsOptionList
        ''' <summary>
        ''' Maps a display name to its loaded option. The standard file is keyed by
        ''' My.Resources.file_OptionStandard rather than its base name, so for that one entry the
        ''' key and the file name differ.
        ''' </summary>
        Public Dic As New Dictionary(Of String, clsOption)

        ''' <summary>
        ''' Folder path with a trailing backslash, so file paths are built by joining folder, name
        ''' and ".xml".
        ''' </summary>
        Private optionFolder As String
        ''' <summary>
        ''' Base name of the standard option file on disk; Update lists it under the resource
        ''' display name instead.
        ''' </summary>
        Private Const cStdFileName = "option"
        Private mCurrentItemName As String
        ''' <summary>
        ''' Cached result of looking up the current name in Dic; it keeps the same object until
        ''' CurrentItemName is set again, even if Dic changes in between.
        ''' </summary>
        Private mCurrentObjOption As clsOption
        '★シングルトン化
        Private Shared _objOptionList As New clsOptionList() 'インスタンスの生成
        Public Property CurrentItemName() As String
            Get
                Return mCurrentItemName
            End Get
            Set(ByVal value As String)
                mCurrentItemName = value
                ' A name that is not a key in Dic makes Dictionary.Item throw
                ' KeyNotFoundException, and by then mCurrentItemName has already been changed.
                mCurrentObjOption = Dic.Item(mCurrentItemName)
            End Set
        End Property
        Public ReadOnly Property CurrentObjOption() As clsOption
            Get
                Return mCurrentObjOption
            End Get
        End Property

        ''' <summary>
        ''' The only way to reach the instance, because New is private.
        ''' </summary>
        Public Shared Function GetInstance() As clsOptionList
            Return _objOptionList
        End Function

        ''' <summary>オプションの新規作成(start)</summary>
        ''' <param name="itemName">オプション名</param>
        Public Function CreateOption(ByVal itemName As String) As Boolean
            Dim retBool As Boolean = False

            ' A rejected name returns False without writing anything; checkFileName has already
            ' shown the message box.
            If checkFileName(itemName) = False Then
                Exit Function
            End If

            Dim objOption As New clsOption()
            ' The file is written before the dictionary entry is added, so a listed name always
            ' has a file behind it.
            objOption.Write(optionFolder & itemName & ".xml")
            Dic.Add(itemName, objOption)
            retBool = True
            Return retBool
        End Function
        ''' <summary>オプションの新規作成(end)</summary>

        ''' <summary>オプションの削除(start)</summary>
        ''' <param name="itemName">オプション名</param>
        Public Function DeleteOption(ByVal itemName As String) As Boolean
            Dim retBool As Boolean = False

            ' An unknown name counts as already deleted and returns True.
            If Dic.ContainsKey(itemName) = False Then
                Return True
            End If

            ' The standard profile is keyed by this resource name, so this check blocks its
            ' deletion; the function then returns False.
            If itemName = My.Resources.file_OptionStandard Then
                MsgBox(clsMsg.GetErrText(My.Resources.msg_CanNotDelete, itemName), MsgBoxStyle.Exclamation)
                Exit Function
            End If

            Dim filename As String
            ' For other profiles the key equals the file's base name: "work" maps to optionFolder
            ' & "work.xml".
            filename = optionFolder & itemName & ".xml"
            If My.Computer.FileSystem.FileExists(filename) Then
                My.Computer.FileSystem.DeleteFile(filename)
            End If

            ' The dictionary entry is removed even when no file was found.
            Dic.Remove(itemName)

            retBool = True
            Return retBool
        End Function
        ''' <summary>オプションの削除(end)</summary>

        ''' <summary>オプションのコピー(start)</summary>
        ''' <param name="fromItemName">コピー元オプション名</param>
        ''' <param name="toItemName">コピー先オプション名</param>
        Public Function CopyOption(ByVal fromItemName As String, ByVal toItemName As String) As Boolean
            Dim retBool As Boolean = False

            If checkFileName(toItemName) = False Then
                Exit Function
            End If

            ' The source is re-read from its own file through read, so the copy is a new object,
            ' separate from the source entry. An unknown fromItemName throws from Dic.Item.
            Dim objOption As clsOption = read(Dic.Item(fromItemName).OptionFileName)
            objOption.Write(optionFolder & toItemName & ".xml")
            Dic.Add(toItemName, objOption)

            retBool = True
            Return retBool
        End Function
        ''' <summary>オプションのコピー(end)</summary>

        ''' <summary>オプション名の変更(start)</summary>
        ''' <param name="orgItemName">変更前オプション名</param>
        ''' <param name="toItemName">変更後オプション名</param>
        Public Function RenameOption(ByVal orgItemName As String, ByVal toItemName As String) As Boolean
            Dim retBool As Boolean = True

            If checkFileName(toItemName) = False Then
                Return False
            End If

            ' The file is renamed on disk first; if the VB Rename call throws, Dic is left
            ' unchanged.
            Rename(optionFolder & orgItemName & ".xml", optionFolder & toItemName & ".xml")

            Dic.Remove(orgItemName)

            ' Re-reading from the new path gives the entry an OptionFileName that points at the
            ' renamed file.
            Dim objOption As clsOption = read(optionFolder & toItemName & ".xml")
            Dic.Add(toItemName, objOption)
            Return retBool
        End Function
        ''' <summary>オプション名の変更(end)</summary>

        ''' <summary>オプションのエクスポート(start)</summary>
        ''' <param name="itemName">オプション名</param>
        ''' <param name="filename">ファイル名</param>
        Public Function ExportOption(ByVal itemName As String, ByVal filename As String) As Boolean
            Dim retBool As Boolean = True
            ' Copies the profile's XML byte for byte and overwrites any existing file at filename;
            ' exceptions from File.Copy reach the caller.
            System.IO.File.Copy(optionFolder & itemName & ".xml", filename, True)
            Return retBool
        End Function
        ''' <summary>オプションのエクスポート(end)</summary>

        Private Function checkFileName(ByVal optionFilename As String) As Boolean
            Dim retBool As Boolean = False

            Dim name As String
            '予約語チェック
            If optionFilename = My.Resources.file_OptionStandard Then
                ' The standard profile's display name is reserved and cannot be used for a new or
                ' renamed profile.
                MsgBox(clsMsg.GetErrText(My.Resources.msg_reservedName, optionFilename), MsgBoxStyle.Exclamation)
                Exit Function
            End If

            '重複チェック
            For Each ofile As String In My.Computer.FileSystem.GetFiles(optionFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.xml")
                ' Compares against the files on disk, not against Dic, and ignores case, so "Work"
                ' is rejected when "work.xml" already exists.
                name = System.IO.Path.GetFileNameWithoutExtension(ofile)
                If String.Equals(name, optionFilename, StringComparison.OrdinalIgnoreCase) Then
                    MsgBox(My.Resources.msg_sameName, MsgBoxStyle.Exclamation)
                    Exit Function
                End If

            Next

            '使用禁止文字チェック
            Dim InvStr() As String
            ' Characters Windows forbids in file names; Chr(34) is the double quote.
            InvStr = New String() {"\", "/", ":", "*", "?", Chr(34), "<", ">", "|"}
            Dim cnt As Integer
            For cnt = 0 To UBound(InvStr)
                ' InStr returns a 1-based position, and any nonzero value counts as True. One
                ' occurrence anywhere rejects the name, and the message names the first forbidden
                ' character found in this list's order.
                If InStr(optionFilename, InvStr(cnt)) Then
                    MsgBox(clsMsg.GetErrText(My.Resources.msg_invalidCharacter, InvStr(cnt)), MsgBoxStyle.Exclamation)
                    Exit Function
                End If
            Next

            retBool = True
            Return retBool
        End Function
        Private Function read(ByVal fileName As String) As clsOption
            Dim objOption As New clsOption()
            clsXml.Read(objOption, fileName)
            ' Stores the source path on the object, so AllOptionWrite and CopyOption can find the
            ' file again.
            objOption.OptionFileName = fileName
            Return objOption
        End Function

        ''' <summary>
        ''' Writes each loaded option back to the path held in its OptionFileName.
        ''' </summary>
        Public Sub AllOptionWrite()
            For Each objOption As clsOption In Dic.Values
                objOption.Write(objOption.OptionFileName)
            Next

        End Sub
        Private Sub New()
            optionFolder = My.Application.UserAppDataPath() & "\"
            If My.Computer.FileSystem.DirectoryExists(optionFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(optionFolder)
            End If
            ' On first run this writes a new clsOption with its defaults, so Update always finds
            ' the standard entry.
            If My.Computer.FileSystem.FileExists(optionFolder & cStdFileName & ".xml") = False Then
                Dim objOption As New clsOption()
                objOption.Write(optionFolder & cStdFileName & ".xml")
            End If

            Update()
        End Sub

        ''' <summary> オプション一覧をアップデートする </summary>
        Private Sub Update()
            ' Clearing first lets Update reload without Dic.Add failing on duplicate keys.
            Dic.Clear()

            Dim name As String
            Dim objOption As clsOption
            For Each ofile As String In My.Computer.FileSystem.GetFiles(optionFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.xml")
                name = System.IO.Path.GetFileNameWithoutExtension(ofile)
                If name = My.Application.Info.AssemblyName Then
                    Continue For ' フレームワーク由来の設定ファイルは読み飛ばす
                End If
                ' The standard file is listed under its display name, which is why DeleteOption
                ' and checkFileName compare names with the resource string.
                If name = cStdFileName Then
                    name = My.Resources.file_OptionStandard
                End If
                objOption = read(ofile)

                Dic.Add(name, objOption)
            Next
        End Sub

    End Class
End Namespace
