Option Compare Text
Option Explicit On
Option Strict On

Imports System.Xml

Namespace Brinebex.Ixvofen.SelProgNet
''' <summary>
''' The result rows of a project item, keyed by their id. A row from another document is copied
''' into the item's selection/results; removing a result also removes its row from the XML.
''' </summary>
Public Class ProjectItemResultsCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, ProjectItemResult)

    ''' <summary>
    ''' The owning item, whose Project supplies the target XmlDocument and the IsDirty flag.
    ''' </summary>
    Private ReadOnly _ProjectItem As ProjectItem

    Public Sub New(ByVal projectItem As ProjectItem)
        _ProjectItem = projectItem
    End Sub

    Public Overloads Function Add(ByVal row As XmlNode) As ProjectItemResult
        Dim doc As XmlDocument = _ProjectItem.Project.XmlDoc
        ' A row already in the project document is wrapped in place, while a row from another
        ' document is deep-copied into the item's selection/results, which is created where
        ' missing.
        If row.OwnerDocument IsNot doc Then
            Dim results As XmlNode = _ProjectItem.Xml.SelectSingleNode("selection/results")
            If results Is Nothing Then
                Dim selection As XmlNode = _ProjectItem.Xml.SelectSingleNode("selection")
                If selection Is Nothing Then selection = _ProjectItem.Xml.AppendChild(doc.CreateElement("selection"))
                results = selection.AppendChild(doc.CreateElement("results"))
            End If
            ' ImportNode only makes the copy belong to the project document and AppendChild
            ' attaches it; the attached copy, not the caller's node, is what the result wraps.
            row = results.AppendChild(doc.ImportNode(row, True))
            _ProjectItem.Project.IsDirty = True
        End If
        Dim result As New ProjectItemResult(_ProjectItem, row)
        ' The key comes from the row's id attribute, so adding an id already present throws
        ' ArgumentException; AddToProject in MainForm checks Contains first.
        MyBase.Add(result)
        Return result
    End Function

    Protected Overrides Function GetKeyForItem(ByVal item As ProjectItemResult) As String
        ' A row without an id attribute gets the key "" through the default property.
        Return item.Item("id")
    End Function

    ''' <summary>
    ''' Remove and RemoveAt both end here, so each removal also takes the row out of the XML.
    ''' </summary>
    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        RemoveXml(Me(index))
        MyBase.RemoveItem(index)
    End Sub

    Protected Overrides Sub ClearItems()
        ' Only the XML changes inside the loop, so enumerating Me is not disturbed; the entries
        ' themselves go afterwards.
        For Each result As ProjectItemResult In Me
            RemoveXml(result)
        Next
        MyBase.ClearItems()
    End Sub

    Private Sub RemoveXml(ByVal result As ProjectItemResult)
        ' A row already detached is skipped, but the project is still marked dirty.
        If result.Xml.ParentNode IsNot Nothing Then result.Xml.ParentNode.RemoveChild(result.Xml)
        _ProjectItem.Project.IsDirty = True
    End Sub

End Class

''' <summary>A result row of a project item; the default property reads the row's attributes.</summary>
Public Class ProjectItemResult
    Private ReadOnly _ProjectItem As ProjectItem
    Private ReadOnly _Xml As XmlNode

    Friend Sub New(ByVal projectItem As ProjectItem, ByVal row As XmlNode)
        _ProjectItem = projectItem
        _Xml = row
    End Sub

    Public ReadOnly Property ProjectItem() As ProjectItem
        Get
            Return _ProjectItem
        End Get
    End Property

    Public ReadOnly Property Xml() As XmlNode
        Get
            Return _Xml
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal name As String) As String
        Get
            Dim attr As XmlAttribute = _Xml.Attributes(name)
            If attr Is Nothing Then Return ""
            Return attr.Value
        End Get
    End Property

End Class
End Namespace
