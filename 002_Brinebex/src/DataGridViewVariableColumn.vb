' Text box column and cell that format values through a variable object held by the column. The
' column stores that variable and a format string. While formatting, each cell writes its raw
' value into the variable and passes the variable's formatted text on to the base formatting.
Imports Brinebex.Ixvofen


Public Class DataGridViewVariableCell
    Inherits System.Windows.Forms.DataGridViewTextBoxCell


#Region "Constructors"

    Public Sub New()
    End Sub

#End Region


    Public Overrides Function Clone() As Object

        ' The cell adds no fields, so the base clone is enough.
        Dim dataGridViewCell As DataGridViewVariableCell = MyBase.Clone
        Return dataGridViewCell

    End Function


    Protected Overrides Function GetFormattedValue(ByVal value As Object, _
        ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, _
        ByVal valueTypeConverter As System.ComponentModel.TypeConverter, _
        ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, _
        ByVal context As DataGridViewDataErrorContexts) _
        As Object

        If TypeOf (MyBase.OwningColumn) Is DataGridViewVariableColumn Then
            Dim DGVVC As DataGridViewVariableColumn = MyBase.OwningColumn

            ' Every cell of the column writes into the column's one Variable, so BaseValue holds
            ' whatever was formatted last; it must be set before ToString reads it.
            If DGVVC.Variable IsNot Nothing Then
                DGVVC.Variable.BaseValue = value
                value = DGVVC.Variable.ToString(DGVVC.FormatString)
            End If

        End If

        Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)

    End Function

    Public Overrides Function ToString() As String
        Return MyBase.ToString
    End Function


End Class

Public Class DataGridViewVariableColumn
    Inherits System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Fields"
    Public Variable As SelProg.Variable
    Public FormatString As String = "F?"
#End Region

#Region "Constructors"

    Public Sub New()
        Me.CellTemplate = New DataGridViewVariableCell
    End Sub

#End Region

#Region "Functions"

    Public Overrides Function Clone() As Object

        Dim dataGridViewColumn As DataGridViewVariableColumn = MyBase.Clone
        ' Base cloning does not know these fields, so they are copied by hand.
        dataGridViewColumn.Variable = Variable
        dataGridViewColumn.FormatString = FormatString
        Return dataGridViewColumn

    End Function

#End Region

End Class
