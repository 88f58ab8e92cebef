' Orders ListView rows by the text of one column, read as text, a whole number or a date, through
' the IComparer interface a ListView uses for sorting. Column, Order and Mode hold the sort state.
' Setting Column to the column already in use flips the direction, so repeated clicks on one
' header toggle it. An optional per-column mode array, set through ColumnModes, overrides Mode
' inside Compare, and Order sets the final sign.
Option Explicit On
Option Strict On
Namespace ExcelDiff
Public Class clsListViewItemComparer
    Implements System.Collections.IComparer
    Private _column As Integer
    Private _order As SortOrder
    Private _mode As ComparerMode
    ''' <summary>
    ''' Indexed by column number; when it covers the current column, its entry replaces _mode on
    ''' each Compare.
    ''' </summary>
    Private _columnModes() As ComparerMode

    ''' <summary>
    ''' 比較する列番号
    ''' </summary>
    Public Property Column() As Integer
        Get
            Return _column
        End Get
        Set(ByVal Value As Integer)
            '同じ列が指定された時は、昇順と降順を切り替える
            If _column = Value Then
                If _order = Windows.Forms.SortOrder.Ascending Then
                    _order = Windows.Forms.SortOrder.Descending
                ElseIf _order = Windows.Forms.SortOrder.Descending Then
                    _order = Windows.Forms.SortOrder.Ascending
                End If
            End If
            _column = Value
        End Set
    End Property

    ''' <summary>
    ''' 並び替えの種類
    ''' </summary>
    Public Property Order() As SortOrder
        Get
            Return _order
        End Get
        Set(ByVal Value As SortOrder)
            _order = Value
        End Set
    End Property

    ''' <summary>
    ''' 並び替えのモード
    ''' </summary>
    Public Property Mode() As ComparerMode
        Get
            Return _mode
        End Get
        Set(ByVal Value As ComparerMode)
            _mode = Value
        End Set
    End Property

    ''' <summary>
    ''' 列ごとの並び替えのモード
    ''' </summary>
    Public WriteOnly Property ColumnModes() As ComparerMode()
        Set(ByVal value As ComparerMode())
            _columnModes = value
        End Set
    End Property

    ''' <summary>
    ''' ListViewItemComparerクラスのコンストラクタ
    ''' </summary>
    ''' <param name="col">比較する列番号</param>
    ''' <param name="ord">並び替えの順序</param>
    ''' <param name="cmod">並び替えのモード</param>
    Public Sub New(ByVal col As Integer, ByVal ord As SortOrder, ByVal cmod As ComparerMode)
        _column = col
        _order = ord
        _mode = cmod
    End Sub

    ''' <summary>
    ''' ListViewItemComparerクラスのコンストラクタ
    ''' </summary>
    ''' <remarks>モードは文字列で、列は０、順序は昇順とする</remarks>
    Public Sub New()
        _column = 0
        _order = Windows.Forms.SortOrder.Ascending
        _mode = ComparerMode.String
    End Sub

    ''' <summary>
    ''' xとyを比較するときに呼び出される
    ''' 名前や時刻の大小を比較して返す
    ''' </summary>
    ''' <param name="x">比較するオブジェクト</param>
    ''' <param name="y">比較するオブジェクト</param>
    ''' <returns>xの方が小さいときは負の数、大きいときは正の数、
    ''' 同じときは0を返す</returns>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim result As Integer = 0
        ' Both objects must be ListViewItems with a subitem at _column.
        Dim itemx As ListViewItem = CType(x, ListViewItem)
        Dim itemy As ListViewItem = CType(y, ListViewItem)
        ' The chosen mode is written back into _mode, so Mode afterwards reports the last compared
        ' column's mode. A column past the array's end uses whatever _mode holds at that point.
        If _columnModes IsNot Nothing AndAlso _columnModes.Length > _column Then
            _mode = _columnModes(_column)
        End If
        '値の比較
        Select Case _mode
            Case ComparerMode.String
                ' String.Compare here is culture-sensitive and case-sensitive.
                result = String.Compare(itemx.SubItems(_column).Text, itemy.SubItems(_column).Text)

            ' Val reads the leading number of the text and CInt rounds it, so "120" against "45"
            ' gives 120 - 45 = 75, placing x after y. Only the sign matters to the caller.
            Case ComparerMode.Integer
                ' A side without a file has no size ("") and sorts as 0.
                result = CInt(Val(itemx.SubItems(_column).Text)) - _
                    CInt(Val(itemy.SubItems(_column).Text))

            Case ComparerMode.DateTime
                ' Dates are parsed with the current culture; a side without a file has no date ("")
                ' and sorts first.
                result = DateTime.Compare(If(itemx.SubItems(_column).Text = "", Date.MinValue, DateTime.Parse(itemx.SubItems(_column).Text)), _
                    If(itemy.SubItems(_column).Text = "", Date.MinValue, DateTime.Parse(itemy.SubItems(_column).Text)))
        End Select

        '並び順を反転
        If _order = Windows.Forms.SortOrder.Descending Then
            ' Negating reverses the order, e.g. 75 becomes -75 so the larger value comes first.
            result = 0 - result
        ElseIf _order = Windows.Forms.SortOrder.None Then
            ' With None every pair compares equal, leaving the row order to the sort routine.
            result = 0
        End If

        Return result
    End Function

    ''' <summary>
    ''' ListViewItemComparerの並び替えモードを指定する列挙型
    ''' </summary>
    Public Enum ComparerMode
        ''' <summary>
        ''' 文字列と見なす
        ''' </summary>
        [String]
        ''' <summary>
        ''' 整数と見なす
        ''' </summary>
        [Integer]
        ''' <summary>
        ''' 時刻と見なす
        ''' </summary>
        DateTime
    End Enum
End Class
End Namespace
