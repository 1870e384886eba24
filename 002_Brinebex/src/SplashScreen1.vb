Imports Brinebex.Ixvofen
Imports Brinebex.Ixvofen.PathUtil
Imports Brinebex.Ixvofen.Utility
Imports Brinebex.Ixvofen.Translation

Partial Public NotInheritable Class SplashScreen1

    Private TempFileList As New TempFileList()
    ''' <summary>
    ''' Starts as the assembly's product name, and Load replaces it with the formatted title
    ''' including the suffix. It is used as the MSI lookup key and as the tech-info product name.
    ''' </summary>
    Private MyProductName As String = My.Application.Info.ProductName

    Public Sub New()

        ' Diese Technik ist vorgeschrieben durch den Designer.
        InitializeComponent()

        ' Beliebigen Initialisierungscode nach dem InitializeComponent()-Aufruf hinzufügen.

    End Sub

    ''' <summary>
    ''' Compares the displayed title case-insensitively, and is true only when no brand suffix is
    ''' configured.
    ''' </summary>
    Private ReadOnly Property IsIxvofen() As Boolean
        Get
            Return ApplicationTitle.Text.ToLower.Contains("ixvofen") AndAlso My.Settings.BrandSuffix = ""
        End Get
    End Property

    Private ReadOnly Property IsLantabex() As Boolean
        Get
            Return ApplicationTitle.Text.ToLower.Contains("lantabex") AndAlso My.Settings.BrandSuffix = ""
        End Get
    End Property

    Private Sub SplashScreen1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        TempFileList.Delete()
    End Sub

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FileName As String
        Dim at As String = My.Settings.AppTitle
        If String.IsNullOrEmpty(at) Then at = "{0} Product Selector{1}"
        Dim t As String = ""
        Dim T_Translated As String = Translator.Default.Translate(at)
        ' Gives the displayed title an empty suffix but gives the product name the full suffix.
        ' For example, BrandName "X" and suffix " Pro" give a title of "X Product Selector" and a
        ' product name of "X Product Selector Pro".
        t = String.Format(at, My.Settings.BrandName, "")
        at = String.Format(at, My.Settings.BrandName, My.Settings.BrandSuffix)
        T_Translated = String.Format(T_Translated, My.Settings.BrandName, My.Settings.BrandSuffix)
        MyProductName = at
        ApplicationTitle.Text = t
        ' This must follow the assignment above, because IsIxvofen reads ApplicationTitle.Text.
        If IsIxvofen Then ApplicationTitle.Text = ApplicationTitle.Text.ToUpper
        ' If any logo fails to load, the exception is swallowed and the remaining logos in this
        ' block are skipped.
        Try

            FileName = My.Settings.GroupLogo
            FileName = LocateFile(FileName)
            If Not FileName = "" Then BrinebexLogo.Image = Image.FromFile(FileName)
            ToolTip1.SetToolTip(BrinebexLogo, My.Settings.GroupUrl)
            ' For these brands, the group logo moves to the left picture box and the right one is
            ' hidden.
            If IsIxvofen OrElse IsLantabex Then
                BrinebexLogoLeft.Image = BrinebexLogo.Image
                BrinebexLogo.Visible = False
            End If

            FileName = My.Settings.CompanyLogo
            FileName = LocateFile(FileName)
            If Not FileName = "" Then BrinebexIxvofenLogo.Image = Image.FromFile(FileName)
            ToolTip1.SetToolTip(BrinebexIxvofenLogo, My.Settings.CompanyUrl)

            FileName = My.Settings.GroupBanner
            FileName = LocateFile(FileName)
            If Not FileName = "" Then BrinebexHxLogo.Image = Image.FromFile(FileName)


        Catch ex As Exception
        End Try

        ' Version
        With My.Application.Info.Version
            ' The designer text of the label acts as a format template with placeholders for
            ' major, minor, build and revision.
            Version.Text = String.Format(Version.Text, .Major, .Minor, .Build, .Revision)
        End With
        Version.Visible = False

        ' Copyright
        Copyright.Text = My.Application.Info.Copyright.Trim

        If Not ApplicationTitle.Text.ToLower.Contains("ixvofen") Then
            Copyright.Visible = False
        End If
        ' MSI data
        Try
            Dim msi As New MsiData(MyProductName)
            Dim rel As String
            ' Removes the product name from the MSI comments, so only the release wording remains.
            ' If the lookup throws, the label shows the exception message instead.
            rel = msi.Comments.Replace(MyProductName, "").Trim

            ReleaseInfo.Text = rel
        Catch ex As Exception
            ReleaseInfo.Text = ex.Message
        End Try
    End Sub

    Private Sub CloseLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles CloseLabel.LinkClicked

        SplashScreen1_Click(sender, e)

    End Sub

    Private Sub TechInfoLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TechInfoLink.LinkClicked

        Dim OutputFilename As String

        ' Show the techinfo in notepad
        TechInfo.ProductName = MyProductName
        OutputFilename = TechInfo.ToFile(TempFileList.Add)
        Process.Start("notepad", OutputFilename)

    End Sub

    Private Sub SplashScreen1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' A modal display reveals the close link, which turns off click-to-close in
        ' SplashScreen1_Click.
        If Modal Then
            CloseLabel.Visible = True
        End If
    End Sub

    Private Sub BrinebexLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrinebexLogo.Click

        Process.Start(My.Settings.GroupUrl)

    End Sub

    Private Sub BrinebexIxvofenLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrinebexIxvofenLogo.Click

        Process.Start(My.Settings.CompanyUrl)

    End Sub

    Private Sub SplashScreen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click, MainLayoutPanel.Click

        ' Closes the form only in non-modal use, so a modal dialog needs the close link to close.
        If Me.CloseLabel.Visible = False Then
            Me.Close()
        End If

    End Sub

    Private Sub SplashScreen1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then SplashScreen1_Click(sender, e)

        If e.KeyCode = Keys.F12 Then ToggleSizeMode(BrinebexLogoLeft)
        If e.KeyCode = Keys.F12 Then ToggleSizeMode(BrinebexLogo)
        If e.KeyCode = Keys.F12 Then ToggleSizeMode(BrinebexHxLogo)
        If e.KeyCode = Keys.F12 Then ToggleSizeMode(BrinebexIxvofenLogo)

    End Sub

    Private Sub CloseLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseLabel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Steps the picture box to the next PictureBoxSizeMode value in the order GetValues returns.
    ''' After the last value it wraps to the first, so Zoom (4) goes back to Normal (0).
    ''' </summary>
    Private Sub ToggleSizeMode(ByVal pb As PictureBox)

        Dim sm As PictureBoxSizeMode = pb.SizeMode
        Dim t As Type = pb.SizeMode.GetType
        Dim a As Array = [Enum].GetValues(t)

        For i As Integer = 0 To a.Length - 1
            If pb.SizeMode = a(i) Then
                If i < a.Length - 1 Then
                    pb.SizeMode = a(i + 1)
                Else
                    pb.SizeMode = a(0)
                End If
                Exit For
            End If
        Next

    End Sub

End Class
