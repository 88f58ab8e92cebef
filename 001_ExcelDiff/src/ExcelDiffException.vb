Namespace ExcelDiff
''' <summary>
''' Root of every exception type in this file. A handler that catches ExcelDiffException receives
''' any of the subclasses below and can read replaceStr and userErrorFlag from it without knowing
''' the exact type.
''' </summary>
<Reflection.Obfuscation(Exclude:=True, ApplyToMembers:=True)> _
Public Class ExcelDiffException
    Inherits ApplicationException

    ''' <summary>
    ''' Strings meant for substitution into the message. The array is stored by reference, not
    ''' copied, and may be Nothing.
    ''' </summary>
    Public replaceStr() As String
    ''' <summary>
    ''' Defaults to True for every subclass, because no constructor sets it.
    ''' </summary>
    Public userErrorFlag As Boolean = True

    ''' <summary>
    ''' Every subclass below forwards to this constructor and adds no members. The exception type is
    ''' the only thing that tells them apart.
    ''' </summary>
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        ' 基本コンストラクタの呼び出し
        MyBase.New(myMessage)
        ' 置換文字列をセット
        replaceStr = myReplaceStr
    End Sub
End Class


Public Class fileNotExistException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        ' The String() argument matches the base ParamArray directly, so the array is passed on as
        ' it is rather than wrapped as one element. A call with no extra strings yields an empty
        ' array, not Nothing.
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class pluralRangeException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class sheetDiffException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

''' <summary>
''' This is the only subclass with a second, parameterless constructor, so it can be thrown with no
''' message text at all.
''' </summary>
Public Class rangeCancelException
    Inherits ExcelDiffException
    Public Sub New()
        ' The explicit Nothing is taken as the ParamArray array itself, so replaceStr ends up
        ' Nothing here rather than an empty array. Code that reads replaceStr must allow for both
        ' cases.
        MyBase.New("", Nothing)
    End Sub
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class wizardCancelException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class AreaNotExistException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class rangeStartNotExistException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class rangeEndNotExistException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class rangeNotExistException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        ' The message reaches ApplicationException unchanged, so Message returns the raw text.
        ' Nothing in these constructors substitutes replaceStr into it.
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class titleRowRangeOutException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class titleColumnRangeOutException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class selectRangeIllegalException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class titleRowIllegalException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class titleColumnIllegalException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

''' <summary>
''' The name lacks the Exception suffix, but the class still derives from ExcelDiffException. It
''' carries the same two fields and is caught by a handler for the base type.
''' </summary>
Public Class initDatNotExists
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class noRangeException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class beforeVerFileException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class diffAbortException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

''' <summary>
''' Like its siblings, this type adds no data of its own. A caller that needs to tell it apart from
''' the others must test the exception type, for example with a separate Catch clause or TypeOf.
''' </summary>
Public Class tooBigException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

Public Class lockVbaException
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

''' <summary>
''' The name is used as it stands. Like initDatNotExists, it lacks the usual suffix, yet it behaves
''' exactly as every other subclass here does.
''' </summary>
Public Class notInstallBasp
    Inherits ExcelDiffException
    Public Sub New(ByVal myMessage As String, ByVal ParamArray myReplaceStr() As String)
        ' This is the last forwarding constructor. userErrorFlag is not passed in, so this
        ' exception also reports True unless a caller changes the public field after construction.
        MyBase.New(myMessage, myReplaceStr)
    End Sub
End Class

End Namespace
