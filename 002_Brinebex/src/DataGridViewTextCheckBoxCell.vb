''' <summary>
''' Check box cell that also carries a text label and can be shown blank. Paint draws the normal
''' check box through the base class and then draws the label, using format flags that
''' ComputeTextFormatFlagsForCellStyleAlignment builds from the cell's style. GetPreferredSize
''' widens the base size by the label's measured width so auto-sizing leaves room for it. Clone
''' copies the two extra fields, which matters because the grid makes row cells by cloning a
''' column's template.
''' </summary>
Public Class DataGridViewTextCheckBoxCell

    Inherits DataGridViewCheckBoxCell

    ''' <summary>
    ''' Label drawn with the check box; also what ToString returns when the value is not False.
    ''' </summary>
    Private _Text As String = String.Empty
    ''' <summary>
    ''' When True, Paint leaves out both the check box glyph and the label, giving a blank cell.
    ''' </summary>
    Private _Empty As Boolean = False

    Public Property Empty As Boolean
        Get
            Return _Empty
        End Get
        Set(ByVal value As Boolean)
            _Empty = value
        End Set
    End Property

    Public Property Text As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
        End Set
    End Property

    Public Overrides Function Clone() As Object
        ' The base clone copies only standard cell state; Empty and Text must be set on the copy
        ' or cells made from a template would lose them.
        Dim Zelle As DataGridViewTextCheckBoxCell = MyBase.Clone
        Zelle.Empty = Empty
        Zelle.Text = Text
        Return Zelle
    End Function

    Public Overrides Function ToString() As String
        ' Any value that compares equal to False gives an empty string; any other value returns
        ' the label.
        If Value = False Then Return ""
        Return Text
    End Function

    Protected Overrides Function GetPreferredSize(ByVal graphics As Graphics, ByVal cellStyle As DataGridViewCellStyle, ByVal rowIndex As Integer, ByVal constraintSize As Size) As Size

        Dim Size1 As Size = MyBase.GetPreferredSize(graphics, cellStyle, rowIndex, constraintSize)
        ' Adds the label width, measured in the style font, plus 4 pixels; a 60 px base with a 40
        ' px label gives 104.
        Size1.Width += (TextRenderer.MeasureText(graphics, Text, Style.Font).Width) + 4

        Return Size1

    End Function

    Protected Overrides Sub Paint(ByVal Graphics As Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal elementState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)

        If Empty = True Then

            ' Clearing ContentForeground stops the base from drawing the check box glyph, while
            ' background, borders and selection still paint.
            paintParts = paintParts And Not DataGridViewPaintParts.ContentForeground

            MyBase.Paint(Graphics, clipBounds, cellBounds, rowIndex, elementState, value, _
                       formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

        Else

            MyBase.Paint(Graphics, clipBounds, cellBounds, rowIndex, elementState, value, _
                       formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

            Dim FlagsCurrent As System.Windows.Forms.TextFormatFlags
            Dim ColorKey As System.Drawing.Color
            ' The text area starts at the cell's left edge; taking 20 pixels off its width keeps
            ' the label out of the rightmost part of the cell.
            Dim RectangleText As Rectangle = New Rectangle(cellBounds.X, cellBounds.Y, cellBounds.Width, cellBounds.Height)
            RectangleText.Width -= 20

            ' Alignment and wrap mode come from the cell's own Style, not the cellStyle passed in,
            ' and right-to-left follows the grid.
            FlagsCurrent = ComputeTextFormatFlagsForCellStyleAlignment(DataGridView.RightToLeft <> Windows.Forms.RightToLeft.No, Style.Alignment, Style.WrapMode)
            ColorKey = DataGridView.ForeColor

            ' Selected cells use the selection fore colour of the passed style, so the label stays
            ' readable on the highlight.
            If Selected = True Then
                ColorKey = cellStyle.SelectionForeColor
            End If

            TextRenderer.DrawText(Graphics, Text, _
                                DataGridView.Font, _
                                RectangleText, _
                                 ColorKey, _
                                FlagsCurrent)

        End If

    End Sub

    ''' <summary>
    ''' Turns a grid content alignment into TextRenderer flags: vertical placement comes from the
    ''' alignment's row and horizontal from its column, with Left and Right swapped under
    ''' right-to-left. MiddleLeft with right-to-left gives VerticalCenter, Right and RightToLeft,
    ''' plus the wrap, NoPrefix and clipping flags.
    ''' </summary>
    Friend Shared Function ComputeTextFormatFlagsForCellStyleAlignment(ByVal rightToLeft As Boolean, ByVal alignment As DataGridViewContentAlignment, ByVal wrapMode As DataGridViewTriState) As TextFormatFlags
        Dim textFormatFlags As TextFormatFlags
        Select Case alignment
            Case DataGridViewContentAlignment.TopLeft
                textFormatFlags = TextFormatFlags.Top
                If Not rightToLeft Then
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Left
                Else
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Right
                End If
            Case DataGridViewContentAlignment.TopCenter
                textFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.Top
            Case DataGridViewContentAlignment.TopRight
                textFormatFlags = TextFormatFlags.Top
                If Not rightToLeft Then
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Right
                Else
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Left
                End If
            Case DataGridViewContentAlignment.MiddleLeft
                textFormatFlags = TextFormatFlags.VerticalCenter
                If rightToLeft Then
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Right
                Else
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Left
                End If
            Case DataGridViewContentAlignment.MiddleCenter
                textFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
            Case DataGridViewContentAlignment.BottomCenter
                textFormatFlags = TextFormatFlags.Bottom Or TextFormatFlags.HorizontalCenter
            Case DataGridViewContentAlignment.BottomRight
                textFormatFlags = TextFormatFlags.Bottom
                If rightToLeft Then
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Left
                Else
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Right
                End If
            Case DataGridViewContentAlignment.MiddleRight
                textFormatFlags = TextFormatFlags.VerticalCenter
                If rightToLeft Then
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Left
                Else
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Right
                End If
            Case DataGridViewContentAlignment.BottomLeft
                textFormatFlags = TextFormatFlags.Bottom
                If rightToLeft Then
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Right
                Else
                    textFormatFlags = textFormatFlags Or TextFormatFlags.Left
                End If
            ' NotSet and any other value fall back to centring both ways.
            Case Else
                textFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
        End Select
        ' Only an explicit False turns wrapping off; True and NotSet both allow word breaks.
        If wrapMode = DataGridViewTriState.[False] Then
            textFormatFlags = textFormatFlags Or TextFormatFlags.SingleLine
        Else
            textFormatFlags = textFormatFlags Or TextFormatFlags.WordBreak
        End If
        ' NoPrefix shows an ampersand literally instead of as a mnemonic underline;
        ' PreserveGraphicsClipping keeps drawing inside the clip region the grid set for the cell.
        textFormatFlags = textFormatFlags Or TextFormatFlags.NoPrefix
        textFormatFlags = textFormatFlags Or TextFormatFlags.PreserveGraphicsClipping
        If rightToLeft Then
            textFormatFlags = textFormatFlags Or TextFormatFlags.RightToLeft
        End If
        Return textFormatFlags
    End Function


End Class
