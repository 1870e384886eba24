Imports System.Globalization
Imports System.IO
Imports System.Xml
Imports System.Diagnostics

Namespace Translation
    ''' <summary>
    ''' Provides language translation.
    ''' </summary>
    ''' <remarks></remarks>
    <DebuggerDisplay("{ToString}")> _
    Public Class Translator
        Implements ITranslator, ITranslationProvider, IFormattable

        ''' <summary>
        ''' Stores application culture at construction.
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly InitialCulture As CultureInfo = My.Application.Culture


        ''' <summary>
        ''' Default instance.
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared ReadOnly [Default] As New Translator

        ''' <summary>
        ''' Gets or sets requested culture used by this instance.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Culture As CultureInfo Implements ITranslator.Culture
            Get
                ' This is filled lazily from CurrentUICulture. Reload sets _Culture to Nothing
                ' when no file is found, so the next read returns CurrentUICulture again.
                If _Culture Is Nothing Then _Culture = CultureInfo.CurrentUICulture
                Return _Culture
            End Get
            Set(ByVal value As CultureInfo)
                ' Cultures are compared by name, so setting an equal culture does not reload.
                ' After Reload, Culture may be the parent or "en" rather than the value set.
                If value.Name <> Culture.Name Then
                    SyncLock Me
                        _RequestedCulture = value
                        _Culture = value
                        Reload()
                    End SyncLock
                End If
            End Set
        End Property


        ''' <summary>
        ''' Gets the culture in which the current phrases are translated.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>This may be the same as <seealso cref="Culture"/>, or it may be the parent. (Parent contains the same strings as well.)</remarks>
        Public ReadOnly Property SpecificCulture As CultureInfo Implements ITranslator.SpecificCulture
            Get
                ' Example: Culture "en" with InitialCulture "en-GB" returns "en-GB", since the
                ' specific culture for "en" has the same parent.
                Return GetSuggestedCulture(Culture.Name, InitialCulture.Name)
            End Get
        End Property

        ' implement the translation provider interface
        ''' <summary>
        ''' Gets the requested Translator object.
        ''' </summary>
        ''' <param name="type"></param>
        ''' <returns>If <paramref name="type"/> specifies the ITranslationProvider or ITranslator interface, returns Me; otherwise returns <c>Nothing</c>.</returns>
        ''' <remarks>Implementation of ITranslationProvider.GetTranslator.</remarks>
        Public Function GetTranslator(ByVal type As Type) As Object Implements ITranslationProvider.GetTranslator
            If type Is GetType(ITranslationProvider) OrElse type Is GetType(ITranslator) Then Return Me
            Return Nothing
        End Function

        Private _DataPath As String = ""
        ''' <summary>
        ''' Gets or sets path to language files. If <c>Nothing</c> or an empty string, attempts to locate the path automatically.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DataPath As String
            Get
                ' The path is taken from the folder holding en.lng.xml. If none is found it stays
                ' "" and the search repeats on every read.
                If _DataPath = "" Then
                    _DataPath = PathUtil.LocateFile("en.lng.xml")
                    If _DataPath <> "" Then _DataPath = Path.GetDirectoryName(_DataPath)
                End If
                Return _DataPath
            End Get
            Set(ByVal value As String)
                ' The comparison ignores case. A directory that does not exist keeps the old path,
                ' but Reload still runs.
                If String.Compare(value, _DataPath, True) <> 0 Then
                    SyncLock Me
                        If Directory.Exists(value) Then
                            _DataPath = value
                        End If
                        Reload()
                    End SyncLock
                End If
            End Set
        End Property

        Private _Filename As String = ""
        ''' <summary>
        ''' Gets path of language file.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Filename As String
            Get
                Return _Filename
            End Get
        End Property

        ''' <summary>
        ''' Gets list of available Culture objects.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>If no language files present, returns list with default UICulture.</remarks>
        Public ReadOnly Property AvailableCultures As IList(Of CultureInfo)
            Get
                Dim result As New List(Of CultureInfo)

                Dim sFileName, s2 As String
                Dim c As CultureInfo
                ' Example: "fr-FR.lng.xml" loses ".xml" to give "fr-FR.lng", then its last 4
                ' characters to give "fr-FR".
                ' With no language file located, DataPath is "" and no folder is searched.
                For Each sFileName In If(DataPath = "", New String() {}, Directory.GetFiles(DataPath, "*.lng.xml"))
                    s2 = Path.GetFileNameWithoutExtension(sFileName)
                    s2 = s2.Substring(0, s2.Length - 4)
                    c = CultureInfo.GetCultureInfo(s2)
                    If Not c Is Nothing Then result.Add(c)
                Next

                If result.Count = 0 Then
                    Dim uiCulture As CultureInfo = CultureInfo.CurrentUICulture
                    result.Add(uiCulture)
                End If

                Return result
            End Get
        End Property


        ''' <summary>
        ''' Both fields are replaced by the constructor argument.
        ''' </summary>
        Private _Culture As CultureInfo = CultureInfo.CurrentUICulture
        Private _RequestedCulture As CultureInfo = CultureInfo.CurrentUICulture

        ''' <summary>
        ''' This holds one language file at a time, and FileExists loads it as a side effect.
        ''' </summary>
        Private XmlDoc As XmlDocument = Nothing

        ''' <summary>
        ''' Gets cache of translated strings.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Cache As Hashtable = New Hashtable

        ''' <summary>
        ''' Gets or sets state of cache. When true, cache is used.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property EnableCache As Boolean = False

        ''' <summary>
        ''' Creates a Translator object for the current UICulture. (Convenience method.)
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            Me.New(CultureInfo.CurrentUICulture)
        End Sub

        ''' <summary>
        ''' Creates a Translator object for the given culture. (Convenience method.)
        ''' </summary>
        ''' <param name="cultureName">Name of culture in which this instance will return translated strings.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal cultureName As String)
            Me.New(New CultureInfo(cultureName))
        End Sub

        ''' <summary>
        ''' Creates a Translator object for the given culture.
        ''' </summary>
        ''' <param name="culture">Culture in which this instance will return translated strings.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal culture As CultureInfo)
            _RequestedCulture = culture
            _Culture = culture
            Try
                ' Assigning DataPath reloads only when the setting differs from the current path.
                ' When the setting is "", nothing loads here and the first Translate calls Reload.
                ' When the setting does not exist, My.Settings.Item throws and Reload runs
                ' directly.
                DataPath = My.Settings.Item("TranslatorDataPath")
            Catch ex As System.Configuration.SettingsPropertyNotFoundException
                Reload()
            End Try

        End Sub

        ''' <summary>
        ''' Gets translated phrase.
        ''' </summary>
        ''' <param name="phrase">Phrase to translate.</param>
        ''' <returns>Translated phrase. If no translation available, returns original <paramref name="phrase"/>.</returns>
        ''' <remarks></remarks>
        Public Overloads Function Translate(ByVal phrase As String) As String Implements ITranslator.Translate
            Return Translate(phrase, Culture)
        End Function

        ''' <summary>
        ''' Gets translated phrase. 
        ''' </summary>
        ''' <param name="phrase">Phrase to translate.</param>
        ''' <param name="context">Particular context for phrase.</param>
        ''' <returns>Translated phrase. If no translation available, returns original <paramref name="phrase"/>.</returns>
        ''' <remarks></remarks>
        Public Overloads Function Translate(ByVal phrase As String, ByVal context As Object) As String Implements ITranslator.Translate
            Return Translate(phrase, context, Culture)
        End Function

        Public Overloads Function Translate(ByVal phrase As String, ByVal culture As CultureInfo) As String Implements ITranslator.Translate
            ' Text before the first colon is the context, so "Menu:Open" translates "Open" in
            ' section "menu". With more colons only the second segment is kept: "a:b:c" translates
            ' "b".
            If phrase.Contains(":") Then
                Dim AllArgs() As String = phrase.Split(":")
                Dim context As String = AllArgs(0)
                phrase = AllArgs(1)
                Return Translate(phrase, context, culture)
            End If

            Return Translate(phrase, "", culture)
        End Function

        ''' <summary>
        ''' Gets translated phrase. 
        ''' </summary>
        ''' <param name="phrase">Phrase to translate.</param>
        ''' <param name="context">Particular context for phrase. Cannot be Nothing.</param>
        ''' <param name="culture"></param>
        ''' <returns>Translated phrase. If no translation available, returns original <paramref name="phrase"/>.</returns>
        ''' <remarks></remarks>
        Public Overloads Function Translate(ByVal phrase As String, ByVal context As Object, ByVal culture As CultureInfo) As String Implements ITranslator.Translate
            If culture Is Nothing Then culture = Me.Culture
            ' Another culture is read from its own file, found as a translator for that culture
            ' finds it; this instance's file and cache stay as they are.
            If culture.Name <> Me.Culture.Name AndAlso culture.Name <> _RequestedCulture.Name Then
                Return (New Translator(culture) With {.DataPath = DataPath}).Translate(phrase, context, Nothing)
            End If
            If context Is Nothing OrElse context.ToString = "" Then context = "Phrases"

            ' The key keeps the context's case, so "Menu" and "menu" are separate cache entries
            ' even though they find the same section. Misses are cached too, as the unchanged
            ' phrase.
            Dim sKey As String = context & ":" & phrase
            If EnableCache AndAlso Cache.ContainsKey(sKey) Then
                Return Cache(sKey)
            End If


            Dim result As String = phrase

            Try
                ' Section and entry names are compared in lower case, so name attributes in the
                ' files must be lower case. Any error in the lookup leaves the phrase
                ' untranslated.
                If XmlDoc Is Nothing Then Reload()

                ' look for phrase in Context
                Dim xmlNode As XmlNode = XmlDoc.SelectSingleNode(String.Format("//section[@name={0}]/entry[@name={1}]", XPathLiteral(context.ToLower), XPathLiteral(phrase.ToLower)))

                ' if not found, look for phrase in the standard context "phrases"
                If xmlNode Is Nothing AndAlso context.toLower <> "phrases" Then
                    xmlNode = XmlDoc.SelectSingleNode(String.Format("//section[@name='{0}']/entry[@name={1}]", "phrases", XPathLiteral(phrase.ToLower)))
                End If

                ' An empty entry keeps the original phrase.
                If Not xmlNode Is Nothing AndAlso xmlNode.InnerText <> "" Then
                    result = xmlNode.InnerText
                End If

            Catch ex As Exception
            End Try
            If EnableCache Then Cache(sKey) = result
            Return result

        End Function

        Public Overloads Shared Function Translate(ByVal phrase As String, ByVal context As Object, ByVal culture As CultureInfo, ByVal provider As ITranslationProvider) As String
            Dim Translator As ITranslator = Nothing
            ' When no provider is given, or it returns Nothing, Default is used.
            If provider IsNot Nothing Then Translator = provider.GetTranslator(GetType(ITranslator))

            If Translator Is Nothing Then Translator = Brinebex.Ixvofen.Translation.Translator.Default

            Return Translator.Translate(phrase, context, culture)
        End Function

        ''' <summary>
        ''' Returns a string as an XPath literal, quoted so that it cannot alter the query.
        ''' </summary>
        ''' <param name="value">Text to be quoted.</param>
        ''' <returns>XPath literal expression for <paramref name="value"/>.</returns>
        ''' <remarks></remarks>
        Private Shared Function XPathLiteral(ByVal value As String) As String
            ' The value is wrapped in single quotes if it has no apostrophe, in double quotes if
            ' it has no double quote, and otherwise built with concat. Example: a'b"c becomes
            ' concat('a',"'",'b"c').
            If value Is Nothing Then value = ""
            If Not value.Contains("'") Then Return "'" & value & "'"
            If Not value.Contains("""") Then Return """" & value & """"
            Return "concat('" & value.Replace("'", "',""'"",'") & "')"
        End Function

        Private Sub Reload()
            ' The search order is the requested culture, then its parent, then "en". Example:
            ' "fr-CA" tries fr-CA.lng.xml, then fr.lng.xml, then en.lng.xml. For a neutral culture
            ' the parent is Invariant, whose empty name looks for ".lng.xml".
            _Culture = _RequestedCulture

            If Not FileExists(Culture.Name) Then
                _Culture = Culture.Parent

                If Not FileExists(Culture.Name) Then
                    Console.WriteLine("No language file found.  Default of 'en' used.")
                    _Culture = CultureInfo.GetCultureInfo("en")

                    If Not FileExists("en") Then _Culture = Nothing

                    ' With no file found, the document is empty and has no root element, so
                    ' Translate returns phrases unchanged.
                    If _Culture Is Nothing Then
                        ' no file is found, set up an empty document, 
                        XmlDoc = New XmlDocument
                        XmlDoc.XmlResolver = Nothing
                    End If
                End If
            End If


            ' The cache is cleared on every reload, so cached phrases never outlive the culture
            ' that produced them.
            Cache.Clear()

        End Sub

        ''' <summary>
        ''' Determines whether a language file exists for the specified culture.
        ''' </summary>
        ''' <param name="cultureName">A CultureInfo name.</param>
        ''' <returns><c>True</c> if a language file for <paramref name="cultureName"/> exists; otherwise, <c>False</c>.</returns>
        ''' <remarks>If <paramref name="cultureName"/> is a specific culture (contains a hyphen) only that culture is considered. 
        ''' If <paramref name="cultureName"/> is a base culture, specific cultures based on that culture are not considered.</remarks>
        Private Function FileExists(ByVal cultureName As String) As Boolean
            Const sExt As String = ".lng.xml"

            ' Loading is a side effect: a found file replaces XmlDoc's content and sets Filename.
            ' A malformed file makes Load throw out of this method and out of Reload.
            Dim sFileName As String = Path.Combine(DataPath, cultureName & sExt)
            Console.WriteLine("Looking for language file: " & sFileName)
            If File.Exists(sFileName) Then
                If XmlDoc Is Nothing Then
                    XmlDoc = New XmlDocument
                    ' With no resolver, DTDs and external entities named in the file are not
                    ' fetched.
                    XmlDoc.XmlResolver = Nothing
                    XmlDoc.Load(sFileName)
                Else
                    If XmlDoc.BaseURI.Length = 0 Or XmlDoc.BaseURI <> sFileName Then
                        XmlDoc.Load(sFileName)
                    End If
                End If
                _Filename = sFileName
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Updates phrase in XML file.
        ''' </summary>
        ''' <param name="context">Phrase context.</param>
        ''' <param name="key">Phrase name.</param>
        ''' <param name="value">Translated value.</param>
        ''' <remarks></remarks>
        Public Sub Update(ByVal context As String, ByVal key As String, ByVal value As String)
            If String.IsNullOrEmpty(context) Then Throw New ArgumentNullException("context")
            ' Names are lowercased to match the lookup in Translate.
            context = context.ToLower
            If String.IsNullOrEmpty(key) Then Throw New ArgumentNullException("key")
            key = key.ToLower

            Try
                ' This needs a loaded language file. When none exists, the empty document has no
                ' root, AppendChild fails and the error is rethrown below.
                If XmlDoc Is Nothing OrElse XmlDoc.DocumentElement Is Nothing Then Reload()

                Dim xmlSection As XmlNode = XmlDoc.SelectSingleNode("//section[@name=" & XPathLiteral(context) & "]")
                If xmlSection Is Nothing Then
                    xmlSection = XmlDoc.CreateElement("section")
                    DirectCast(xmlSection, XmlElement).SetAttribute("name", context)
                    XmlDoc.DocumentElement.AppendChild(xmlSection)
                End If

                Dim xmlPhrase As XmlNode = xmlSection.SelectSingleNode("entry[@name=" & XPathLiteral(key) & "]")
                If xmlPhrase Is Nothing Then
                    xmlPhrase = XmlDoc.CreateElement("entry")
                    DirectCast(xmlPhrase, XmlElement).SetAttribute("name", key)
                    xmlSection.AppendChild(xmlPhrase)
                End If
                xmlPhrase.InnerText = value

            Catch ex As Exception
                ' Only the message is carried, together with context and key; the original
                ' exception type and stack are not kept.
                Throw New Exception(String.Format("Translator.Update(""{0}"", ""{1}""): {2}", context, key, ex.Message))

            End Try
        End Sub

        ''' <summary>
        ''' Saves document after update.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Save()
            If Not XmlDoc Is Nothing Then
                ' The document is written beside the loaded file with ".tmp" appended, for example
                ' fr.lng.xml.tmp. The loaded file itself is not overwritten.
                XmlDoc.Save(Me.Filename & ".tmp")
            End If
        End Sub

        Public Overrides Function ToString() As String
            Return ToString(Nothing, Nothing)
        End Function

        Public Overloads Function ToString(ByVal format As String, ByVal formatProvider As IFormatProvider) As String Implements System.IFormattable.ToString
            ' Only "G" has its own output; other formats give the type name.
            If String.IsNullOrEmpty(format) Then format = "G"
            Select Case format
                Case "G"
                    Return String.Format("{0}: Culture={1} DataPath={2}", Me.GetType.FullName, Culture.Name, DataPath)
                Case Else
                    Return MyBase.ToString()
            End Select
        End Function


        ''' <summary>
        ''' Returns the best CultureInfo based on a given culture name and a preferred culture name.
        ''' </summary>
        ''' <param name="cultureName">Name of the culture to compare.</param>
        ''' <param name="preferredCultureName">Suggestion as to which language variant should be returned. Used for matching, but ideally will be returned.</param>
        ''' <returns>The suggested culture.</returns>
        ''' <remarks>If <paramref name="cultureName"/> is not found, returns the CurrentUICulture.</remarks>
        Public Shared Function GetSuggestedCulture(ByVal cultureName As String, Optional ByVal preferredCultureName As String = "") As CultureInfo
            Try
                Dim c As CultureInfo = CultureInfo.GetCultureInfo(cultureName)
                ' Specific cultures are returned unchanged; only neutral ones are mapped below.
                If Not c.IsNeutralCulture Then Return c

                ' Invariant is a neutral culture
                Dim res As CultureInfo = Nothing
                Try
                    ' Script-based Chinese names map to fixed regions: Hans to zh-CN and Hant to
                    ' zh-HK.
                    Select Case c.Name
                        Case "zh-CHS", "zh-Hans"
                            res = CultureInfo.CreateSpecificCulture("zh-CN")
                        Case "zh-CHT", "zh-Hant"
                            res = CultureInfo.CreateSpecificCulture("zh-HK")
                        Case Else
                            res = CultureInfo.CreateSpecificCulture(c.Name)
                    End Select
                Catch ex As Exception
                End Try

                ' If res is still Nothing, the Parent test below throws and the outer catch
                ' returns My.Application.Culture.
                Dim pc As CultureInfo
                Try
                    ' The default "" names Invariant, which is neutral, so pc falls back to c.
                    pc = CultureInfo.GetCultureInfo(preferredCultureName)
                    If pc.IsNeutralCulture Then pc = c
                Catch ex As Exception
                    pc = c
                End Try

                ' The preferred variant wins when it shares a parent with the specific culture;
                ' SpecificCulture gives an example.
                If pc.Parent.Name = res.Parent.Name Then Return pc
                Return res

            Catch ex As Exception
            End Try

            ' This is reached for an unknown cultureName or any failure above.
            Return My.Application.Culture
        End Function


    End Class
End Namespace
