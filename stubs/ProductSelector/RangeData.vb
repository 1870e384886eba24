' A stand-in for the outside COM selection engine (DRADEVOProductSelector): the readers of its
' data under DataPath, the range files (<type>\*.rng, INI), Refrig.Dat and the special fluid
' file other.flu, and the fluid figures its rules use.

Namespace DRADEVOProductSelector

    ''' <summary>
    ''' One range file: [Range] and [Performance] hold the range's figures, every other section is
    ''' one model of the range, named by its section.
    ''' </summary>
    Friend Class RangeFile

        Public ReadOnly Name As String
        Public ReadOnly FileName As String
        Private ReadOnly Sections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Models As New List(Of String)

        Public Sub New(ByVal fileName As String)
            Me.FileName = fileName
            Name = Path.GetFileNameWithoutExtension(fileName).ToUpperInvariant()
            Dim section As Dictionary(Of String, String) = Nothing
            For Each rawLine As String In File.ReadAllLines(fileName)
                Dim line As String = rawLine.Trim()
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    Dim sectionName As String = line.Substring(1, line.Length - 2).Trim()
                    section = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    Sections(sectionName) = section
                    If Not (sectionName.Equals("Range", StringComparison.OrdinalIgnoreCase) OrElse sectionName.Equals("Performance", StringComparison.OrdinalIgnoreCase)) Then
                        Models.Add(sectionName)
                    End If
                ElseIf section IsNot Nothing AndAlso line.Contains("=") AndAlso Not line.StartsWith(";") Then
                    Dim pos As Integer = line.IndexOf("="c)
                    section(line.Substring(0, pos).Trim()) = line.Substring(pos + 1).Trim()
                End If
            Next
        End Sub

        Public Function Text(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
            Dim values As Dictionary(Of String, String) = Nothing
            Dim value As String = Nothing
            If Sections.TryGetValue(section, values) AndAlso values.TryGetValue(key, value) Then Return value
            Return [default]
        End Function

        Public Function Number(ByVal section As String, ByVal key As String, ByVal [default] As Double) As Double
            Dim value As Double
            If Double.TryParse(Text(section, key, ""), NumberStyles.Float, CultureInfo.InvariantCulture, value) Then Return value
            Return [default]
        End Function

        ''' <summary>A model's figure, or the range's [Performance] figure when the model has none.</summary>
        Public Function Figure(ByVal model As String, ByVal key As String, ByVal [default] As Double) As Double
            Return Number(model, key, Number("Performance", key, [default]))
        End Function

        Public ReadOnly Property Status() As String
            Get
                Return Text("Range", "Status", "Unknown")
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return Text("Range", "Description", "").TrimStart("|"c).Replace("|", " ")
            End Get
        End Property

        Public ReadOnly Property IsGlycol() As Boolean
            Get
                Return Text("Range", "Glycol", "0") = "1"
            End Get
        End Property

        ''' <summary>
        ''' The range files of a product type. Glycol coolers live in the cool folder and are told
        ''' apart by [Range] Glycol=1.
        ''' </summary>
        Public Shared Function Load(ByVal dataPath As String, ByVal productType As String) As List(Of RangeFile)
            Dim result As New List(Of RangeFile)
            Dim folder As String = Path.Combine(dataPath, If(productType = "glyc", "cool", productType))
            If Not Directory.Exists(folder) Then Return result
            Dim files As String() = Directory.GetFiles(folder, "*.rng")
            Array.Sort(files, StringComparer.OrdinalIgnoreCase)
            For Each fileName As String In files
                Dim range As New RangeFile(fileName)
                If productType = "cool" AndAlso range.IsGlycol Then Continue For
                If productType = "glyc" AndAlso Not range.IsGlycol Then Continue For
                result.Add(range)
            Next
            Return result
        End Function

    End Class

    ''' <summary>
    ''' Refrig.Dat: a tab-separated table, the first line "[page]" then the column names, then one
    ''' line per refrigerant with its figures.
    ''' </summary>
    Friend Class RefrigerantData

        Private ReadOnly Columns As New List(Of String)
        Private ReadOnly Rows As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)

        Public Sub New(ByVal fileName As String)
            Dim lines As String() = File.ReadAllLines(fileName)
            If lines.Length = 0 Then Return
            Columns.AddRange(lines(0).Split(ControlChars.Tab).Skip(1).Select(Function(c) c.Trim()))
            For Each line As String In lines.Skip(1)
                Dim cells As String() = line.Split(ControlChars.Tab)
                If cells.Length < 2 OrElse cells(0).StartsWith("[") Then Continue For
                Rows(Key(cells(0))) = cells.Skip(1).ToArray()
            Next
        End Sub

        ''' <summary>"R-404A", "r404a" and "R404A" are the same refrigerant.</summary>
        Private Shared Function Key(ByVal name As String) As String
            Return name.Replace("-", "").Replace(" ", "").Trim().ToUpperInvariant()
        End Function

        Public Function Contains(ByVal refrigerant As String) As Boolean
            Return Rows.ContainsKey(Key(refrigerant))
        End Function

        Public Function Value(ByVal refrigerant As String, ByVal column As String, ByVal [default] As Double) As Double
            Dim cells As String() = Nothing
            Dim index As Integer = Columns.FindIndex(Function(c) c.Equals(column, StringComparison.OrdinalIgnoreCase))
            Dim result As Double
            If index >= 0 AndAlso Rows.TryGetValue(Key(refrigerant), cells) AndAlso index < cells.Length AndAlso
               Double.TryParse(cells(index).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, result) Then
                Return result
            End If
            Return [default]
        End Function

    End Class

    ''' <summary>
    ''' A fluid's figures at its mix percentage: specific heat (kJ/kg K), density (kg/m3), the
    ''' factor on a coil's heat transfer against water and the factor on its pressure drop.
    ''' </summary>
    Friend Class FluidData

        Public Name As String
        Public SpecificHeat As Double = 4.19
        Public Density As Double = 1000
        Public TransferFactor As Double = 1
        Public PressureDropFactor As Double = 1

        ''' <summary>
        ''' Water; ethylene or propylene glycol by percentage; an oil; "Other" from DataPath\other.flu
        ''' (as the special fluid dialog writes it: two header lines, then density lb/ft3, viscosity,
        ''' specific heat Btu/lb F, each as "name TAB value").
        ''' </summary>
        Public Shared Function Lookup(ByVal fluid As String, ByVal percentage As Double, ByVal dataPath As String) As FluidData
            Dim result As New FluidData With {.Name = fluid}
            Dim name As String = If(fluid, "").ToLowerInvariant()
            Dim pct As Double = Math.Max(0, Math.Min(100, percentage))
            If name.Contains("propyl") Then
                result.SpecificHeat = 4.19 - 0.0105 * pct
                result.Density = 1000 + 0.9 * pct
                result.TransferFactor = 1 - 0.0045 * pct
                result.PressureDropFactor = 1 + 0.012 * pct
            ElseIf name.Contains("glycol") OrElse name.Contains("ethyl") Then
                result.SpecificHeat = 4.19 - 0.014 * pct
                result.Density = 1000 + 1.4 * pct
                result.TransferFactor = 1 - 0.004 * pct
                result.PressureDropFactor = 1 + 0.01 * pct
            ElseIf name.EndsWith("oil") Then
                result.SpecificHeat = 2.0
                result.Density = 870
                result.TransferFactor = 0.5
                result.PressureDropFactor = 3
            ElseIf name = "other" Then
                Dim fileName As String = Path.Combine(dataPath, "other.flu")
                If Not File.Exists(fileName) Then Throw New SelectionException(11, "The special fluid file was not found: " & fileName)
                Dim lines As String() = File.ReadAllLines(fileName)
                result.Density = Double.Parse(lines(2).Split(ControlChars.Tab)(1), CultureInfo.InvariantCulture) * 16.02
                result.SpecificHeat = Double.Parse(lines(4).Split(ControlChars.Tab)(1), CultureInfo.InvariantCulture) / 0.2388
                If lines.Length > 7 AndAlso lines(7).Trim() <> "" Then result.Name = lines(7).Trim()
                If result.SpecificHeat <= 0 OrElse result.Density <= 0 Then Throw New SelectionException(11, "The special fluid file holds no usable density and specific heat: " & fileName)
                result.TransferFactor = Math.Sqrt(result.SpecificHeat / 4.19)
            End If
            Return result
        End Function

        ''' <summary>Heat carried per l/s per K, in kW.</summary>
        Public ReadOnly Property HeatPerFlow() As Double
            Get
                Return Density / 1000 * SpecificHeat
            End Get
        End Property

    End Class

    ''' <summary>A request the engine refuses: its number and text become the engine's Error.</summary>
    Friend Class SelectionException
        Inherits Exception

        Public ReadOnly Number As Integer

        Public Sub New(ByVal number As Integer, ByVal message As String)
            MyBase.New(message)
            Me.Number = number
        End Sub

    End Class

End Namespace
