''' <summary>
''' Lets the user pick which columns of another grid are shown, and in what order, from an XML
''' template chosen by the current product type. When the form is shown it finds the template, loads
''' it and binds its "field" rows to its own grid; the Notepad link reloads the file after editing.
''' On OK it applies each row's "name" and "column" to the target grid, resets the grid's saved
''' state and writes the template back. Grid must be set before the form is shown.
''' </summary>
Public Class CustomizeGrid
    Private _Grid As DataGridView
    Private _Template As String
    Private _Xml As System.Xml.XmlDataDocument


    Public Property Grid() As DataGridView
        Get
            Return _Grid
        End Get
        Set(ByVal value As DataGridView)
            _Grid = value
        End Set
    End Property

    Public ReadOnly Property Template() As String
        Get
            Return _Template
        End Get
    End Property

    Protected ReadOnly Property Xml() As System.Xml.XmlDataDocument
        Get
            Return _Xml
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Hiding every column first keeps columns that have no numeric template row hidden.
        For Each col As DataGridViewColumn In Grid.Columns
            col.Visible = False
        Next

        For Each row As DataGridViewRow In DataGridView1.Rows
            If IsNumeric(row.Cells("column").Value) Then
                ' A name that matches no column gives Nothing, so that row is skipped.
                Dim gridColumn As DataGridViewColumn = Grid.Columns.Item(row.Cells("name").Value)
                If Not gridColumn Is Nothing Then
                    gridColumn.Visible = True
                    ' Clamped so that, with 5 columns, a value of 9 becomes position 4.
                    gridColumn.DisplayIndex = Math.Min(CInt(row.Cells("column").Value), Grid.Columns.Count - 1)
                End If
            End If
        Next

        ' The engine gives the next results the template's columns, so a layout kept for these columns is dropped.
        GridUtil.ResetGridState(Grid, MainForm.ProductType)

        ' The document stays in sync with its DataSet, so edits made in the grid are saved to the
        ' file.
        Xml.Save(Template)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CustomizeGrid_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Label1.Text = Grid.Name

        _Template = Brinebex.Ixvofen.PathUtil.LocateFile(MainForm.ProductType & "Template.xml")
        LoadTemplate()
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Label1.Text = Template

    End Sub

    Private Sub AdvancedEdit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles AdvancedEdit.LinkClicked
        ' Notepad edits are reloaded once Notepad closes, so pressing OK afterwards keeps them.
        Using editor As System.Diagnostics.Process = System.Diagnostics.Process.Start("notepad.exe", Template)
            If editor IsNot Nothing Then editor.WaitForExit()
        End Using
        LoadTemplate()
    End Sub

    ''' <summary>
    ''' Reads the template file into the grid.
    ''' </summary>
    Private Sub LoadTemplate()
        _Xml = New System.Xml.XmlDataDocument()
        ' The schema is inferred before loading so that the DataSet has its tables when the
        ' document fills.
        Xml.DataSet.InferXmlSchema(Template, Nothing)
        Xml.Load(Template)
        DataGridView1.DataSource = _Xml.DataSet.Tables("field")
    End Sub
End Class
