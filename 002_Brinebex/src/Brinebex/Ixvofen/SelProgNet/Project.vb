' Keeps a project as one XmlDocument, loaded from a gzip-compressed or plain XML file or from a
' template, and written back with optional gzip compression. Name, Description, Engineer and
' Customer are held in memory and copied into the document by SaveData just before writing. Item
' entries live as Item elements in the same document and are wrapped by a lazily built
' ProjectItemsCollection tied to this project. Dirty state combines an explicit flag with an MD5
' hash of the document text taken after each load and save, so edits made directly to the XML also
' count as unsaved.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Xml
Imports Brinebex.Ixvofen.Translation

Namespace Brinebex.Ixvofen.SelProgNet
Public Class Project
    Private _Name As String = "New Project"
    Private _FullPath As String = String.Empty
    Private _Items As ProjectItemsCollection = Nothing

    Private _DirtyFlag As Boolean = False
    Private _Xml As New XmlDocument
    Private OldMD5Hash As String = String.Empty

    Private _Description As String = ""

    Public CompressProjectFiles As Boolean = False

    Public Engineer As New Person
    Public Customer As New Company

    Public Property IsDirty() As Boolean
        Get
            If _DirtyFlag = True Then
                Return True
            End If
            ' With the flag clear, the project is still dirty when the document text no longer
            ' hashes to the value stored at the last load or save.
            Return OldMD5Hash <> NewMD5Hash()
        End Get
        Set(ByVal Value As Boolean)
            _DirtyFlag = Value
        End Set
    End Property

    Public ReadOnly Property NeedsSaveAs() As Boolean
        Get
            ' A path with no directory part or a file name that differs from Name forces Save As;
            ' for example, FullPath "Pump" from the Name fallback gives True, while
            ' "C:\p\Pump.xml" with Name "Pump" gives False.
            If Name = "" OrElse (System.IO.Path.GetDirectoryName(FullPath) = "" OrElse Name <> System.IO.Path.GetFileNameWithoutExtension(FullPath)) Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public Property Name() As String
        Get
            ' A blank or whitespace name is replaced with the translated default and stored, so
            ' later reads return the same value.
            If Len(Trim(_Name)) = 0 Then _Name = Translator.Default.Translate("Untitled Project")
            Return _Name
        End Get
        Set(ByVal Value As String)
            ' Option Compare Text makes this comparison case-insensitive, so changing only letter
            ' case neither clears the path nor marks the project dirty.
            If Value <> _Name Then
                _Name = Value
                _FullPath = ""
                IsDirty = True
            End If
        End Set
    End Property

    Public Property FullPath() As String
        Get
            ' With no path set, the bare Name stands in, which has no directory and so makes
            ' NeedsSaveAs True.
            If _FullPath = "" Then
                _FullPath = Name
            End If
            Return _FullPath
        End Get
        Set(ByVal Value As String)
            ' Name must be assigned first because its setter clears _FullPath; the path is stored
            ' only afterwards.
            Name = System.IO.Path.GetFileNameWithoutExtension(Value)
            _FullPath = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
            IsDirty = True
        End Set
    End Property

    Public ReadOnly Property Items() As ProjectItemsCollection
        Get
            If _Items Is Nothing Then
                _Items = New ProjectItemsCollection(Me)
            End If
            Return _Items
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As String) As ProjectItem
        Get
            Return Items.Item(index)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As ProjectItem
        Get
            Return Items(index)
        End Get
    End Property

    Public ReadOnly Property XmlDoc() As XmlDocument
        Get
            Return _Xml
        End Get
    End Property

    Public Sub New()
        ' An empty file name builds a new single-element document instead of reading a file.
        LoadData("")
    End Sub

    Public Sub New(ByVal filename As String)
        LoadData(filename)
    End Sub

    Public Sub New(ByVal name As String, ByVal template As String)
        ' The template supplies the content, but the name is then replaced and the path cleared,
        ' so the copy needs Save As and reports unsaved changes.
        LoadData(template)
        _Name = name
        _FullPath = ""
        IsDirty = True
    End Sub

    Public Sub Save()
        SaveData()
    End Sub

    Protected Sub LoadData(ByVal filename As String)

        ' With no resolver, loading does not fetch external resources referenced by the document.
        _Xml.XmlResolver = Nothing
        If String.IsNullOrEmpty(filename) Then
            ' Name here still returns the field's initial "New Project", which becomes the root
            ' name attribute.
            _Xml.LoadXml("<Project name=""" + Name + """ />")
        Else
            If Not IO.File.Exists(filename) Then Throw New ArgumentException("File not found: " & filename, "filename")
            ' The file stream is handed to the gzip stream, whose disposal at the end of the Using
            ' block also releases it.
            Dim fs = IO.File.Open(filename, IO.FileMode.Open, IO.FileAccess.Read)
            ' Try gzip first. A plain XML file throws InvalidDataException (an IOException under
            ' Mono), and it is then reloaded from the path uncompressed.
            Using gzipStream = New System.IO.Compression.GZipStream(fs, IO.Compression.CompressionMode.Decompress)
                Try
                    _Xml.Load(gzipStream)
                Catch ex As IO.IOException
                    'Try to load uncompressed with old code
                    fs.Close()
                    _Xml.Load(filename)
                End Try
            End Using
        End If

        ' Assigning FullPath also renames from the file name and marks dirty; with an empty
        ' filename, Name briefly becomes "" and is then restored by the next line from the root
        ' name attribute.
        FullPath = filename
        Name = XmlDoc.DocumentElement.Attributes("name").Value
        Description = XmlUtil.GetAttrOrElemText(XmlDoc.DocumentElement, "desc", "Description", "")

        'Person Data
        For Each person As XmlNode In XmlDoc.SelectNodes("/Project/Engineer")
            Engineer.Name = XmlUtil.GetAttributeText(person, "name", "")
            Engineer.EmailAddress = XmlUtil.GetAttributeText(person, "email", "")
        Next

        'Customer
        For Each person As XmlNode In XmlDoc.SelectNodes("/Project/Customer")
            Customer.Name = XmlUtil.GetAttributeText(person, "name", "")
            Customer.Contact.EmailAddress = XmlUtil.GetAttributeText(person, "email", "")

        Next

        ' Each Item element's name attribute is passed to the collection, which creates the
        ' matching item objects.
        For Each row As XmlNode In XmlDoc.SelectNodes("/Project/Item")
            Items.Add(row.Attributes("name").Value)
        Next

        ' The hash is taken only after all setters have run, and the flag they set is then
        ' cleared, so a freshly loaded project reads as clean.
        OldMD5Hash = NewMD5Hash()
        IsDirty = False
    End Sub

    Protected Sub SaveData()
        SaveData(FullPath)
    End Sub

    Protected Sub SaveData(ByVal filename As String)

        ' The root name attribute is taken from the target file name, not from Name.
        XmlDoc.DocumentElement.Attributes("name").Value = IO.Path.GetFileNameWithoutExtension(filename)

        Dim n As XmlNode = XmlDoc.DocumentElement.SelectSingleNode("Description")
        If n Is Nothing Then
            n = XmlDoc.CreateElement("Description")
            ' Each missing element is prepended, so elements created in one save end up in the
            ' order Customer, Engineer, Description ahead of existing children.
            XmlDoc.DocumentElement.PrependChild(n)
        End If
        n.InnerText = Description

        n = XmlDoc.DocumentElement.SelectSingleNode("Engineer")
        If n Is Nothing Then
            n = XmlDoc.CreateElement("Engineer")
            XmlDoc.DocumentElement.PrependChild(n)
        End If
        XmlUtil.SetAttributeText(n, "name", Engineer.Name)
        XmlUtil.SetAttributeText(n, "email", Engineer.EmailAddress)

        n = XmlDoc.DocumentElement.SelectSingleNode("Customer")
        If n Is Nothing Then
            n = XmlDoc.CreateElement("Customer")
            XmlDoc.DocumentElement.PrependChild(n)
        End If
        XmlUtil.SetAttributeText(n, "name", Customer.Name)
        XmlUtil.SetAttributeText(n, "email", Customer.Contact.EmailAddress)

        If CompressProjectFiles Then
            'Compress XML and save to file
            Dim fs = IO.File.Create(filename)
            ' Disposing the gzip stream flushes the compressed data and closes the file stream
            ' created above.
            Using compressStream = New System.IO.Compression.GZipStream(fs, System.IO.Compression.CompressionMode.Compress)
                XmlDoc.Save(compressStream)
            End Using
        Else
            'Save XML plain
            XmlDoc.Save(filename)
        End If
        ' Hashing after the write makes IsDirty False until the document changes again.
        OldMD5Hash = NewMD5Hash()
        IsDirty = False
    End Sub


    Public Overrides Function ToString() As String
        ' Reading Items here creates the collection if it does not exist yet.
        Return MyBase.ToString + " {Name=" & Name & ", Items=" & Items.Count & "}"
    End Function

    Private Function NewMD5Hash() As String
        Dim ret As String = ""
        Dim cryptoHashProvider As New System.Security.Cryptography.MD5CryptoServiceProvider()
        ' The document text is hashed as UTF-16 bytes and each of the 16 bytes becomes two
        ' lower-case hex digits, e.g. byte 10 gives "0a", so the result is 32 characters.
        Dim hash() As Byte = cryptoHashProvider.ComputeHash(System.Text.Encoding.Unicode.GetBytes(XmlDoc.OuterXml))
        Dim sb As New System.Text.StringBuilder
        For i As Integer = 0 To hash.Length - 1
            sb.Append(hash(i).ToString("x2"))
        Next i
        ret = sb.ToString
        Return ret

    End Function

End Class
End Namespace
