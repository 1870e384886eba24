Namespace DRARONIX.Windows.Forms

    ''' <summary>A ToolStripTextBox that shows a grey cue text while it is empty and unfocused.</summary>
    Public Class CueToolStripTextBox
        Inherits ToolStripTextBox

        Private _CueText As String = ""

        Public Sub New()
            AddHandler TextBox.Paint, AddressOf TextBox_Paint
            AddHandler TextBox.GotFocus, Sub() TextBox.Invalidate()
            AddHandler TextBox.LostFocus, Sub() TextBox.Invalidate()
        End Sub

        Public Property CueText As String
            Get
                Return _CueText
            End Get
            Set(ByVal value As String)
                _CueText = value
                TextBox.Invalidate()
            End Set
        End Property

        ' The tool strip lays the box out at its set width.
        Public Overrides Function GetPreferredSize(ByVal constrainingSize As Size) As Size
            Return Size
        End Function

        Private Sub TextBox_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
            If TextBox.Text = "" AndAlso Not TextBox.Focused Then
                TextRenderer.DrawText(e.Graphics, _CueText, TextBox.Font, TextBox.ClientRectangle, SystemColors.GrayText, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            End If
        End Sub

    End Class

End Namespace
