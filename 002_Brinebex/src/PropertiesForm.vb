''' <summary>
''' Lets the user edit the main form's current project in a dialog. On load it copies six values
''' into the text boxes: the project description, the engineer's name and email, and the customer's
''' name, address and contact email. OK writes the same six values back and closes with an OK
''' result. Cancel closes with a Cancel result and writes nothing, so the project keeps its earlier
''' values.
''' </summary>
Public Class PropertiesForm

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        With My.Forms.MainForm.CurrentProject
            .Description = ProjectDescription.Text
            .Customer.Name = CustomerName.Text
            .Engineer.Name = EngineersName.Text
            .Engineer.EmailAddress = EngineersEmail.Text
            .Customer.Address = AddressBox.Text
            .Customer.Contact.EmailAddress = CustomersEmail.Text
        End With

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub PropertiesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Forms.MainForm.CurrentProject
            ProjectDescription.Text = .Description
            EngineersName.Text = .Engineer.Name
            EngineersEmail.Text = .Engineer.EmailAddress
            CustomerName.Text = .Customer.Name
            AddressBox.Text = .Customer.Address
            CustomersEmail.Text = .Customer.Contact.EmailAddress
        End With
    End Sub

End Class
