' Stand-in for Excel's automation library, which these machines lack: only the members that
' Form1.ExportToExcel calls. It keeps the cells it is given, and SaveWorkspace writes them to
' workspace.txt in the current folder, one line a row, a tab between cells.

Public Class Application
    Public ReadOnly Property Workbooks As New Workbooks
    Public Property Visible As Boolean
    Public Property DisplayAlerts As Boolean
    Public Property AlertBeforeOverwriting As Boolean

    Public ReadOnly Property Application As Application
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The cells of the workbook that Workbooks.Add made last.</summary>
    Public ReadOnly Property Cells As Range
        Get
            Return Workbooks.Sheet
        End Get
    End Property

    Public Sub SaveWorkspace()
        Dim lines As New List(Of String)
        For row As Integer = 1 To Cells.Rows
            Dim values As New List(Of String)
            For column As Integer = 1 To Cells.Columns
                values.Add(Convert.ToString(Cells(row, column).Value))
            Next
            lines.Add(String.Join(vbTab, values))
        Next
        IO.File.WriteAllLines("workspace.txt", lines)
    End Sub
End Class

Public Class Workbooks
    Friend Sheet As Range

    Public Sub Add(Template As Object)
        Sheet = New Range(New Dictionary(Of Tuple(Of Integer, Integer), Object), 0, 0)
    End Sub
End Class

''' <summary>The whole sheet when both indexes are 0, else the one cell at (row, column).</summary>
Public Class Range
    Private ReadOnly values As Dictionary(Of Tuple(Of Integer, Integer), Object)
    Private ReadOnly row As Integer
    Private ReadOnly column As Integer

    Friend Sub New(values As Dictionary(Of Tuple(Of Integer, Integer), Object), row As Integer, column As Integer)
        Me.values = values
        Me.row = row
        Me.column = column
    End Sub

    Default Public Property Item(row As Integer, column As Integer) As Object
        Get
            Return New Range(values, row, column)
        End Get
        Set(value As Object)
            Item(row, column).Value = value
        End Set
    End Property

    Public Property Value As Object
        Get
            Dim stored As Object = Nothing
            values.TryGetValue(Tuple.Create(row, column), stored)
            Return stored
        End Get
        Set(value As Object)
            values(Tuple.Create(row, column)) = value
        End Set
    End Property

    Friend ReadOnly Property Rows As Integer
        Get
            Return values.Keys.Select(Function(k) k.Item1).DefaultIfEmpty().Max()
        End Get
    End Property

    Friend ReadOnly Property Columns As Integer
        Get
            Return values.Keys.Select(Function(k) k.Item2).DefaultIfEmpty().Max()
        End Get
    End Property
End Class
