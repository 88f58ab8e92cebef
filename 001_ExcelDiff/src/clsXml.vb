Imports System.Xml.Serialization

Namespace ExcelDiff
    ''' <summary>XML ファイルへの保存・読み込み（XmlSerializer）</summary>
    Public Class clsXml

        ''' <summary>fileName を obj の型で読み込み、obj を読み込んだものに置き換える</summary>
        Public Shared Sub Read(ByRef obj As Object, ByVal fileName As String)
            ' The serializer is built from the runtime type of the object passed in, so obj must
            ' be a non-Nothing instance of the expected class.
            Dim serializer As New XmlSerializer(obj.GetType())
            Using fs As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
                ' The caller's variable is replaced by the new object; the instance passed in only
                ' supplied its type.
                obj = serializer.Deserialize(fs)
            End Using
        End Sub

        ''' <summary>obj を fileName に保存する</summary>
        Public Shared Sub Write(ByVal obj As Object, ByVal fileName As String)
            Dim serializer As New XmlSerializer(obj.GetType())
            ' FileMode.Create truncates an existing file, so each write replaces the whole
            ' content.
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                serializer.Serialize(fs, obj)
            End Using
        End Sub

    End Class
End Namespace
