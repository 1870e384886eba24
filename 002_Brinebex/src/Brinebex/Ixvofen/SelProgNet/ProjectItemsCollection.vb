Option Compare Text
Option Explicit On
Option Strict On

Imports System.Xml

Namespace Brinebex.Ixvofen.SelProgNet
''' <summary>
''' The items of a project, keyed by name without regard to case. Removing an item also removes
''' its Item element from the project XML.
''' </summary>
Public Class ProjectItemsCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, ProjectItem)

    Private ReadOnly _Project As Project

    Public Sub New(ByVal project As Project)
        MyBase.New(StringComparer.OrdinalIgnoreCase)
        _Project = project
    End Sub

    ''' <summary>Attaches the existing Item element of that name, or creates a new one.</summary>
    Public Overloads Function Add(ByVal name As String) As ProjectItem
        Dim item As New ProjectItem(name, _Project)
        MyBase.Add(item)
        Return item
    End Function

    ''' <summary>Creates an item whose selection is a copy of the given node.</summary>
    Public Overloads Function Add(ByVal name As String, ByVal node As XmlNode, ByVal makeUnique As Boolean) As ProjectItem
        Dim item As New ProjectItem(name, _Project, makeUnique)
        MyBase.Add(item)
        item.Xml = node
        Return item
    End Function

    Public Sub ChangeKey(ByVal item As ProjectItem, ByVal newKey As String)
        MyBase.ChangeItemKey(item, newKey)
    End Sub

    Protected Overrides Function GetKeyForItem(ByVal item As ProjectItem) As String
        Return item.Name
    End Function

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        RemoveXml(Me(index))
        MyBase.RemoveItem(index)
    End Sub

    Protected Overrides Sub ClearItems()
        For Each item As ProjectItem In Me
            RemoveXml(item)
        Next
        MyBase.ClearItems()
    End Sub

    Private Sub RemoveXml(ByVal item As ProjectItem)
        Dim node As XmlNode = item.Xml
        If node IsNot Nothing Then node.ParentNode.RemoveChild(node)
        _Project.IsDirty = True
    End Sub

End Class
End Namespace
