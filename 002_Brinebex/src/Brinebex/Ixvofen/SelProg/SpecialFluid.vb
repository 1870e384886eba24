' Reads one user-defined fluid's properties from the file "other.flu" in the data path when an
' instance is built, scales each number by a fixed factor, and exposes the results as read-only
' properties. If the file is absent, every numeric property stays 0 and the name stays "Other".
Imports Brinebex.Ixvofen.SelProg

Namespace Brinebex.Ixvofen.SelProg
<DebuggerDisplay("Brinebex.Ixvofen.SelProg.SpecialFluid: Name={Name}")> _
Public Class SpecialFluid

    ''' <summary>
    ''' Kept as the name unless the file has a line after the four value lines.
    ''' </summary>
    Private _Name As String = "Other"
    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property
    Private _Density As Double
    Public ReadOnly Property Density() As Double
        Get
            Return _Density
        End Get
    End Property
    Private _Viscosity As Double
    Public ReadOnly Property Viscosity() As Double
        Get
            Return _Viscosity
        End Get
    End Property
    Private _SpecificHeat As Double
    Public ReadOnly Property SpecificHeat() As Double
        Get
            Return _SpecificHeat
        End Get
    End Property
    Private _ThermalConductivity As Double
    Public ReadOnly Property ThermalConductivity() As Double
        Get
            Return _ThermalConductivity
        End Get
    End Property
    Private _FreezingPoint As Double

    ''' <summary>
    ''' Loading happens only here, so each new instance rereads the file.
    ''' </summary>
    Public Sub New()
        LoadData()
    End Sub

    ''' <summary>
    ''' Uses the runtime type, so a derived class reports its own full name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return MyBase.GetType.FullName & ": Name=""" & Name & """"
    End Function

    Protected Sub LoadData()
        Dim value As String
        Dim fileName As String
        Dim words As String()

        fileName = System.IO.Path.Combine(DataManager.Default.DataPath, "other.flu")
        If Not System.IO.File.Exists(fileName) Then
            Return
        End If

        'alle zeilen lesen
        Using streamReader As New System.IO.StreamReader(fileName)
            ' The first two lines are skipped unread.
            streamReader.ReadLine() 'header 1
            streamReader.ReadLine() 'header 2

            ' Each of the next four lines must hold at least two tab-separated fields, or indexing
            ' fails. The second field is parsed with invariant culture, so a period is the decimal
            ' separator. For example, "x<tab>62.4" gives a density of 62.4 * 16.02 = 999.648.
            words = Split(streamReader.ReadLine(), vbTab) 'next line...
            value = words(1)
            _Density = System.Double.Parse(value, System.Globalization.CultureInfo.InvariantCulture) * 16.02

            words = Split(streamReader.ReadLine(), vbTab) 'next line...
            value = words(1)
            _Viscosity = System.Double.Parse(value, System.Globalization.CultureInfo.InvariantCulture) / 2419.0

            words = Split(streamReader.ReadLine(), vbTab) 'next line...
            value = words(1)
            _SpecificHeat = System.Double.Parse(value, System.Globalization.CultureInfo.InvariantCulture) / 0.2388

            words = Split(streamReader.ReadLine(), vbTab) 'next line...
            value = words(1)
            _ThermalConductivity = System.Double.Parse(value, System.Globalization.CultureInfo.InvariantCulture) / 0.5777

            ' One more line is skipped before the name line is read.
            If (Not streamReader.EndOfStream) Then
                streamReader.ReadLine() 'skip 1 line
                _Name = streamReader.ReadLine()
            End If

            'schliessen
            streamReader.Close()
        End Using
    End Sub
End Class
End Namespace
