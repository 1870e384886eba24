Imports System.Windows.Forms

''' <summary>
''' The program's own main window (the default instance the other forms refer to), opened once as
''' the program opens it, after its splash screen. Message boxes that a step opens are answered with OK, as a user would,
''' and their captions kept.
''' </summary>
Friend Module MainFormHost

    Friend ReadOnly Captions As New List(Of String)

    Friend Function Window() As MainForm
        Dim form As MainForm = Global.My.MyProject.Forms.MainForm
        If Not form.Visible Then
            ' The splash screen stays up while the window loads: its release information feeds the
            ' expiry check.
            Dim splash As SplashScreen1 = Global.My.MyProject.Forms.SplashScreen1
            splash.Show()
            Answering(Sub() form.Show())
            splash.Close()
        End If
        Return form
    End Function

    ''' <summary>Closes the window, so that each test opens it anew as the program starts.</summary>
    Friend Sub Fresh()
        Global.My.MyProject.Forms.MainForm = Nothing
    End Sub

    Friend Sub Answering(ByVal action As Action)
        Captions.Clear()
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If open.Modal Then Captions.Add(open.Text) : open.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
            Application.DoEvents()
        Finally
            timer.Dispose()
        End Try
    End Sub

End Module
