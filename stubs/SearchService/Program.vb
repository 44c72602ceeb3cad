''' <summary>
''' Stand-in for the phone-book search web service, which can't be had here: a small SOAP server
''' on 127.0.0.1 that answers MSNSearchService.Search from listings.txt beside it (a line a
''' listing: title|phone|address line|city|state|country/region|latitude|longitude, the coordinates
''' left empty where a listing has none).
''' Usage: mono SearchService.exe PORT, then set MSNSearchService.Url to http://127.0.0.1:PORT/
''' </summary>
Module Program

    ReadOnly Fex As XNamespace = "http://schemas.microsoft.com/MSNSearch/2005/09/fex"
    ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"

    Sub Main(ByVal args() As String)
        Dim listings As String()() = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "listings.txt")) _
            .Where(Function(line) line.Length > 0).Select(Function(line) line.Split("|"c)).ToArray()
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Search service stand-in listening on http://127.0.0.1:" & args(0) & "/")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim body As XElement
            Try
                Dim request As XElement = XDocument.Load(context.Request.InputStream).Descendants(Fex + "Request").First()
                body = New XElement(Fex + "SearchResponse", New XElement(Fex + "Response", New XElement(Fex + "Responses",
                    request.Element(Fex + "Requests").Elements(Fex + "SourceRequest").Select(Function(source) Answer(request, source, listings)))))
            Catch ex As Exception
                context.Response.StatusCode = 500
                body = New XElement(Soap + "Fault", New XElement("faultcode", "soap:Client"), New XElement("faultstring", ex.Message))
            End Try
            Dim envelope As New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap), New XElement(Soap + "Body", body))
            context.Response.ContentType = "text/xml; charset=utf-8"
            Using writer As New StreamWriter(context.Response.OutputStream)
                envelope.Save(writer)
            End Using
        Loop
    End Sub

    ''' <summary>
    ''' Listings whose title holds the query, ignoring case; with a Radius above 0 only those within
    ''' Radius miles of the request's Location, and those without coordinates after them; sorted
    ''' by distance when SortBy is Distance; then Offset and Count, Total counted before.
    ''' </summary>
    Function Answer(ByVal request As XElement, ByVal source As XElement, ByVal listings As String()()) As XElement
        Dim query As String = request.Element(Fex + "Query").Value
        Dim location As XElement = request.Element(Fex + "Location")
        Dim distance As Func(Of String(), Double) = Nothing
        Dim radius As Double = 0
        If location IsNot Nothing Then
            Dim latitude As Double = XmlConvert.ToDouble(location.Element(Fex + "Latitude").Value)
            Dim longitude As Double = XmlConvert.ToDouble(location.Element(Fex + "Longitude").Value)
            radius = XmlConvert.ToDouble(location.Element(Fex + "Radius").Value)
            distance = Function(listing) If(listing(6) = "", Double.MaxValue, Miles(latitude, longitude, Val(listing(6)), Val(listing(7))))
        End If
        Dim matches As IEnumerable(Of String()) = listings.Where(Function(listing) listing(0).IndexOf(query, StringComparison.OrdinalIgnoreCase) >= 0)
        If radius > 0 Then
            matches = matches.Where(Function(listing) distance(listing) <= radius OrElse listing(6) = "").OrderBy(Function(listing) listing(6) = "")
        End If
        Dim sortBy As XElement = source.Element(Fex + "SortBy")
        If location IsNot Nothing AndAlso sortBy IsNot Nothing AndAlso sortBy.Value = "Distance" Then
            matches = matches.OrderBy(distance)
        End If
        Dim fields() As String = source.Element(Fex + "ResultFields").Value.Split(" "c)
        Dim results = matches.Skip(CInt(source.Element(Fex + "Offset").Value)).Take(CInt(source.Element(Fex + "Count").Value)) _
            .Select(Function(listing) New XElement(Fex + "Result",
                If(fields.Contains("Title"), New XElement(Fex + "Title", listing(0)), Nothing),
                If(fields.Contains("Phone"), New XElement(Fex + "Phone", listing(1)), Nothing),
                If(fields.Contains("Address"), New XElement(Fex + "Address", New XElement(Fex + "AddressLine", listing(2)),
                    New XElement(Fex + "PrimaryCity", listing(3)), New XElement(Fex + "Subdivision", listing(4)),
                    New XElement(Fex + "CountryRegion", listing(5))), Nothing),
                If(fields.Contains("Location") AndAlso listing(6) <> "", New XElement(Fex + "Location",
                    New XElement(Fex + "Latitude", listing(6)), New XElement(Fex + "Longitude", listing(7))), Nothing)))
        Return New XElement(Fex + "SourceResponse", source.Element(Fex + "Source"), source.Element(Fex + "Offset"),
            New XElement(Fex + "Total", matches.Count()), New XElement(Fex + "Results", results))
    End Function

    ''' <summary>
    ''' Great-circle (haversine) distance in miles, on a sphere of radius 3963 miles.
    ''' </summary>
    Function Miles(ByVal latitude1 As Double, ByVal longitude1 As Double, ByVal latitude2 As Double, ByVal longitude2 As Double) As Double
        Const Radians As Double = Math.PI / 180
        Dim a As Double = Math.Pow(Math.Sin((latitude2 - latitude1) * Radians / 2), 2) +
            Math.Cos(latitude1 * Radians) * Math.Cos(latitude2 * Radians) * Math.Pow(Math.Sin((longitude2 - longitude1) * Radians / 2), 2)
        Return 3963 * 2 * Math.Atan2(Math.Sqrt(a), Math.Sqrt(1 - a))
    End Function
End Module
