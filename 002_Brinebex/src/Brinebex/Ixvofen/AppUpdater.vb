Option Compare Text

Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Xml

Imports NLog
Imports System.Diagnostics.CodeAnalysis

Namespace Brinebex.Ixvofen

  ''' <summary>
  ''' Decides which update channel the current user belongs to, points an external updater program's
  ''' INI file at that channel's URL, and runs that program to look for updates. Construction, or
  ''' setting UserName, pings the host of the configured source and classifies the user. For users
  ''' who are not External it then reads the source XML and rewrites the URL= line of the INI file.
  ''' Checks launch the updater executable beside the program and read its exit code: interactive
  ''' checks report through message boxes, while silent checks run on a background thread and only
  ''' set UpdateAvailable. Both raise OnBegin before launching and OnComplete in their Finally
  ''' block.
  ''' </summary>
  <SuppressMessage("Microsoft.Design", "CA1020", Justification:=".")>
  Public Class AppUpdater

#Region " Private Constants "

    ' The UpdaterSourceUrl setting; a relative one is taken from the program folder.
    Public Shared ReadOnly Property UpdaterSourceUrl() As String
      Get
        ' The trailing slash makes the program folder a directory base, so a relative setting such
        ' as updates.xml resolves inside that folder instead of replacing the folder's last
        ' segment; an absolute setting replaces the base entirely.
        Return New Uri(New Uri(Global.My.Application.Info.DirectoryPath & "/"), Global.My.Settings.UpdaterSourceUrl).AbsoluteUri
      End Get
    End Property

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Shared by all instances and also used by the shared IsAvailable check.
    ''' </summary>
    Protected Shared Logger As Logger = LogManager.GetCurrentClassLogger()

    ''' <summary>
    ''' Keeps the thread of the latest background check so AbortCheckForUpdates can reach it; each
    ''' BackgroundCheckForUpdates call replaces it.
    ''' </summary>
    Private UpdaterThread As Thread

    ''' <summary>
    ''' Written by the silent check, possibly from the worker thread, and read through
    ''' UpdateAvailable; it stays False until a silent check sees exit code 0.
    ''' </summary>
    Private _UpdateAvailable As Boolean = False

#End Region

#Region " Public Events "

    Public Event OnBegin(ByVal sender As Object)
    Public Event OnComplete(ByVal sender As Object)

#End Region

#Region " New "

    Public Sub New()
      Me.New("", False)
    End Sub

    Public Sub New(immediateCheck As Boolean)
      Me.New("", immediateCheck)
    End Sub

    Public Sub New(userName As String)
      Me.New(userName, False)
    End Sub

    ''' <summary>
    ''' The other constructors forward here with an empty user name, which GetUserType replaces with
    ''' the current Windows identity.
    ''' </summary>
    Public Sub New(userName As String, immediateCheck As Boolean)
      Initialize(userName)
      If immediateCheck Then
        ' The silent check runs on a new thread, so construction returns before the check ends.
        BackgroundCheckForUpdates()
      End If
    End Sub

    ''' <summary>
    ''' GetUserType stores the classified type before UpdateIniFile runs, and GetUpdaterUrl picks
    ''' its Url node by that stored type, so this order is needed. Exceptions are swallowed here.
    ''' </summary>
    Protected Sub Initialize(Optional userName As String = "")
      Try
        Dim currentType As UserType = GetUserType(userName)
        If currentType <> Brinebex.Ixvofen.UserType.External Then
          UpdateIniFile()
        End If
      Catch ex As Exception
      End Try
    End Sub

#End Region

#Region " Public Properties "

    Public Property UserName() As String
      Get
        Return _userName
      End Get
      Set(ByVal value As String)
        _userName = value
        ' Setting the name re-runs classification, which also overwrites the stored user type and
        ' may rewrite the INI file.
        Initialize(_userName)
      End Set
    End Property

    Public Property UserType() As UserType
      Get
        Return _userType
      End Get
      Set(ByVal value As UserType)
        _userType = value
        ' Unlike Initialize, this rewrites the INI file for any type, External included, and skips
        ' the reachability ping.
        UpdateIniFile()
      End Set
    End Property

    Public ReadOnly Property UpdateAvailable() As Boolean
      Get
        Return _UpdateAvailable
      End Get
    End Property

    Protected ReadOnly Property AssemblyPath() As String
      Get
        Return IO.Path.Combine(Global.My.Application.Info.DirectoryPath, Global.My.Application.Info.AssemblyName)
      End Get
    End Property

    Public ReadOnly Property UpdaterProgramName() As String
      Get
        ' The two parts are joined without a separator, so for assembly Foo in folder C:\App this
        ' gives C:\App\FooUpdater.exe.
        Return AssemblyPath & "Updater.exe"
      End Get
    End Property

    Public ReadOnly Property UpdaterConfigFile() As String
      Get
        ' Only a file name, e.g. FooUpdates.txt; GetUpdaterUrl appends it to the channel's base
        ' URL.
        Return Global.My.Application.Info.AssemblyName & "Updates.txt"
      End Get
    End Property

    Public ReadOnly Property IniFile() As String
      Get
        ' For example, C:\App\FooUpdater.exe becomes C:\App\FooUpdater.ini.
        Return IO.Path.ChangeExtension(UpdaterProgramName, ".ini")
      End Get
    End Property

    Public ReadOnly Property IniFileContent() As String
      Get
        Try
          Using sr As New IO.StreamReader(IniFile)
            Return sr.ReadToEnd()
          End Using
        Catch ex As Exception
          ' A read failure returns the error text plus the path instead of throwing, so the check
          ' methods can append this to their diagnostics without another try block.
          Return ex.Message & ControlChars.NewLine & IniFile
        End Try
      End Get
    End Property

#End Region

#Region " Private Variables "

    Private _userName As String = ""
    Private _userType As UserType = Brinebex.Ixvofen.UserType.External

#End Region

#Region " Private Methods "

    Protected Function GetUpdaterUrl() As String
      Dim updaterDoc As New XmlDocument()
      Try
        Dim settings As New XmlReaderSettings()
        ' DTD declarations in the source document are skipped rather than processed.
        settings.DtdProcessing = DtdProcessing.Ignore
        Using reader As XmlReader = XmlReader.Create(UpdaterSourceUrl, settings)
          updaterDoc.Load(reader)
        End Using
        ' Selects the first Url element anywhere in the document whose userType attribute equals
        ' the enum name, e.g. Tester.
        Dim nodeXPath As String = String.Format("//Url[@userType='{0}']", UserType.ToString())
        Dim urlNode As XmlNode = updaterDoc.SelectSingleNode(nodeXPath)
        If urlNode IsNot Nothing Then
          Dim baseUrl As String = urlNode.InnerText
          If baseUrl.EndsWith("/") = False Then
            baseUrl &= "/"
          End If
          ' A base without a trailing slash gets one, so a base ending in /updates and the file
          ' FooUpdates.txt give .../updates/FooUpdates.txt.
          Return String.Format("{0}{1}", baseUrl, UpdaterConfigFile)
        Else
          ' An empty result means no Url node for this type. Load and XPath errors also end in an
          ' empty result, and UpdateIniFile then leaves the file alone.
          Return ""
        End If
      Catch ex As Exception
        Logger.DebugException("GetUpdaterUrl exception: " & ex.Message, ex)
        Return ""
      End Try
    End Function

    Public Function GetUserType(Optional ByVal userName As String = "") As UserType
      Dim currentType As UserType = Brinebex.Ixvofen.UserType.External

      ' If the source host does not answer a ping, the method returns External at once, without
      ' updating the stored name or type.
      If IsAvailable(New Uri(UpdaterSourceUrl).Host) = False Then
        Return currentType
      End If

      Try
        If String.IsNullOrEmpty(userName) Then
          userName = Security.Principal.WindowsIdentity.GetCurrent().Name
        End If
        ' The domain prefix of the account name decides Internal; any other name stays External.
        If userName.Contains("EXAMPLECORP\") Then
          currentType = Brinebex.Ixvofen.UserType.Internal
        End If

        ' Test if user is member of only ONE of the internal user groups
        If currentType = Brinebex.Ixvofen.UserType.Internal Then
          ' The group checks use the thread's principal, not the passed name. A principal that is
          ' not a WindowsPrincipal throws here, and the catch leaves the type as Internal. Tester
          ' is checked last, so a member of both groups ends up as Tester.
          If CType(System.Threading.Thread.CurrentPrincipal, Security.Principal.WindowsPrincipal).IsInRole("EMEAEXAMPLECORP\APP_Systems") Then
            currentType = Brinebex.Ixvofen.UserType.Developer
          End If
          If CType(System.Threading.Thread.CurrentPrincipal, Security.Principal.WindowsPrincipal).IsInRole("EMEAEXAMPLECORP\APP_Tester") Then
            currentType = Brinebex.Ixvofen.UserType.Tester
          End If
        End If

        Logger.Debug(String.Format("GetUserType: UserName={0}, UserType={1}", userName, currentType.ToString()))
      Catch ex As Exception
        Logger.DebugException("GetUserType exception: " & ex.Message, ex)
      End Try

      ' These are stored even after an exception, so the fields hold whatever was determined up to
      ' that point.
      _userName = userName
      _userType = currentType

      Return currentType
    End Function

#End Region

#Region " Public Methods "

    Public Sub BackgroundCheckForUpdates()
      ' The thread start passes no argument, so the optional pause takes its default of 1000 ms.
      UpdaterThread = New Thread(AddressOf CheckForUpdatesSilent)
      UpdaterThread.Start()
    End Sub

    Public Sub AbortCheckForUpdates()
      If UpdaterThread IsNot Nothing Then
        ' Does nothing when no background check was started.
        UpdaterThread.Abort()
      End If
    End Sub

    Public Sub ConfigureUpdates()
      Try
        Logger.Debug("ConfigureUpdates: Start")
        ' Starts the updater in configure mode without waiting for it to exit; Close only releases
        ' the process handle.
        Dim proc As Process = Process.Start(UpdaterProgramName, "/configure")
        proc.Close()
      Catch ex As Exception
        Logger.Warn("ConfigureUpdates: Error=" & ex.Message)
      End Try
      Logger.Debug("ConfigureUpdates: End")
    End Sub

    Public Sub CheckForUpdates()
      Try
        Logger.Debug("CheckForUpdates: Start")
        RaiseEvent OnBegin(Me)

        Dim proc As Process = Process.Start(UpdaterProgramName, "/checknow -minuseractions")
        ' Blocks the calling thread until the updater exits, and the message boxes below are shown
        ' from that same thread.
        proc.WaitForExit()
        Dim exitCode As Integer = proc.ExitCode
        proc.Close()

        ' Reference: http://msdn.microsoft.com/en-us/library/windows/desktop/aa376001(v=vs.85).aspx
        ' and http://msdn.microsoft.com/en-us/library/cc231200.aspx
        Select Case exitCode
          Case 0 ' ERROR_SUCCESS
            ' update was found
            Logger.Debug("CheckForUpdates: update available...")

          Case &HE0000011, &H11 ' on Linux only the low byte of the exit code arrives
            ' no update was available
            Logger.Debug("CheckForUpdates: no update available.")
            MessageBox.Show("Your software is up to date", "Check For Updates", MessageBoxButtons.OK, MessageBoxIcon.Information)

          Case Else
            Dim msg As New Text.StringBuilder()
            msg.AppendLine("Update check could not be completed")
            msg.AppendLine("Error Code: 0x" & exitCode.ToString("X"))
            ' Win32Exception turns the exit code into a system message; the loop appends it and
            ' the messages of any Win32Exception inner exceptions.
            Dim ex As New System.ComponentModel.Win32Exception(exitCode)
            Do
              msg.AppendLine(ex.Message)
              ex = CType(ex.InnerException, System.ComponentModel.Win32Exception)
            Loop Until ex Is Nothing

            msg.AppendLine("INI File=" & IniFile)
            ' The INI content is included so the report shows which URL the updater used.
            msg.AppendLine(IniFileContent)

            Logger.Warn(msg.ToString())

            MessageBox.Show(msg.ToString(), "Check For Updates", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select

      Catch ex As Exception
        Dim msg As New Text.StringBuilder()
        msg.AppendLine("Update check could not be completed")
        msg.AppendLine("Error: " & ex.Message)
        msg.AppendLine("INI File=" & IniFile)
        msg.AppendLine(IniFileContent)

        Logger.Warn(msg.ToString())

        MessageBox.Show(msg.ToString(), "Check For Updates", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Finally
        ' OnComplete is raised even when launching or checking failed.
        RaiseEvent OnComplete(Me)
      End Try
      Logger.Debug("CheckForUpdates: End")
    End Sub

    Public Sub CheckForUpdatesSilent(Optional pauseInterval As Integer = 1000)
      Try
        Logger.Debug("CheckForUpdatesSilent: Start")
        ' When started by BackgroundCheckForUpdates, this pause and both events happen on the
        ' worker thread, so event handlers run there too.
        Thread.Sleep(pauseInterval)
        RaiseEvent OnBegin(Me)

        Dim proc As Process = Process.Start(UpdaterProgramName, "/justcheck")
        proc.WaitForExit()
        Dim exitCode As Integer = proc.ExitCode
        proc.Close()

        ' Reference: http://msdn.microsoft.com/en-us/library/windows/desktop/aa376001(v=vs.85).aspx
        ' and http://msdn.microsoft.com/en-us/library/cc231200.aspx
        Select Case exitCode
          Case 0 ' ERROR_SUCCESS
            ' update was found
            _UpdateAvailable = True
            Logger.Debug("CheckForUpdatesSilent: update available...")

          Case &HE0000011, &H11 ' on Linux only the low byte of the exit code arrives
            ' no update was available
            _UpdateAvailable = False
            Logger.Debug("CheckForUpdatesSilent: no update available.")

          Case Else
            ' Error codes are only logged, and UpdateAvailable reports False just as it does when
            ' no update exists.
            _UpdateAvailable = False
            Logger.Debug("CheckForUpdatesSilent: update error code 0x" & exitCode.ToString("X"))
        End Select

        Logger.Debug("INI File=" & IniFile)
        Logger.Debug(IniFileContent)

      Catch ex As Exception
        Logger.Warn("CheckForUpdatesSilent: Error=" & ex.Message)
        Logger.Debug("INI File=" & IniFile)
        Logger.Debug(IniFileContent)
      Finally
        RaiseEvent OnComplete(Me)
        Logger.Debug("CheckForUpdatesSilent: End")
      End Try
    End Sub

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Only lines starting with URL= are changed, and the others are copied as read. The file stays
    ''' untouched when it is missing, when no URL can be obtained, or when the URL line already
    ''' matches.
    ''' </summary>
    Protected Sub UpdateIniFile()
      Try
        Dim iniFileName As String = IniFile
        If IO.File.Exists(iniFileName) = False Then
          ' INI file not found...
          Exit Sub
        End If

        Using sr As New IO.StreamReader(iniFileName)
          Dim content As New Text.StringBuilder()
          Do Until sr.EndOfStream
            Dim line As String = sr.ReadLine()
            If line.StartsWith("URL=") Then
              Dim newUrl As String = GetUpdaterUrl()
              If newUrl = "" Then
                Exit Sub
              End If
              newUrl = "URL=" & newUrl
              ' Under Option Compare Text this comparison ignores case, so a URL that differs only
              ' in case counts as unchanged.
              If newUrl = line Then
                ' Nothing to do: return!
                Exit Sub
              End If
              Logger.Debug("UpdateIniFile: Old " & line)
              Logger.Debug("UpdateIniFile: New " & newUrl)
              line = newUrl
            End If
            content.AppendLine(line)
          Loop
          ' The file is rewritten in place, so the reader is closed before the writer opens the
          ' same path.
          sr.Close()

          Using sw As New IO.StreamWriter(iniFileName)
            sw.Write(content.ToString())
            sw.Close()
          End Using
        End Using
      Catch ex As Exception
        Logger.DebugException("UpdateIniFile exception: " & ex.Message, ex)
      End Try
    End Sub

    Private Shared Function IsAvailable(ByVal host As String) As Boolean
      Dim available As Boolean = False
      Try
        ' Test if host is reachable...
        Using oPing As New Ping()
          ' Waits at most 1000 ms. Any failure, including an exception thrown by Send, leaves the
          ' result False.
          Dim oReply As PingReply = oPing.Send(host, 1000)
          If oReply.Status = IPStatus.Success Then
            available = True
          End If
        End Using
      Catch ex As Exception
      End Try

      Logger.Debug("Fast network availability check: " & available)

      Return available
    End Function

#End Region

  End Class

End Namespace
