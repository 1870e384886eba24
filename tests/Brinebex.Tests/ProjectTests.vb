Imports System.Xml
Imports Brinebex.Ixvofen.SelProgNet

Public Class ProjectTests

    ''' <summary>
    ''' Builds a minimal selection node whose rows get ids numbered from 1 in argument order, so
    ''' Selection("CA10", "CA12") gives rows 1 and 2; the "cool" type and duty "10" are what the
    ''' round-trip test reads back.
    ''' </summary>
    Private Shared Function Selection(ByVal ParamArray models() As String) As XmlNode
        Dim doc As New XmlDocument
        Dim rows As String = String.Join("", models.Select(Function(m, i) String.Format("<row id=""{0}"" model=""{1}"" />", i + 1, m)))
        doc.LoadXml("<selection type=""cool""><requirements duty=""10"" /><results>" & rows & "</results></selection>")
        Return doc.DocumentElement
    End Function

    ' Adds an item the way the results grid's "Add to project" does: the selection, then the chosen rows.
    Private Shared Function AddItem(ByVal project As Project, ByVal selection As XmlNode) As ProjectItem
        ' The empty name leaves naming to the project; the round-trip test expects "Item 1" then
        ' "Item 2" in order of adding.
        Dim item As ProjectItem = project.Items.Add("", selection, True)
        For Each row As XmlNode In selection.SelectNodes("results/row")
            item.Results.Add(row)
        Next
        Return item
    End Function

    <Fact>
    Public Sub SavedProjectOpensWithItsItemsAndResults()
        ' A fresh random file name keeps runs apart, and the Finally block deletes it even when an
        ' assertion fails.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".selprog")
        Try
            Dim project As New Project()
            AddItem(project, Selection("CA10", "CA12"))
            AddItem(project, Selection("CB20"))
            project.Engineer.Name = "Jo"
            project.FullPath = file
            project.Save()

            Dim reopened As New Project(file)
            Assert.Equal({"Item 1", "Item 2"}, reopened.Items.Select(Function(i) i.Name).ToArray())
            Assert.Equal({"CA10", "CA12"}, reopened.Items(0).Results.Select(Function(r) r("model")).ToArray())
            ' Item lookup by name ignores case here: "item 2" finds "Item 2".
            Assert.Equal("cool", reopened.Items("item 2").ProductType)
            Assert.Equal("10", reopened.Items(1).Requirements("duty"))
            Assert.Equal("Jo", reopened.Engineer.Name)
            ' Opening a saved file is expected to leave the project clean.
            Assert.False(reopened.IsDirty)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub CompressedProjectOpens()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".selprog")
        Try
            Dim project As New Project() With {.CompressProjectFiles = True}
            AddItem(project, Selection("CA10"))
            project.FullPath = file
            project.Save()
            ' A compressed file must not start with "<", so it is not plain XML text, yet it still
            ' opens.
            Assert.NotEqual(CByte(AscW("<"c)), IO.File.ReadAllBytes(file)(0))
            ' Results are looked up by the row's id string, so "1" is the first row.
            Assert.Equal("CA10", New Project(file).Items(0).Results("1")("model"))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub RenameToATakenNameGetsTheNextFreeNumber()
        Dim project As New Project()
        AddItem(project, Selection("CA10"))
        Dim second As ProjectItem = AddItem(project, Selection("CB20"))
        ' "ITEM 1" clashes with "Item 1" when case is ignored, so the number moves to the next
        ' free one, 3, and the given casing is kept.
        second.Name = "ITEM 1"
        Assert.Equal("ITEM 3", second.Name)
        Assert.Same(second, project.Items("item 3"))
        ' An empty string is expected back for a name that another item already holds.
        Assert.Equal("", ProjectItem.EnsureUniqueName("Item 1", project))
    End Sub

    <Fact>
    Public Sub RemovingItemsAndResultsRemovesTheirXml()
        Dim project As New Project()
        Dim first As ProjectItem = AddItem(project, Selection("CA10", "CA12"))
        AddItem(project, Selection("CB20"))
        first.Results.Remove(first.Results("1"))
        ' Removing a result must drop its row from the project XML, leaving one of the two rows.
        Assert.Equal(1, project.XmlDoc.SelectNodes("//Item[@name='Item 1']//row").Count)
        project.Items.Remove(first)
        Assert.Equal(1, project.XmlDoc.SelectNodes("/Project/Item").Count)
        project.Items.Clear()
        Assert.Equal(0, project.XmlDoc.SelectNodes("/Project/Item").Count)
        ' Each removal is expected to mark the project as changed.
        Assert.True(project.IsDirty)
    End Sub

End Class
