' Selects ComboBox entries by index, by value or by display text, and reads the selected value,
' handling a bound SelectedValue, a TextValuePair item and a plain item. ScrollToValue and
' ScrollToText search by setting SelectedIndex to each item in turn and comparing
' case-insensitively, so each step can raise the box's selection events. When nothing matches, the
' original selection is put back.
Imports Brinebex.Ixvofen.Translation
Imports System.Windows.Forms

Namespace Brinebex.Ixvofen.Windows.Forms
Public Class ListUtil
    Public Shared Sub ScrollToIndex(ByVal list As ComboBox, ByVal index As Integer)
        ' A missing or empty box and a negative or out-of-range index are all ignored, leaving the
        ' selection unchanged.
        If Not list Is Nothing AndAlso list.Items.Count > 0 AndAlso index >= 0 AndAlso index < list.Items.Count Then
            list.SelectedIndex = index
        End If
    End Sub

    Public Shared Sub ScrollToValue(ByVal list As ComboBox, ByVal value As String)
        If Not list Is Nothing AndAlso list.Items.Count > 0 Then
            Dim orgIndex As Integer = list.SelectedIndex
            For n As Integer = 0 To list.Items.Count - 1
                list.SelectedIndex = n
                ' A data-bound box exposes SelectedValue, and only that is compared. Otherwise the
                ' item text is tried first, then the Value of a TextValuePair item.
                If Not list.SelectedValue Is Nothing Then
                    If String.Compare(value, list.SelectedValue.ToString(), True) = 0 Then
                        Exit Sub
                    End If
                Else
                    If String.Compare(value, list.SelectedItem.ToString(), True) = 0 Then
                        Exit Sub
                    End If

                    Dim pair As TextValuePair = TryCast(list.SelectedItem, TextValuePair)
                    If Not pair Is Nothing AndAlso String.Compare(value, pair.Value, True) = 0 Then
                        Exit Sub
                    End If
                End If
            Next
            ' if not found set index back to old index
            list.SelectedIndex = orgIndex
        End If
    End Sub

    Public Shared Sub ScrollToText(ByVal list As ComboBox, ByVal text As String)
        If Not list Is Nothing AndAlso list.Items.Count > 0 Then
            Dim orgIndex As Integer = list.SelectedIndex
            For n As Integer = 0 To list.Items.Count - 1
                list.SelectedIndex = n
                ' Only the item's ToString text is compared here, never a value.
                If String.Compare(text, list.SelectedItem.ToString(), True) = 0 Then
                    Exit Sub
                End If
            Next
            ' if not found set index back to old index
            list.SelectedIndex = orgIndex
        End If
    End Sub

    Public Shared Function GetSelectedValue(ByVal list As ComboBox) As String
        If Not list Is Nothing Then
            If Not list.SelectedValue Is Nothing Then
                Return CType(list.SelectedValue, String)
            Else
                Dim obj As Object = list.SelectedItem
                If Not obj Is Nothing Then
                    Dim pair As TextValuePair = TryCast(obj, TextValuePair)
                    If Not pair Is Nothing Then
                        Return pair.Value
                    ElseIf TypeOf (obj) Is String Then
                        Return DirectCast(obj, String)
                    Else
                        Return obj.ToString()
                    End If
                End If
            End If
        End If
        ' Returns Nothing when there is no box or nothing is selected.
        Return Nothing
    End Function
End Class
End Namespace
