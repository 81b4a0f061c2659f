' Stand-in for the commercial grid control C1.Win.C1TrueDBGrid.C1TrueDBGrid, which no registry
' serves: a WinForms DataGridView with the members that the plug-in uses. It shows the rows bound
' to DataSource; Bookmark is the current row, RowContaining the row at a height and
' Columns(name).Value the current row's value. The other properties are kept as plain values.
Public Enum TabActionEnum
    ColumnNavigation
End Enum

Public Class C1TrueDBGrid
    Inherits DataGridView

    ' Rows are only shown: an edit box would take the double-click away from the grid.
    Public Sub New()
        [ReadOnly] = True
    End Sub

    Public Property AllowAddNew As Boolean
    Public Property AlternatingRows As Boolean
    Public Property FetchRowStyles As Boolean
    Public Property FilterBar As Boolean
    Public Property GroupByCaption As String
    Public Property RecordSelectorWidth As Integer
    Public Property TabAction As TabActionEnum
    Public Property PropBag As String
    Public ReadOnly Property Images As New List(Of Image)
    Public ReadOnly Property PreviewInfo As New PreviewInfo
    Public ReadOnly Property PrintInfo As New PrintInfo
    Public Shadows ReadOnly Property Columns As New C1DataColumnCollection With {.Grid = Me}

    Public Property Bookmark As Integer
        Get
            Return If(CurrentRow Is Nothing, -1, CurrentRow.Index)
        End Get
        Set(value As Integer)
            If value >= 0 Then CurrentCell = Rows(value).Cells(0)
        End Set
    End Property

    Public Function RowContaining(y As Integer) As Integer
        Return HitTest(0, y).RowIndex
    End Function
End Class

Public Class C1DataColumnCollection
    Friend Grid As C1TrueDBGrid

    Default Public ReadOnly Property Item(name As String) As C1DataColumn
        Get
            Return New C1DataColumn With {.Value = Grid.CurrentRow.Cells(name).Value}
        End Get
    End Property
End Class

Public Class C1DataColumn
    Public Value As Object
End Class

Public Class PreviewInfo
    Public Property Location As Point
    Public Property Size As Size
    Public Property ZoomFactor As Double
End Class

Public Class PrintInfo
    Public Property PageSettings As Printing.PageSettings
End Class
