''' <summary>
''' Shows the range name and size that Model parses from the typed name.
''' </summary>
Public Class DataManagerTest

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Model As New DataManager.Model(TextBox1.Text)

        MsgBox(Model.RangeName & vbCrLf & Model.Size, MsgBoxStyle.OkOnly, Model.Name)

    End Sub
End Class
