Namespace My

    Partial Friend Class MyApplication

        ' An error that nothing else handles is shown in ApplicationErrorForm before the program ends.
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Dim form As New ApplicationErrorForm
            form.Heading.Text = String.Format(form.Heading.Text, Application.Info.Title)
            form.Details.Text = e.Exception.ToString()
            form.ShowDialog()
            ' Under Mono the message loop can outlast Application.Exit here, so the program is ended.
            If e.ExitApplication Then System.Windows.Forms.Application.Exit() : End
        End Sub

    End Class

End Namespace
