Imports Microsoft.Win32

''' <summary>
''' Installer data of an installed product, read from the registry's uninstall entries
''' (HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall), found by DisplayName.
''' </summary>
Public Class MsiData

    Private Const UninstallKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"

    Public Sub New(ByVal productName As String)
        Using uninstall As RegistryKey = Registry.LocalMachine.OpenSubKey(UninstallKey)
            If uninstall Is Nothing Then Return
            For Each subKeyName As String In uninstall.GetSubKeyNames()
                Dim entry As RegistryKey = uninstall.OpenSubKey(subKeyName)
                If entry IsNot Nothing AndAlso String.Equals(CStr(entry.GetValue("DisplayName", "")), productName, StringComparison.OrdinalIgnoreCase) Then
                    HklmData = entry
                    Return
                End If
                If entry IsNot Nothing Then entry.Close()
            Next
        End Using
    End Sub

    ''' <summary>The product's uninstall key; Nothing where none is found.</summary>
    Public ReadOnly Property HklmData As RegistryKey

    ''' <summary>The installer's Comments (release information); empty where no data is found.</summary>
    Public ReadOnly Property Comments As String
        Get
            If HklmData Is Nothing Then Return String.Empty
            Return CStr(HklmData.GetValue("Comments", ""))
        End Get
    End Property

End Class
