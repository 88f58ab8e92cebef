Namespace ExcelDiff
    ''' <summary>列挙値に付ける名前（レジストリの値の名前など）</summary>
    <AttributeUsage(AttributeTargets.Field)>
    Public Class LabeledEnumAttribute
        Inherits Attribute

        Public ReadOnly Label As String

        Public Sub New(ByVal label As String)
            Me.Label = label
        End Sub

        ''' <summary>value に付いた名前。付いていなければ列挙値の名前</summary>
        Public Shared Function GetLabel(ByVal value As [Enum]) As String
            Dim name As String = value.ToString()
            ' ToString gives the member name and GetField looks it up. A value that matches no
            ' single member, such as a bare number or a comma-joined flag list, has no field, so
            ' that text is returned as it stands.
            Dim field As Reflection.FieldInfo = value.GetType().GetField(name)
            Dim attr As LabeledEnumAttribute = Nothing
            If field IsNot Nothing Then
                attr = CType(Attribute.GetCustomAttribute(field, GetType(LabeledEnumAttribute)), LabeledEnumAttribute)
            End If
            ' A member without the attribute also falls back to its own name.
            If attr Is Nothing Then Return name
            Return attr.Label
        End Function

    End Class
End Namespace
