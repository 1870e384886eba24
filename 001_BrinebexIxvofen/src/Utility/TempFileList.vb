Imports System.IO

Namespace Utility
    ''' <summary>
    ''' Provides disposable temporary file list management.
    ''' </summary>
    ''' <remarks>Temporary files are automatically deleted upon disposing of the list object.</remarks>
    Public Class TempFileList
        Implements IDisposable

        ''' <summary>
        ''' Names are not deduplicated. A name added twice is deleted twice, and File.Delete on a
        ''' missing file does not throw.
        ''' </summary>
        Private _FileList As New List(Of String)
        ''' <summary>
        ''' Gets file list.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Not intended for use outside of this class.</remarks>
        Protected ReadOnly Property FileList As List(Of String)
            Get
                Return _FileList
            End Get
        End Property

        ''' <summary>
        ''' Creates and adds a temporary file to the list and returns the filename.
        ''' </summary>
        ''' <returns>Temporary filename.</returns>
        ''' <remarks></remarks>
        Public Function Add() As String
            ' A typed Nothing selects Add(String), which then creates the temporary file.
            Return Add(CType(Nothing, String))
        End Function

        ''' <summary>
        ''' Adds a file name to the end of the list of files to be deleted.
        ''' </summary>
        ''' <param name="filename">Name of file to be managed. If not specified, a temporary file is created and managed.</param>
        ''' <returns>Name of file added to list.</returns>
        ''' <remarks>The file will be deleted when this object is disposed.</remarks>
        Public Function Add(ByVal filename As String) As String
            Dim result As String
            ' GetTempFileName creates the file on disk, so the list tracks a real file.
            If String.IsNullOrEmpty(filename) Then filename = Path.GetTempFileName
            Try
                ' combine into fully qualified file name
                result = Path.Combine(Path.GetTempPath, filename)
            Catch ex As Exception
                result = Path.GetTempFileName
            End Try
            FileList.Add(result)
            Console.WriteLine(String.Format("Added '{0}'", result))
            Return result
        End Function

        ''' <summary>
        ''' Adds a file name to the end of the list of files to be deleted. Caution: Do not use this with a file that has no extension.
        ''' </summary>
        ''' <param name="filename">Name (without extension) of file to be managed. If null, creates a temporary file name and appends extension.</param>
        ''' <param name="extension">Extension of file to be managed. Defaults to ".tmp" if null. Leading period optional. May be specified as ".*".</param>
        ''' <returns>Name of file added to list.</returns>
        ''' <remarks>The file will be deleted when this object is disposed.</remarks>
        Public Function Add(ByVal filename As String, ByVal extension As String) As String
            ' Stripping the extension leaves the created .tmp file on disk; the check below
            ' removes it when another extension is used. Example: ...\tmpA1.tmp with "xml" tracks
            ' ...\tmpA1.xml and deletes ...\tmpA1.tmp.
            If String.IsNullOrEmpty(filename) Then filename = Path.ChangeExtension(Path.GetTempFileName, Nothing)
            If String.IsNullOrEmpty(extension) Then extension = ".tmp"
            ' "xml" becomes ".xml"; ".*" passes through unchanged.
            If Not extension.StartsWith(".") Then extension = "." & extension
            If extension.ToLower <> ".tmp" Then File.Delete(filename & ".tmp")
            Return Add(filename & extension)
        End Function

        ''' <summary>
        ''' Deletes managed temporary files.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Delete()
            Dim s As String
            ' Each delete has its own Try, so one locked file does not stop the rest. The list is
            ' cleared afterwards, failures included, so files that failed to delete are no longer
            ' tracked.
            For Each s In _FileList
                Try
                    ' microsoft's examples show deleting a file that may not exist without using if exists
                    File.Delete(s)
                    Console.WriteLine(String.Format("Deleted '{0}'", s))
                Catch ex As Exception
                    Console.WriteLine(String.Format("Deleting '{0}'; {1}", s, ex.Message))
                End Try
            Next
            _FileList.Clear()
        End Sub

#Region " IDisposable Support "
        Private disposedValue As Boolean = False        ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                ' Files are deleted only on an explicit Dispose; this class declares no finalizer.
                If disposing Then
                    Me.Delete()
                End If
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
