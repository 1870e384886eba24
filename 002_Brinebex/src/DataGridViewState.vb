''' <summary>
''' Remembers the grid cell under the mouse: UpdateState hit-tests a mouse position on the wrapped
''' grid and stores both the hit-test result and the cell it found.
''' </summary>
Public Class DataGridViewState
    Private _Grid As DataGridView
    Public Property HandlingEvents As Boolean = True
    Public Property HitTestInfo As DataGridView.HitTestInfo
    Public Property MouseEventArgs As MouseEventArgs

    Private _CurrentCell As DataGridViewCell
    Public Property CurrentCell As DataGridViewCell
        Get
            Return _CurrentCell
        End Get
        Set(ByVal value As DataGridViewCell)
            _CurrentCell = value
        End Set
    End Property


    Public Sub New(ByVal grid As DataGridView)
        _Grid = grid
    End Sub

    Public Sub UpdateState(ByVal e As MouseEventArgs)

        HitTestInfo = _Grid.HitTest(e.X, e.Y)

        If HitTestInfo.Type = DataGridViewHitTestType.Cell Then
            CurrentCell = _Grid.Rows(HitTestInfo.RowIndex).Cells(HitTestInfo.ColumnIndex)
        Else
            ' Headers and empty grid area give no cell, so a cell from an earlier move is not
            ' kept.
            CurrentCell = Nothing
        End If


    End Sub

End Class
