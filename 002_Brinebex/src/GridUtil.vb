' Keeps the column layout of a DataGridView (display order, width and visibility) in the
' GridStates setting, one line per key made of an optional context plus the grid name. It also
' finds a cell and builds clipboard text. SaveGridState skips the write when the grid's Tag is a
' DataGridViewState not handling events, or when the line is unchanged. LoadGridState applies a
' line only when its column count matches the grid, and ResetGridState removes the line. Option
' Compare Text makes the = string comparisons here case-insensitive.
Option Compare Text

Imports System.Windows.Forms

Public Class GridUtil

    Public Shared Sub SaveGridState(ByVal grid As DataGridView)
        SaveGridState(grid, Nothing)
    End Sub

    Public Shared Sub SaveGridState(ByVal grid As DataGridView, ByVal context As String)
        If TypeOf grid.Tag Is DataGridViewState Then
            If Not DirectCast(grid.Tag, DataGridViewState).HandlingEvents Then Exit Sub
        End If

        ' The context is prefixed to the name, so one grid used in two contexts keeps two lines;
        ' with Nothing, the key is just the name. A grid named Orders with two columns might give
        ' Orders;0,100,True;1,80,False, with columns in collection order.
        Dim key As String = context & grid.Name

        Dim state As String = key
        For Each col As DataGridViewColumn In grid.Columns
            state += String.Format(";{0},{1},{2}", col.DisplayIndex, col.Width, col.Visible)
        Next

        If Not My.Settings.GridStates Is Nothing Then
            For n As Integer = 0 To My.Settings.GridStates.Count - 1
                Dim l As String = My.Settings.GridStates(n)
                If l.StartsWith(key & ";") Then
                    ' An unchanged layout writes nothing, so the settings are not marked as
                    ' changed.
                    If state = My.Settings.GridStates(n) Then Exit Sub

                    Console.WriteLine("SaveGridState (upd): " & state)
                    My.Settings.GridStates(n) = state
                    Exit Sub
                End If
            Next
        End If

        If My.Settings.GridStates Is Nothing Then
            My.Settings.GridStates = New Specialized.StringCollection()
        End If

        My.Settings.GridStates.Add(state)
        Console.WriteLine("SaveGridState (new): " & state)
    End Sub

    Public Shared Sub LoadGridState(ByVal grid As DataGridView)
        LoadGridState(grid, Nothing)
    End Sub

    Public Shared Sub LoadGridState(ByVal grid As DataGridView, ByVal context As String)
        ' The loop stops at the first matching line, unlike LoadFormState, which keeps the last.
        Dim key As String = context & grid.Name

        Dim currentState As String = ""

        If Not My.Settings.GridStates Is Nothing Then
            For Each s As String In My.Settings.GridStates
                If s.StartsWith(key & ";") Then
                    currentState = s
                    Exit For
                End If
            Next
        End If

        Console.WriteLine("LoadGridState: " & currentState)

        If Not String.IsNullOrEmpty(currentState) Then
            Try
                ' Field 0 is the key, and field n holds column n-1 in collection order as display
                ' index, width and visible.
                Dim state() As String = currentState.Split(";")
                ' A layout kept for another set of columns (the template changed) doesn't fit this grid.
                If state.Length - 1 <> grid.Columns.Count Then Exit Sub

                ' Each move shifts the columns between its old and new place, so the columns take
                ' their places from the first display position up, where no later move shifts them.
                Dim ordered As New SortedList(Of Integer, DataGridViewColumn)
                For n As Integer = 1 To state.Length - 1
                    Dim columnState() As String = state(n).Split(",")

                    ' The stored values must fit a Short, or parsing throws into the catch below.
                    ' Widths and visibility are applied at once, while display indices wait for
                    ' the ordered pass.
                    ordered(Short.Parse(columnState(0))) = grid.Columns(n - 1)
                    grid.Columns(n - 1).Width = Short.Parse(columnState(1))
                    grid.Columns(n - 1).Visible = Boolean.Parse(columnState(2))
                Next
                For Each placed As KeyValuePair(Of Integer, DataGridViewColumn) In ordered
                    placed.Value.DisplayIndex = placed.Key
                    Console.WriteLine(String.Format("Set DisplayIndex: {0} = {1}", placed.Value.Name, placed.Value.DisplayIndex))
                Next
            Catch ex As Exception
                ' A failure is shown to the user together with the raw stored line instead of
                ' being rethrown. Columns already changed keep their new values.
                MsgBox("Error in LoadGridState" & vbCrLf & _
                        ex.Message & vbCrLf & _
                        "Grid: " & grid.Name & vbCrLf & _
                        "Context: " & context & vbCrLf & _
                        "Settings: " & currentState)
            End Try
        End If
    End Sub

    Public Shared Sub ResetGridState(ByVal grid As DataGridView)
        ResetGridState(grid, Nothing)
    End Sub

    Public Shared Sub ResetGridState(ByVal grid As DataGridView, ByVal context As String)
        Dim key As String = context & grid.Name

        If Not My.Settings.GridStates Is Nothing Then
            For n As Integer = 0 To My.Settings.GridStates.Count - 1
                If My.Settings.GridStates(n).StartsWith(key & ";") Then
                    ' Only the first matching line is removed, and the loop exits at once, before
                    ' the removal can shift the indices it walks.
                    My.Settings.GridStates.RemoveAt(n)
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A row matches when its first cell equals rowName and the column's Tag equals colName, both
    ''' compared case-insensitively. The search runs column by column, and the first hit is
    ''' returned.
    ''' </summary>
    Public Shared Function FindGridCell(ByVal grid As DataGridView, ByVal colName As String, ByVal rowName As String) As DataGridViewCell
        For c As Integer = 0 To grid.Columns.Count - 1
            For r As Integer = 0 To grid.Rows.Count - 1
                If CType(grid.Rows(r).Cells(0).Value, String) = rowName AndAlso _
                    CType(grid.Columns(c).Tag, String) = colName Then
                    Return grid.Rows(r).Cells(c)
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The shown columns of the rows that hold a selected cell, tab-separated, with the header line
    ''' first when the grid's copy mode always includes it: what GetClipboardContent gives, which
    ''' under Mono holds the hidden columns too.
    ''' </summary>
    Public Shared Function GetClipboardText(ByVal grid As DataGridView) As String
        ' Ordering by DisplayIndex makes the text follow the column order the user sees, not the
        ' collection order.
        Dim columns = grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        Dim lines As New List(Of String)
        If grid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText Then lines.Add(String.Join(vbTab, columns.Select(Function(c) c.HeaderText)))
        For Each row As DataGridViewRow In grid.Rows
            If row.Cells.Cast(Of DataGridViewCell)().Any(Function(c) c.Selected) Then lines.Add(String.Join(vbTab, columns.Select(Function(c) row.Cells(c.Index).FormattedValue)))
        Next
        ' Lines are joined with CRLF and no trailing line break. With no selection and no header
        ' line, the result is an empty string.
        Return String.Join(vbCrLf, lines)
    End Function

End Class
