' Represents one Item element in its project's XmlDocument, found again by its name attribute each
' time Xml is read rather than through a stored node. Requirements and Results are in-memory
' copies of the item's selection/requirements attributes and selection/results rows, rebuilt by
' UpdateCollections whenever the item is loaded or its XML replaced. Renaming runs through
' EnsureUniqueName and then updates the project's collection key and the XML name attribute
' together.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Specialized
Imports System.Text.RegularExpressions
Imports System.Xml

Namespace Brinebex.Ixvofen.SelProgNet
Public Class ProjectItem
	Private _Name As String = String.Empty
	Private _Project As Project = Nothing
	Private _Xml As XmlNode = Nothing
	Private _Requirements As NameValueCollection
	Private _Results As ProjectItemResultsCollection

	Public Property Name() As String
		Get
			Return _Name
		End Get
		Set(ByVal value As String)
			If value <> _Name Then
				' Forcing uniqueness turns a clash into a numbered variant instead of an empty
				' name.
				Dim safeName As String = ProjectItem.EnsureUniqueName(value, Me.Project, True)
				Me.Project.Items.ChangeKey(Me, safeName)
				' This must run before _Name changes, because Xml locates the node by the current
				' name.
				Xml.Attributes("name").Value = safeName
				_Name = safeName
				Me.Project.IsDirty = True
			End If
		End Set
	End Property

	Public ReadOnly Property Project() As Project
		Get
			Return _Project
		End Get
	End Property

	Public ReadOnly Property ProductType() As String
		Get
			If Xml IsNot Nothing Then
				' The type attribute of the selection child gives the product type; a missing or
				' empty attribute yields Nothing.
				Dim ndr As XmlNode = Xml.SelectSingleNode("selection/@type")
				If ndr IsNot Nothing AndAlso ndr.Value <> "" Then
					Return ndr.Value
				End If
			End If
			Return Nothing
		End Get
	End Property

	Public Property Xml() As XmlNode
		Get
            ' The node is looked up afresh on every read, so it reflects renames and replacements;
            ' Nothing when no Item carries this name.
            Return Project.XmlDoc.SelectSingleNode("//Item[@name=" & XPathLiteral(Name) & "]")
        End Get
		Set(ByVal Value As XmlNode)
			Dim itemNode As XmlNode = Project.XmlDoc.SelectSingleNode("/*/Item[@name=" + XPathLiteral(Name) + "]")
			If Not itemNode Is Nothing Then
				' The children are copied to a list first because removing nodes while enumerating
				' the live ChildNodes list would skip some of them.
				For Each child As XmlNode In itemNode.ChildNodes.Cast(Of XmlNode)().ToList()
					itemNode.RemoveChild(child)
				Next
			End If
			' A deep copy of Value is imported, so the caller's node is left unchanged and the
			' document owns the copy.
			itemNode.AppendChild(Project.XmlDoc.ImportNode(Value, True))
			itemNode = itemNode.SelectSingleNode("selection/results")
			' Stored results are cleared so they cannot outlive the selection they came from;
			' RemoveAll also drops that element's attributes.
			If Not itemNode Is Nothing Then itemNode.RemoveAll()
			Project.IsDirty = True
			UpdateCollections()
		End Set
	End Property

	Default Public ReadOnly Property Item(ByVal name As String) As String
		Get
			' Any other name is treated as an XPath relative to the item node, returning the
			' matched node's Value or an empty string when nothing matches.
			If name = "Name" Then
				Return Me.Name
			End If
			Dim n As XmlNode = Xml.SelectSingleNode(name)
			If n Is Nothing Then Return ""
			Return n.Value
		End Get
	End Property

	Public ReadOnly Property Requirements() As NameValueCollection
		Get
			If _Requirements Is Nothing Then
				_Requirements = New NameValueCollection
			End If

			Return _Requirements
		End Get
	End Property

	Public ReadOnly Property Results() As ProjectItemResultsCollection
		Get
			If _Results Is Nothing Then
				_Results = New ProjectItemResultsCollection(Me)
			End If
			Return _Results
		End Get
	End Property

	'Called from within project: always use safename
	Friend Sub New(ByVal name As String, ByVal project As Project, Optional ByVal makeUnique As Boolean = False)
        If project Is Nothing Then
            Throw New ArgumentNullException("project")
        End If
        'if existing name: load
        Dim itemNode As XmlNode = project.XmlDoc.SelectSingleNode("/*/Item[@name=" + XPathLiteral(name) + "]")
        ' An existing Item element with this name is adopted as is; no element is created and the
        ' project is not marked dirty.
        If Not itemNode Is Nothing Then
            _Name = name
            _Project = project
            UpdateCollections()
            Exit Sub
        End If
        If name = "" Then
            ' An empty name becomes "Item 1", numbered on if taken, e.g. "Item 2".
            name = "Item 1"
            makeUnique = True
        End If
        _Name = EnsureUniqueName(name, project, makeUnique)

        _Project = project
        Dim newEl As XmlElement = project.XmlDoc.CreateElement("Item")
        Dim newAttr As XmlAttribute = project.XmlDoc.CreateAttribute("name")
        newAttr.Value = _Name
        newEl.Attributes.Append(newAttr)
        ' New items are appended as the last child of the document root.
        project.XmlDoc.DocumentElement.AppendChild(newEl)
        project.IsDirty = True
        _Results = New ProjectItemResultsCollection(Me)
    End Sub

	Private Sub UpdateCollections()
		If _Requirements Is Nothing Then
			_Requirements = New NameValueCollection
		End If
		' Requirements are cleared and refilled, so attributes removed from the XML do not linger.
		_Requirements.Clear()
		Dim nodeRequirement As XmlNode = Xml.SelectSingleNode("selection/requirements")
		If Not nodeRequirement Is Nothing Then
			For Each item As XmlAttribute In nodeRequirement.Attributes
				_Requirements.Add(item.Name, item.Value)
			Next
		End If
		_Results = New ProjectItemResultsCollection(Me)
		If Not Xml Is Nothing Then
            For Each node As XmlNode In Xml.SelectNodes("selection/results/row")
                ' Rows whose id is already present are skipped, so with duplicate ids the first
                ' row wins.
                If Not Results.Contains(node.Attributes("id").Value) Then
                    Results.Add(node)
                End If
			Next
		End If
	End Sub

	Public Shared Function EnsureUniqueName(ByVal name As String, ByVal project As Project, Optional ByVal force As Boolean = False) As String
		Dim newName As String = name
		' Names are compared case-insensitively under Option Compare Text.
		For Each item As ProjectItem In project.Items
			If item.Name = name Then
				newName = ""
				Exit For
			End If
		Next
		If newName = name Then Return name
		' Without force, a taken name is reported as an empty string.
		If Not force Then Return ""
		'force: new name from name12-pattern.
		'e.g. MT24 is given as new name but already exists
		Dim stripped As String = ""
		Dim number As String = ""
		' Only a name ending in digits after a digit-free prefix splits, e.g. "MT24" into "MT" and
		' "24"; "A1B2" does not match and is treated as having no number.
		Dim matches As MatchCollection = Regex.Matches(name, "^(\D*)(\d+)$")
		If matches.Count > 0 AndAlso matches(0).Groups.Count > 2 Then
			stripped = matches(0).Groups(1).Value
			number = matches(0).Groups(2).Value
		Else
			stripped = name
			number = "1"
		End If
		newName = ""
		' A digit run too large for Int32 makes this conversion throw.
		Dim num As Integer = Convert.ToInt32(number)
		' One hundred candidates are tried from the original number upward, e.g. MT24 through
		' MT123, or Pump1 through Pump100 for "Pump".
		For i As Integer = num To num + 99
			newName = EnsureUniqueName(stripped + CStr(i), project, False)
			If newName <> "" Then Return newName
		Next
		Throw New Exception(String.Format("No unique name beginning with '{0}' could be generated after {1} attempts.", stripped, 99))
	End Function

	Private Shared Function XPathLiteral(ByVal value As String) As String
		If value Is Nothing Then value = ""
		If Not value.Contains("'") Then Return "'" & value & "'"
		If Not value.Contains("""") Then Return """" & value & """"
		' When both quote kinds occur, the text is split at each apostrophe, e.g. O'Brien "x"
		' becomes concat('O', "'", 'Brien "x"').
		Return "concat('" & value.Replace("'", "', ""'"", '") & "')"
	End Function


	Public Overrides Function ToString() As String
		Return MyBase.ToString + " {Name=" & Name & ", ProductType=" & ProductType & ", Results=" & Results.Count & "}"
	End Function

End Class
End Namespace
