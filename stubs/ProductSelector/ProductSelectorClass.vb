' A stand-in for the outside COM selection engine (DRADEVOProductSelector), which cannot be had
' here. It reads the range data under DataPath, rates each model at the requested conditions
' and answers with results XML in the shape the program reads.

Namespace DRADEVOProductSelector

    Partial Public Class ProductSelectorClass
        Implements ProductSelector

        Private _ProductType As String = ""
        Private ReadOnly _Parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _Requirements As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private _Results As String = ""
        Private ReadOnly _Error As New SelectorError
        Private _Reloaded As XmlDocument
        Private ReadOnly LogText As New Text.StringBuilder

        Public Property ProductType() As String Implements IProductSelector.ProductType
            Get
                Return _ProductType
            End Get
            Set(ByVal value As String)
                _ProductType = If(value, "").Trim().ToLowerInvariant()
            End Set
        End Property

        ''' <summary>
        ''' Settings of the engine. DataPath (ending with a directory separator) defaults to the
        ''' Data folder beside the program; LogfileName to a file in the temp folder. A key never
        ''' set reads as "".
        ''' </summary>
        Public Property Parameters(ByVal key As String) As Object Implements IProductSelector.Parameters
            Get
                Dim value As Object = Nothing
                If _Parameters.TryGetValue(key, value) Then Return value
                If String.Equals(key, "DataPath", StringComparison.OrdinalIgnoreCase) Then Return DefaultDataPath()
                If String.Equals(key, "LogfileName", StringComparison.OrdinalIgnoreCase) Then
                    Return Path.Combine(Path.GetTempPath(), "ProductSelector-" & Process.GetCurrentProcess().Id & ".log")
                End If
                Return ""
            End Get
            Set(ByVal value As Object)
                _Parameters(key) = value
            End Set
        End Property

        ''' <summary>The request, by key; keys are matched without regard to case.</summary>
        Public Property Requirements(ByVal key As String) As Object Implements IProductSelector.Requirements
            Get
                Dim value As Object = Nothing
                If _Requirements.TryGetValue(key, value) Then Return value
                Return ""
            End Get
            Set(ByVal value As Object)
                _Requirements(key) = value
            End Set
        End Property

        Public ReadOnly Property Results() As String Implements IProductSelector.Results
            Get
                Return _Results
            End Get
        End Property

        Public ReadOnly Property [Error]() As SelectorError Implements IProductSelector.Error
            Get
                Return _Error
            End Get
        End Property

        ''' <summary>
        ''' Lists the ranges of the product type found under DataPath, as
        ''' &lt;info type datapath&gt;&lt;range name status description glycol models/&gt;&lt;/info&gt;.
        ''' </summary>
        Public Function GetInfo(ByVal what As String) As String Implements IProductSelector.GetInfo
            BeginCall("GetInfo " & what)
            Dim doc As New XmlDocument
            Dim info As XmlElement = doc.AppendChild(doc.CreateElement("info"))
            info.SetAttribute("type", ProductType)
            info.SetAttribute("datapath", DataPath)
            For Each range As RangeFile In RangeFile.Load(DataPath, ProductType)
                Dim element As XmlElement = info.AppendChild(doc.CreateElement("range"))
                element.SetAttribute("name", range.Name)
                element.SetAttribute("status", range.Status)
                element.SetAttribute("description", range.Description)
                element.SetAttribute("models", range.Models.Count.ToString(CultureInfo.InvariantCulture))
            Next
            Log(1, String.Format("{0} ranges of type '{1}' under {2}", info.ChildNodes.Count, ProductType, DataPath))
            EndCall()
            Return doc.OuterXml
        End Function

        ''' <summary>
        ''' Rates every model of the product type against the requirements and puts the results
        ''' XML in Results. A refused request or no fitting model sets Error and leaves no rows.
        ''' </summary>
        Public Sub [Select]() Implements IProductSelector.Select
            BeginCall("Select " & ProductType)
            Dim rows As List(Of ResultRow)
            Try
                rows = SelectRows()
                If rows.Count = 0 Then Throw New SelectionException(2, "No suitable models were found for these requirements.")
            Catch ex As SelectionException
                SetError(ex.Number, ex.Message)
                rows = New List(Of ResultRow)
            Catch ex As Exception
                SetError(99, ex.Message)
                rows = New List(Of ResultRow)
            End Try
            _Results = WriteResults(rows)
            Log(1, String.Format("Select {0}: {1} rows", ProductType, rows.Count))
            EndCall()
        End Sub

        ''' <summary>Takes back results XML from an earlier Select, for Recalculate.</summary>
        Public Sub Reload(ByVal xml As String) Implements IProductSelector.Reload
            BeginCall("Reload")
            Try
                _Reloaded = New XmlDocument
                _Reloaded.LoadXml(xml)
                _Results = xml
                Log(1, String.Format("Reloaded {0} result rows", _Reloaded.SelectNodes("//results/row").Count))
            Catch ex As Exception
                _Reloaded = Nothing
                SetError(20, "The results to reload could not be read: " & ex.Message)
            End Try
            EndCall()
        End Sub

        ''' <summary>
        ''' Recalculates the reloaded dry cooler rows named in ids (comma list) for the choice
        ''' "Capacity", "Air On" or "Connections", marking them recalc="…" with recalc… figures.
        ''' </summary>
        Public Function Recalculate(ByVal choice As Object, ByVal ids As String) As Boolean Implements IProductSelector.Recalculate
            BeginCall("Recalculate " & Convert.ToString(choice))
            Try
                RecalculateRows(Convert.ToString(choice, CultureInfo.InvariantCulture), If(ids, ""))
                _Results = _Reloaded.OuterXml
            Catch ex As SelectionException
                SetError(ex.Number, ex.Message)
            Catch ex As Exception
                SetError(99, ex.Message)
            End Try
            EndCall()
            Return _Error.Number = 0
        End Function

#Region " Helpers "

        Private ReadOnly Property DataPath() As String
            Get
                Return CStr(Parameters("DataPath"))
            End Get
        End Property

        ''' <summary>The Data folder beside the running program, else beside this assembly.</summary>
        Private Shared Function DefaultDataPath() As String
            Dim folder As String = Nothing
            Dim entry As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            If entry IsNot Nothing Then folder = Path.GetDirectoryName(entry.Location)
            If folder Is Nothing OrElse Not Directory.Exists(Path.Combine(folder, "Data")) Then
                folder = Path.GetDirectoryName(GetType(ProductSelectorClass).Assembly.Location)
            End If
            Return Path.Combine(folder, "Data") & Path.DirectorySeparatorChar
        End Function

        ''' <summary>A requirement as text, "" when not given.</summary>
        Private Function ReqText(ByVal key As String) As String
            Return Convert.ToString(Requirements(key), CultureInfo.InvariantCulture).Trim()
        End Function

        ''' <summary>A requirement as a number (text read with a "." decimal point), else the default.</summary>
        Private Function ReqNumber(ByVal key As String, Optional ByVal [default] As Double = 0) As Double
            Dim value As Object = Requirements(key)
            Dim result As Double
            If TypeOf value Is String Then
                If Double.TryParse(CStr(value), NumberStyles.Float, CultureInfo.InvariantCulture, result) Then Return result
                Return [default]
            End If
            Try
                Return Convert.ToDouble(value, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return [default]
            End Try
        End Function

        Private Function ParamNumber(ByVal key As String, ByVal [default] As Double) As Double
            Dim value As Object = Parameters(key)
            Dim result As Double
            If Double.TryParse(Convert.ToString(value, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, result) Then Return result
            Return [default]
        End Function

        Private Sub SetError(ByVal number As Integer, ByVal description As String)
            _Error.Number = number
            _Error.Description = description
            Log(1, String.Format("Error {0}: {1}", number, description))
        End Sub

        Private Sub BeginCall(ByVal name As String)
            _Error.Number = 0
            _Error.Description = ""
            LogText.Length = 0
            Log(1, name)
        End Sub

        ''' <summary>
        ''' Lines of the log at or below Parameters("LogLevel") (1 when not set): 1 calls and
        ''' outcomes, 2 requirements and ranges, 3 each model's rating.
        ''' </summary>
        Private Sub Log(ByVal level As Integer, ByVal message As String)
            If level > ParamNumber("LogLevel", 1) Then Return
            LogText.AppendLine(String.Format("{0:HH:mm:ss.fff} ({1}) {2}", Date.Now, level, message))
        End Sub

        ''' <summary>Writes the log of the call to Parameters("LogfileName").</summary>
        Private Sub EndCall()
            Try
                File.WriteAllText(CStr(Parameters("LogfileName")), LogText.ToString())
            Catch ex As Exception
                _Error.Description = If(_Error.Description = "", "", _Error.Description & " ") & "(log not written: " & ex.Message & ")"
            End Try
        End Sub

#End Region

    End Class

End Namespace
