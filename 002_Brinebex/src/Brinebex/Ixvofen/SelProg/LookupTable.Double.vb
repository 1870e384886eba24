' Holds a Double-valued lookup table that loads from a file and hands out shared instances through
' a cache keyed by the lower-cased filename. GetTable goes through that cache. Add either returns
' the stored table and raises its request count, or resolves the path and builds a CacheEntry,
' whose constructor creates the table. Compress evicts entries oldest first by the time they were
' added.
Option Compare Text
Option Explicit On 

Namespace Brinebex.Ixvofen.SelProg

#Disable Warning BC40000 ' Type or member is obsolete
    <Obsolete("This class is unsafe in non-default cultures.  Use Brinebex.Ixvofen.LookupTables.LookupTable instead.")>
    Public Class LookupTable : Inherits LookupTable(Of Double)
#Enable Warning BC40000 ' Type or member is obsolete

        Private Shared Cache As New LookupTable.LookupTableCache

        Public Sub New(ByVal filename As String)
            Console.WriteLine("Created new LookupTable from file: " & filename)
            Me.Datafile = filename
        End Sub

        ''' <summary>
        ''' Return cached LookupTable
        ''' </summary>
        Public Shared Shadows Function GetTable(ByVal filename As String) As LookupTable
            ' Shadows the inherited GetTable, so callers of this type get instances from this
            ' class's own cache.
            Return Cache.Add(filename)
        End Function


#Region " Cache "

        ''' <summary>
        ''' Cache object that consists of a Hashtable for CacheEntries and methods to manipulate the list.
        ''' </summary>
        Protected Class LookupTableCache

            Private _Hashtable As New Hashtable

            ''' <summary>
            ''' Add LookupTable to the cache. If filename is already in the list, return the LookupTable. If not, create if and add it.
            ''' </summary>
            Public Function Add(ByVal filename As String) As LookupTable
                Dim entry As CacheEntry
                Dim key As String
                Dim path As String
                ' Lower-casing with the invariant culture makes the cache ignore case, so "A.txt"
                ' and "a.txt" share one entry.
                key = filename.ToLowerInvariant
                If Not _Hashtable.ContainsKey(key) Then
                    path = filename
                    ' A filename not found as given is combined with the DataPath setting. No
                    ' second existence check follows, so CacheEntry gets that combined path either
                    ' way.
                    If Not IO.File.Exists(path) Then
                        path = IO.Path.Combine(Global.My.Settings.Item("DataPath"), filename)
                    End If
                    entry = New CacheEntry(path)
                    _Hashtable.Add(key, entry)
                    Console.WriteLine("Added LookupTable to cache: " & path)
                Else
                    entry = CType(_Hashtable(key), CacheEntry)
                    ' Counts every request for this entry; creation counts as the first.
                    entry.CreateCount += 1
                End If
                Return entry.Table
            End Function

            ''' <summary>
            ''' Compress the cache by percentage
            ''' </summary>
            Public Sub Compress(Optional ByVal percentage As Integer = 100)
                ' CInt rounds half to even: 5 entries at 50 percent gives 2.5, which removes 2.
                ' The default of 100 removes all of them.
                Dim delCount As Integer = CInt((_Hashtable.Count * percentage) / 100)
                Dim idx As Integer
                Dim key As String
                Dim dtm As DateTime
                Dim entry As CacheEntry
                Dim minkey As String
                For idx = delCount To 1 Step -1
                    ' Each pass starts from Now and keeps the entry with the earliest TimeAdded.
                    ' The test is strict, so an entry stamped exactly Now is never picked.
                    dtm = Now
                    minkey = ""
                    For Each key In _Hashtable.Keys
                        entry = CType(_Hashtable(key), CacheEntry)
                        If entry.TimeAdded < dtm Then
                            minkey = key
                            dtm = entry.TimeAdded
                        End If
                    Next
                    ' An empty minkey means no entry was older than Now, so that pass removes
                    ' nothing.
                    If minkey <> "" Then
                        Console.WriteLine("Removing LookupTable from cache: " & CType(_Hashtable(minkey), CacheEntry).Key)
                        _Hashtable.Remove(minkey)
                    End If
                Next
            End Sub

            Public Sub Dump()
                Dim item As DictionaryEntry
                For Each item In _Hashtable
                    Dim entry As CacheEntry = CType(item.Value, CacheEntry)
                Next
            End Sub

            Protected Class CacheEntry
                Public Key As String
                Public Table As LookupTable
                Public TimeAdded As DateTime
                ''' <summary>
                ''' Stays -1 when the file does not exist; otherwise it holds the file length in
                ''' bytes.
                ''' </summary>
                Public Size As Integer = -1
                Public CreateCount As Integer = 1

                Public Sub New(ByVal filename As String)
                    ' The stored key is the lower-cased filename, and the table is built and the
                    ' file size read from that same lower-cased path.
                    Me.Key = filename.ToLowerInvariant
                    Me.Table = New LookupTable(Me.Key)
                    Me.TimeAdded = Now
                    Dim fi As New IO.FileInfo(Me.Key)
                    If fi.Exists Then
                        Me.Size = CInt(fi.Length)
                    End If
                End Sub
            End Class
        End Class

#End Region

    End Class


End Namespace
