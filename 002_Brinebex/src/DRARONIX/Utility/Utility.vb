' Keeps a most-recently-used list of strings that compares text case-insensitively, and counts
' application usage in XML. MruCollection builds on the case-insensitive Contains, IndexOf and
' Remove, keeps its newest entry at index 0 and raises CollectionChanged after changes.
' UsageLogger loads an XML log from the "UsageLog" setting when it is created. It counts
' selections in memory through Log, and on Close adds this session to one run-time bucket and
' writes the XML back to the setting.
Imports System.ComponentModel
Imports System.Text
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace DRARONIX.Utility
''' <summary>
''' Shadowing hides the base methods only when the object is used through this type; calls through a
''' StringCollection reference still compare case-sensitively.
''' </summary>
Public Class CaseInsensitiveStringCollection
    Inherits Specialized.StringCollection

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Scans with String.Compare set to ignore case; if no item matches, the function ends without
    ''' a Return and so gives False.
    ''' </summary>
    Public Shadows Function Contains(ByVal value As String) As Boolean
        For i As Integer = 0 To Me.Count - 1
            If String.Compare(value, MyBase.Item(i), True) = 0 Then
                Return True
            End If
        Next
    End Function

    Public Shadows Function IndexOf(ByVal value As String) As Integer
        For i As Integer = 0 To Me.Count - 1
            If String.Compare(value, MyBase.Item(i), True) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Removes only the first entry that matches, ignoring case; a value that is not present is
    ''' ignored.
    ''' </summary>
    Public Shadows Sub Remove(ByVal value As String)
        Dim index As Integer = Me.IndexOf(value)
        If index > -1 Then
            MyBase.RemoveAt(index)
        End If
    End Sub
End Class

