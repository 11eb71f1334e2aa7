' Stand-in for Excel and its interop assembly (Microsoft.Office.Interop.Excel), which this machine
' can't have: only the members that Summary and its tests call, kept in memory, no file or window.

Public Class Application
    Public Property Visible As Boolean

    '两个区域共同的单元格，不相交时为 Nothing
    Public Function Intersect(range1 As Range, range2 As Range) As Range
        Dim r1 = Math.Max(range1.Row1, range2.Row1), c1 = Math.Max(range1.Col1, range2.Col1)
        Dim r2 = Math.Min(range1.Row2, range2.Row2), c2 = Math.Min(range1.Col2, range2.Col2)
        If r1 > r2 Or c1 > c2 Then Return Nothing
        Return New Range(range1.Sheet, r1, c1, r2, c2)
    End Function

    '给测试用：取得一个指定名字的空工作表
    Public Function NewSheet(name As String) As Worksheet
        Return New Worksheet With {.Name = name, .Application = Me}
    End Function
End Class

'New Excel.ApplicationClass 创建的对象
Public Class ApplicationClass
    Inherits Application
End Class

Public Class Worksheet
    Friend ReadOnly Cells As New Dictionary(Of Tuple(Of Integer, Integer), Object)
    Public Property Name As String
    Public Property Application As Application

    '包含全部非空单元格的最小矩形，从第一个用到的单元格开始；空表为 A1
    Public ReadOnly Property UsedRange As Range
        Get
            ' Only cells holding values count here, unlike Excel, whose used range also takes in
            ' cells that only carry formatting.
            If Cells.Count = 0 Then Return Range("A1")
            Return New Range(Me, Cells.Keys.Min(Function(k) k.Item1), Cells.Keys.Min(Function(k) k.Item2),
                             Cells.Keys.Max(Function(k) k.Item1), Cells.Keys.Max(Function(k) k.Item2))
        End Get
    End Property

    '每个参数是 A1 样式的地址（可带 $ 和 :）或 Range，结果是覆盖两者的矩形
    Public ReadOnly Property Range(cell1 As Object, Optional cell2 As Object = Nothing) As Range
        Get
            Dim a As Range = ToRange(cell1), b As Range = If(cell2 Is Nothing, a, ToRange(cell2))
            Return New Range(Me, Math.Min(a.Row1, b.Row1), Math.Min(a.Col1, b.Col1), Math.Max(a.Row2, b.Row2), Math.Max(a.Col2, b.Col2))
        End Get
    End Property

    Private Function ToRange(cell As Object) As Range
        If TypeOf cell Is Range Then Return cell
        Dim parts = cell.ToString().Replace("$", "").ToUpper().Split(":"c)
        Dim first = ToCell(parts(0)), last = ToCell(parts(parts.Length - 1))
        Return New Range(Me, first(0), first(1), last(0), last(1))
    End Function

    '"AD200" => {200, 30}
    Private Shared Function ToCell(addr As String) As Integer()
        Dim col = 0, i = 0
        While Char.IsLetter(addr(i))
            col = col * 26 + AscW(addr(i)) - AscW("A"c) + 1
            i += 1
        End While
        Return {Integer.Parse(addr.Substring(i)), col}
    End Function
End Class

Public Class Range
    Friend ReadOnly Sheet As Worksheet
    Friend ReadOnly Row1, Col1, Row2, Col2 As Integer
    Private ReadOnly m_isRows As Boolean

    Friend Sub New(sheet As Worksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, Optional isRows As Boolean = False)
        Me.Sheet = sheet : Me.Row1 = row1 : Me.Col1 = col1 : Me.Row2 = row2 : Me.Col2 = col2 : m_isRows = isRows
    End Sub

    '行的集合：Count 为行数，Rows(i) 为第 i 行
    Public ReadOnly Property Rows As Range
        Get
            Return New Range(Sheet, Row1, Col1, Row2, Col2, True)
        End Get
    End Property

    ''' <summary>
    ''' Indexes rows even on a plain range, unlike Excel, where indexing a range that is not a Rows
    ''' collection gives its i-th cell, counting across each row first.
    ''' </summary>
    Default Public ReadOnly Property Item(i As Integer) As Range
        Get
            Return New Range(Sheet, Row1 + i - 1, Col1, Row1 + i - 1, Col2)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return If(m_isRows, Row2 - Row1 + 1, (Row2 - Row1 + 1) * (Col2 - Col1 + 1))
        End Get
    End Property

    '如 $B$2:$D$9，单个单元格为 $B$2
    Public ReadOnly Property Address As String
        Get
            Dim a = "$" & ColName(Col1) & "$" & Row1
            If Row1 = Row2 And Col1 = Col2 Then Return a
            Return a & ":$" & ColName(Col2) & "$" & Row2
        End Get
    End Property

    '区域内每个单元格都填入该值，空值清空单元格
    Public WriteOnly Property Value As Object
        Set(v As Object)
            ' Value can only be set in this stub, unlike Excel, where reading it returns the cell
            ' contents.
            For r = Row1 To Row2
                For c = Col1 To Col2
                    Sheet.Cells.Remove(Tuple.Create(r, c))
                    If v IsNot Nothing AndAlso v.ToString() <> "" Then Sheet.Cells(Tuple.Create(r, c)) = v
                Next
            Next
        End Set
    End Property

    Private Shared Function ColName(col As Integer) As String
        Dim s = ""
        While col > 0
            s = ChrW(AscW("A"c) + (col - 1) Mod 26) & s
            col = (col - 1) \ 26
        End While
        Return s
    End Function
End Class
