''' <summary>
''' Check box column whose cell template is the labelled check box cell, used for added rows.
''' </summary>
Public Class DataGridViewTextCheckBoxColumn
    Inherits DataGridViewCheckBoxColumn

    Public Sub New()
        CellTemplate = New DataGridViewTextCheckBoxCell
    End Sub

    Public Overrides Function Clone() As Object
        Return MyBase.Clone()
    End Function

End Class