Public Class MruCollection
    Inherits CaseInsensitiveStringCollection

    Private _Capacity As Integer = 5

    <XmlAttribute()> Public Property Capacity() As Integer
        Get
            Return Me._Capacity
        End Get
        Set(ByVal value As Integer)
            ' Values below 1 are raised to 1, so a capacity of 0 keeps one entry; Trim then drops
            ' the oldest entries past the new limit.
            Me._Capacity = Math.Max(value, 1)
            Me.Trim()
        End Set
    End Property

    Private _SuppressEvents As Boolean = False
    Public Overloads Sub Add(ByVal value As String)
        ' A value already at index 0 leaves the list unchanged and raises no event; otherwise any
        ' copy is moved or inserted to the front. Me.Remove is this class's Remove, so while
        ' events are not suppressed it also raises CollectionChanged.
        If Me.IndexOf(value) <> 0 Then
            Me.Remove(value)
            Me.Insert(0, value)
            Me.Trim()
            If Not Me._SuppressEvents Then
                Me.OnCollectionChanged()
            End If
        End If
    End Sub

    Public Shadows Sub Remove(ByVal value As String)
        MyBase.Remove(value)
        If Not Me._SuppressEvents Then
            Me.OnCollectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' Each Add puts its item at the front, so the list comes out reversed: loading {"a","b","c"}
    ''' with capacity 2 gives c, b. CollectionChanged is raised once at the end, even for Nothing.
    ''' </summary>
    Public Sub Load(ByVal collection As IList)
        Me.Clear()
        If collection IsNot Nothing Then
            Me._SuppressEvents = True
            For i As Integer = 0 To collection.Count - 1
                Me.Add(collection(i))
            Next
            Me._SuppressEvents = False
        End If
        If Not Me._SuppressEvents Then
            Me.OnCollectionChanged()
        End If
    End Sub

    Public Overrides Function ToString() As String
        Dim result As New System.Text.StringBuilder()
        For i As Integer = 0 To Me.Count - 1
            If i > 0 Then
                result.AppendLine()
            End If
            result.Append(Me(i))
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Removes from the end, where the least recently added entries sit.
    ''' </summary>
    Protected Sub Trim()
        Do While Me.Count > Me.Capacity
            Me.RemoveAt(Me.Count - 1)
        Loop
    End Sub

    Public Event CollectionChanged As EventHandler
    Protected Sub OnCollectionChanged()
        Console.WriteLine(Now & " MruCollection.OnCollectionChanged")
        RaiseEvent CollectionChanged(Me, EventArgs.Empty)
    End Sub
End Class

End Namespace

''' <summary>
''' The session start is taken when the logger is created, and the XML is loaded in the constructor.
''' Close must run for the session to be recorded.
''' </summary>
Public Class UsageLogger
    Inherits System.ComponentModel.Component

    Private _StartTime As DateTime = Now
    Private _XmlDoc As New XmlDocument
    Public ReadOnly Property XmlDoc() As XmlDocument
        Get
            Return _XmlDoc
        End Get
    End Property

    ''' <summary>
    ''' Used to keep track of counts compatible with the legacy implementation.
    ''' </summary>
    Private Counters As New Hashtable

    ''' <summary>
    ''' Each RunTime bucket has an upper bound in minutes, and buckets are listed in rising order.
    ''' </summary>
    Private Const DefaultUsageLog As String = "<UsageLog>" _
                                            & "<RunTime minutes=""0"" count=""0"" />" _
                                            & "<RunTime minutes=""5"" count=""0"" />" _
                                            & "<RunTime minutes=""15"" count=""0"" />" _
                                            & "<RunTime minutes=""60"" count=""0"" />" _
                                            & "<RunTime minutes=""240"" count=""0"" />" _
                                            & "<RunTime minutes=""999999"" count=""0"" />" _
                                            & "</UsageLog>"
    Private Closed As Boolean = False
    Public Sub New()
        LoadData()
    End Sub 'New

    Public Sub Close()
        SaveData()
        Closed = True
    End Sub

    ''' <summary>
    ''' Counts are held in memory for the session only, keyed by the exact productType string, until
    ''' SaveData merges them.
    ''' </summary>
    Public Sub Log(ByVal productType As String)
        If Counters.ContainsKey(productType) Then
            Counters.Item(productType) += 1
        Else
            Counters.Item(productType) = 1
        End If
    End Sub

    Protected Sub LoadData()
        If My.Settings.Item("UsageLog") IsNot Nothing AndAlso Not String.IsNullOrEmpty(My.Settings("UsageLog")) Then
            XmlDoc.LoadXml(My.Settings.Item("UsageLog").ToString())
        Else
            XmlDoc.LoadXml(DefaultUsageLog)
            ' An "earliest" attribute is set only when a new log is created, in the round-trip "O"
            ' date format.
            XmlDoc.DocumentElement.SetAttribute("earliest", Now.ToString("O"))
        End If
    End Sub 'LoadData

    Protected Sub SaveData()
        XmlDoc.DocumentElement.SetAttribute("latest", Now.ToString("O"))

        'Find the total run time of this Application session 
        Dim sessionLengthInMinutes As Integer = Now.Subtract(_StartTime).TotalMinutes
        'Find the appropriate bucket nodes which is >= total run time and increment the counts on those nodes by 1

        Dim Buckets As XmlNodeList = XmlDoc.SelectNodes("//RunTime")
        Dim i As Integer
        For i = 0 To Buckets.Count - 1
            Dim Bucket As XmlNode = Buckets(i)
            ' The session length is a whole number of minutes, and only the first bucket whose
            ' bound is above it is counted. For example, 7 minutes passes 0 and 5 and counts in
            ' the 15 bucket; a 0-minute session counts in the 5 bucket.
            If sessionLengthInMinutes < CDbl(Bucket.Attributes("minutes").Value) Then
                Dim att = Bucket.Attributes("count")
                att.Value = CDbl(att.Value) + 1

                ' Each product type gets one Selection child per bucket, created with count 0 the
                ' first time, and this session's total is added to it.
                For Each selectionType As String In Counters.Keys
                    Const XPathNodenameByAttribute As String = "Selection[@type={0}]"
                    Dim xpath As String = [String].Format(XPathNodenameByAttribute, Brinebex.Ixvofen.XmlUtil.XPathLiteral(selectionType))

                    Dim selectionNode As XmlNode = Bucket.SelectSingleNode(xpath)
                    If selectionNode Is Nothing Then
                        selectionNode = XmlDoc.CreateElement("Selection")
                        DirectCast(selectionNode, XmlElement).SetAttribute("type", selectionType)
                        DirectCast(selectionNode, XmlElement).SetAttribute("count", "0")
                        Bucket.AppendChild(selectionNode)
                    End If
                    Dim selectionAttr As XmlAttribute = selectionNode.Attributes("count")
                    selectionAttr.Value = selectionAttr.Value + Counters.Item(selectionType)

                Next

                Exit For
            End If
        Next

        ' The XML is stored back into the setting; this code does not call My.Settings.Save.
        My.Settings.Item("UsageLog") = XmlDoc.OuterXml
    End Sub 'SaveData
End Class
