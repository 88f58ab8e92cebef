' Reads and clears per-user license and machine values stored through the Visual Basic SaveSetting
' and GetSetting registry area, under a fixed application name and the "main" section. Each
' eSubKey member becomes a value name through its LabeledEnum label, so the enum is the key list
' every accessor uses. The public properties turn the stored strings into a PC name or a
' registered flag.
Imports ExcelDiff
Namespace ExcelDiff
    ''' <summary>レジストリークラス</summary>
    Public Class clsReg
        ''' <summary>
        ''' Application name passed to every registry call; changing it would leave previously
        ''' stored values unreachable.
        ''' </summary>
        Private Const CONST_APL_NAME = "5567-9984-AW9T"
        Private Const REG_ROOT_MAIN = "main"

        ''' <summary>
        ''' Exact text a license value must hold. Any other text, including the empty default, reads
        ''' as not registered.
        ''' </summary>
        Private Const CORRECT_CHECK = "OK"

        ''' <summary>プロダクトID</summary>
        Public ReadOnly Property ProductId() As String
            Get
                Return getReg(eSubKey.productId)
            End Get
        End Property

        ''' <summary>PC名</summary>
        Public ReadOnly Property PcName() As String
            Get
                ' An empty value falls back to "TrialPC". getReg also returns empty when nothing
                ' is stored.
                Dim s As String = getReg(eSubKey.pcName)
                If s = "" Then
                    Return "TrialPC"
                End If

                Return s
            End Get
        End Property
        ''' <summary>ライセンス認証V2</summary>
        Public ReadOnly Property ProductEntryV2() As Boolean
            Get
                Dim str As String = getReg(eSubKey.productEntryV2)
                If str = CORRECT_CHECK Then
                    Return True
                End If
                Return False
            End Get
        End Property
        ''' <summary>ライセンス認証V3</summary>
        Public ReadOnly Property ProductEntryV3() As Boolean
            Get
                ' V3 reads its own value name, "correct3", so a stored V2 result does not count as
                ' V3 registration.
                Dim str As String = getReg(eSubKey.productEntryV3)
                If str = CORRECT_CHECK Then
                    Return True
                End If
                Return False
            End Get
        End Property
        ''' <summary>レジストリー情報の削除</summary>
        ''' <param name="subName">サブキー名</param>
        Public Sub DeleteReg(ByVal subName As eSubKey)
            Dim s As String = LabeledEnumAttribute.GetLabel(subName)
            Try
                ' Errors, such as deleting a value that is not there, are swallowed, so deleting
                ' an absent entry does nothing.
                DeleteSetting(CONST_APL_NAME, REG_ROOT_MAIN, s)
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>レジストリー情報の書き込み</summary>
        ''' <param name="subName">サブキー名</param>
        ''' <param name="setString">書き込む文字列</param>
        Private Sub setReg(ByVal subName As eSubKey, ByVal setString As String)
            Dim s As String = LabeledEnumAttribute.GetLabel(subName)
            ' Writes under the same label that getReg reads, so a stored value comes back through
            ' the matching property.
            SaveSetting(CONST_APL_NAME, REG_ROOT_MAIN, s, setString)
        End Sub
        ''' <summary>レジストリー情報の読み込み</summary>
        ''' <param name="subName">サブキー名</param>
        Private Function getReg(ByVal subName As eSubKey) As String
            Dim retString As String
            Dim s As String = LabeledEnumAttribute.GetLabel(subName)
            ' With the "" default, a missing value and an empty stored value look the same to
            ' callers.
            retString = GetSetting(CONST_APL_NAME, REG_ROOT_MAIN, s, "") '初期値は空文字
            Return retString
        End Function

        ''' <summary>サブキー</summary>
        Public Enum eSubKey
            ''' <summary>プロダクトID</summary>
            <LabeledEnum("pid")> productId
            ''' <summary>PC名</summary>
            <LabeledEnum("pcn")> pcName
            ''' <summary>ライセンス認証V2</summary>
            <LabeledEnum("correct")> productEntryV2
            ''' <summary>ライセンス認証V3</summary>
            <LabeledEnum("correct3")> productEntryV3
            ''' <summary>インストール日(V3でno support30.に対応)</summary>
            <LabeledEnum("instDate3")> installDateV3
        End Enum

    End Class
End Namespace
