' A stand-in for the outside COM selection engine (DRADEVOProductSelector): the results XML,
' <selection type><requirements …/><schema><field name data-type shortdesc [unitcategory] [column]/>
' …</schema><results><row id model range … visible best><note/></row></results>[<error number/>]
' </selection>. Numbers are in base units (kW, °C, K, l/s, kPa, m3/s, mm) with a "." decimal point.

Namespace DRADEVOProductSelector

    Partial Public Class ProductSelectorClass

        Private Class Field
            Public Name As String
            Public IsNumber As Boolean
            Public ShortDesc As String
            Public UnitCategory As String
            Public Decimals As Integer
        End Class

        Private Shared Function TextField(ByVal name As String, ByVal shortDesc As String) As Field
            Return New Field With {.Name = name, .ShortDesc = shortDesc}
        End Function

        Private Shared Function NumberField(ByVal name As String, ByVal shortDesc As String, ByVal decimals As Integer, Optional ByVal unitCategory As String = Nothing) As Field
            Return New Field With {.Name = name, .IsNumber = True, .ShortDesc = shortDesc, .Decimals = decimals, .UnitCategory = unitCategory}
        End Function

        ''' <summary>The fields of each product type's rows, in their order; id comes first.</summary>
        Private Shared Function FieldsOf(ByVal type As String) As List(Of Field)
            Dim fields As New List(Of Field) From {TextField("id", "Id"), TextField("model", "Model"), TextField("range", "Range"),
                NumberField("capacity", "Capacity ({0})", 2, "Duty")}
            Dim fans As Field() = {NumberField("fans", "Fans", 0), NumberField("airvolume", "Air volume ({0})", 2, "AirFlow"),
                NumberField("fanpower", "Fan power ({0})", 2, "ElectricPower"), NumberField("current", "Current (A)", 1), NumberField("maxcurrent", "Max. current (A)", 1)}
            Dim size As Field() = {NumberField("length", "Length ({0})", 0, "Dimension"), NumberField("width", "Width ({0})", 0, "Dimension"),
                NumberField("height", "Height ({0})", 0, "Dimension"), NumberField("weight", "Weight (kg)", 0)}
            Dim fluid As Field() = {TextField("fluid", "Fluid"), NumberField("percentage", "Mix ({0})", 0, "Percentage"),
                NumberField("fluidin", "Fluid in ({0})", 1, "Temperature"), NumberField("fluidout", "Fluid out ({0})", 1, "Temperature"),
                NumberField("flowrate", "Flow rate ({0})", 3, "FlowRate"), NumberField("fluidpd", "Fluid pressure drop ({0})", 1, "FluidPressureDrop")}
            Dim coils As Field() = {NumberField("coilsperunit", "Coils", 0), NumberField("coilwidth", "Coil width ({0})", 0, "Dimension"), NumberField("coillength", "Coil length ({0})", 0, "Dimension")}
            Select Case type
                Case "cool"
                    fields.AddRange({NumberField("td", "TD needed ({0})", 1, "TemperatureDifference"), NumberField("surplus", "Surplus ({0})", 0, "Percentage"),
                        NumberField("evaptemp", "Evaporating ({0})", 1, "Temperature"), NumberField("airon", "Air on ({0})", 1, "Temperature"),
                        NumberField("airoff", "Air off ({0})", 1, "Temperature"), TextField("refrigerant", "Refrigerant")})
                    fields.AddRange(fans)
                    fields.AddRange({NumberField("noise", "Noise ({0})", 0, "Noise"), NumberField("surface", "Surface ({0})", 1, "Area")})
                    fields.AddRange(size)
                    fields.AddRange({TextField("connin", "Inlet"), TextField("connout", "Outlet")})
                Case "cond"
                    fields.AddRange({NumberField("td", "TD needed ({0})", 1, "TemperatureDifference"), NumberField("surplus", "Surplus ({0})", 0, "Percentage"),
                        NumberField("ambient", "Ambient ({0})", 1, "Temperature"), NumberField("condtemp", "Condensing ({0})", 1, "Temperature"),
                        NumberField("hotgastemp", "Hot gas ({0})", 1, "Temperature"), TextField("refrigerant", "Refrigerant")})
                    fields.AddRange(fans)
                    fields.AddRange({NumberField("energyrating", "Energy rating", 1), NumberField("footprint", "Footprint ({0})", 2, "Area"),
                        NumberField("noise", "Noise ({0})", 0, "Noise"), NumberField("soundpower", "Sound power ({0})", 0, "Noise")})
                    fields.AddRange(coils)
                    fields.AddRange(size)
                    fields.AddRange({TextField("connin", "Inlet"), TextField("connout", "Outlet")})
                Case "dryc"
                    fields.AddRange({NumberField("duty", "Duty ({0})", 2, "Duty"), NumberField("surplus", "Surplus ({0})", 0, "Percentage"),
                        NumberField("maxambient", "Max. ambient ({0})", 1, "Temperature"), NumberField("airon", "Air on ({0})", 1, "Temperature"),
                        NumberField("airoff", "Air off ({0})", 1, "Temperature")})
                    fields.AddRange(fluid)
                    fields.AddRange(fans)
                    fields.AddRange({NumberField("energyrating", "Energy rating", 1), NumberField("footprint", "Footprint ({0})", 2, "Area"),
                        NumberField("noise", "Noise ({0})", 0, "Noise"), NumberField("soundpower", "Sound power ({0})", 0, "Noise"),
                        NumberField("sections", "Sections", 0), NumberField("sectionspercoil", "Sections a coil", 0), NumberField("circuits", "Circuits", 0),
                        TextField("circuiting", "Circuiting"), TextField("conntype", "Connection"), TextField("connsize", "Connection size")})
                    fields.AddRange(coils)
                    fields.AddRange(size)
                Case "glyc"
                    fields.AddRange({NumberField("duty", "Duty ({0})", 2, "Duty"), NumberField("surplus", "Surplus ({0})", 0, "Percentage"),
                        NumberField("airon", "Air on ({0})", 1, "Temperature"), NumberField("airoff", "Air off ({0})", 1, "Temperature")})
                    fields.AddRange(fluid)
                    fields.AddRange(fans)
                    fields.AddRange({NumberField("noise", "Noise ({0})", 0, "Noise"), NumberField("circuits", "Circuits", 0),
                        TextField("connsize", "Connection size"), NumberField("surface", "Surface ({0})", 1, "Area")})
                    fields.AddRange(size)
            End Select
            fields.AddRange({TextField("part", "Part"), NumberField("price", "Price", 0)})
            If type = "cond" OrElse type = "dryc" Then fields.Add(NumberField("priceincopt", "Price with options", 0))
            fields.AddRange({NumberField("visible", "Visible", 0), TextField("best", "Best")})
            Return fields
        End Function

        ''' <summary>
        ''' The grid columns of DataPath\{type}Template.xml (field name and column, as CustomizeGrid
        ''' edits them), or Nothing without the file.
        ''' </summary>
        Private Function TemplateColumns() As Dictionary(Of String, Integer)
            Dim fileName As String = Path.Combine(DataPath, ProductType & "Template.xml")
            If Not File.Exists(fileName) Then Return Nothing
            Dim columns As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim doc As New XmlDocument
            doc.Load(fileName)
            For Each node As XmlElement In doc.SelectNodes("//field")
                Dim column As Integer
                If Integer.TryParse(node.GetAttribute("column"), column) Then columns(node.GetAttribute("name")) = column
            Next
            Return columns
        End Function

        Private Function WriteResults(ByVal rows As List(Of ResultRow)) As String
            Dim doc As New XmlDocument
            Dim selection As XmlElement = doc.AppendChild(doc.CreateElement("selection"))
            selection.SetAttribute("type", ProductType)
            Dim fields As List(Of Field) = FieldsOf(ProductType)

            ' Requirements go out by their lower-case keys; one that names a number field keeps its
            ' place only with a number, as the reader types that column.
            Dim requirements As XmlElement = selection.AppendChild(doc.CreateElement("requirements"))
            For Each pair As KeyValuePair(Of String, Object) In _Requirements
                Dim name As String = XmlConvert.EncodeLocalName(pair.Key.ToLowerInvariant())
                Dim value As String = Convert.ToString(pair.Value, CultureInfo.InvariantCulture)
                If fields.Any(Function(f) f.IsNumber AndAlso f.Name = name) AndAlso Not Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, Nothing) Then Continue For
                requirements.SetAttribute(name, value)
            Next

            Dim columns As Dictionary(Of String, Integer) = Nothing
            Try
                columns = TemplateColumns()
            Catch ex As Exception
                Log(1, "The grid template could not be read: " & ex.Message)
            End Try
            Dim schema As XmlElement = selection.AppendChild(doc.CreateElement("schema"))
            Dim position As Integer = 0
            For Each f As Field In fields
                Dim element As XmlElement = schema.AppendChild(doc.CreateElement("field"))
                element.SetAttribute("name", f.Name)
                element.SetAttribute("data-type", If(f.IsNumber, "number", "string"))
                element.SetAttribute("shortdesc", f.ShortDesc)
                If f.UnitCategory IsNot Nothing Then element.SetAttribute("unitcategory", f.UnitCategory)
                If columns IsNot Nothing Then
                    If columns.ContainsKey(f.Name) Then element.SetAttribute("column", columns(f.Name).ToString())
                ElseIf Not {"id", "visible", "best"}.Contains(f.Name) Then
                    position += 1
                    element.SetAttribute("column", position.ToString())
                End If
            Next

            Dim results As XmlElement = selection.AppendChild(doc.CreateElement("results"))
            For Each row As ResultRow In rows
                Dim element As XmlElement = results.AppendChild(doc.CreateElement("row"))
                For Each f As Field In fields
                    element.SetAttribute(f.Name, If(f.IsNumber, FormatValue(If(row(f.Name), 0), f.Decimals), FormatValue(row(f.Name), 0)))
                Next
                For Each note As String In row.Notes
                    AddNote(element, note)
                Next
            Next

            If _Error.Number <> 0 Then
                Dim [error] As XmlElement = selection.AppendChild(doc.CreateElement("error"))
                [error].SetAttribute("number", _Error.Number.ToString(CultureInfo.InvariantCulture))
                [error].InnerText = _Error.Description
            End If
            Return doc.OuterXml
        End Function

        ''' <summary>A number with the given decimals and a "." point (0 for one that isn't finite); text as it is.</summary>
        Private Shared Function FormatValue(ByVal value As Object, ByVal decimals As Integer) As String
            If value Is Nothing Then Return ""
            If TypeOf value Is String Then Return CStr(value)
            Dim d As Double = Convert.ToDouble(value, CultureInfo.InvariantCulture)
            If Double.IsNaN(d) OrElse Double.IsInfinity(d) Then d = 0
            Return d.ToString("F" & decimals, CultureInfo.InvariantCulture)
        End Function

        Private Shared Sub AddNote(ByVal row As XmlElement, ByVal note As String)
            row.AppendChild(row.OwnerDocument.CreateElement("note")).InnerText = note
        End Sub

    End Class

End Namespace
