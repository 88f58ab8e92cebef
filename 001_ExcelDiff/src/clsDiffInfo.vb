' Plain data holders for one compared area: the file, the area's kind and name, how its range is
' given, the range's start and end text, and title-row and title-column settings. No member runs
' logic or checks a value. Each property only stores and returns its backing field, so callers
' fill these objects and read them back in any order.
Namespace ExcelDiff
Public Class clsDiffInfo

    Private m_FileName As String
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
        End Set
    End Property

    Private m_AreaType As eAreaType
    Public Property AreaType() As eAreaType
        Get
            Return m_AreaType
        End Get
        Set(ByVal value As eAreaType)
            m_AreaType = value
        End Set
    End Property

    Private m_AreaName As String
    Public Property AreaName() As String
        Get
            Return m_AreaName
        End Get
        Set(ByVal value As String)
            m_AreaName = value
        End Set
    End Property

    Private m_RangeType As eRangeType
    Public Property RangeType() As eRangeType
        Get
            Return m_RangeType
        End Get
        Set(ByVal value As eRangeType)
            m_RangeType = value
        End Set
    End Property

    ''' <summary>
    ''' There is no constructor, so RangeStart, TitleRow and TitleCol stay Nothing until a caller
    ''' assigns an object. Readers must expect Nothing.
    ''' </summary>
    Private m_RangeStart As clsRangeStartEnd
    Public Property RangeStart() As clsRangeStartEnd
        Get
            Return m_RangeStart
        End Get
        Set(ByVal value As clsRangeStartEnd)
            m_RangeStart = value
        End Set
    End Property

    Private m_TitleRow As clsTitle
    Public Property TitleRow() As clsTitle
        Get
            Return m_TitleRow
        End Get
        Set(ByVal value As clsTitle)
            m_TitleRow = value
        End Set
    End Property

    Private m_TitleCol As clsTitle
    Public Property TitleCol() As clsTitle
        Get
            Return m_TitleCol
        End Get
        Set(ByVal value As clsTitle)
            m_TitleCol = value
        End Set
    End Property

End Class

''' <summary>
''' Pairs an on/off setting with its values, which are kept as one string. Nothing here splits or
''' checks that string.
''' </summary>
Public Class clsTitle
    Private m_Enable As Boolean
    Public Property Enable() As String
        Get
            Return m_Enable
        End Get
        Set(ByVal value As String)
            m_Enable = value
        End Set
    End Property

    Private m_Values As String
    Public Property Values() As String
        Get
            Return m_Values
        End Get
        Set(ByVal value As String)
            m_Values = value
        End Set
    End Property
End Class

''' <summary>
''' Both ends are kept as raw strings. Nothing here checks that both are set or that the start comes
''' before the end.
''' </summary>
Public Class clsRangeStartEnd
    Private m_StartStr As String
    Public Property StartStr() As String
        Get
            Return m_StartStr
        End Get
        Set(ByVal value As String)
            m_StartStr = value
        End Set
    End Property

    Private m_EndStr As String
    Public Property EndStr() As String
        Get
            Return m_EndStr
        End Get
        Set(ByVal value As String)
            m_EndStr = value
        End Set
    End Property
End Class

End Namespace
