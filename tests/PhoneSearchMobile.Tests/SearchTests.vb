''' <summary>
''' Jobs 5, 6 and 8: search and listing details, behind the application-ID check, through the
''' search service stand-in (SEARCH_SERVICE_URL), and CalculateDistance.
''' </summary>
Public Class SearchTests

    ''' <summary>
    ''' The request that cmdSearch_Click builds, from the fallback location, sent to the stand-in.
    ''' </summary>
    Private Function Search(ByVal query As String) As SearchResponse
        Dim request As New SearchRequest()
        request.AppID = "__YOUR_APP_ID__"
        request.CultureInfo = "en-US"
        request.Requests = {New SourceRequest()}
        request.Requests(0).Count = 50
        request.Requests(0).Source = SourceType.PhoneBook
        request.Requests(0).ResultFields = ResultFieldMask.Title Or ResultFieldMask.Phone Or ResultFieldMask.Address Or ResultFieldMask.Location
        request.Requests(0).SortBy = SortByType.Distance
        request.Location = New Location()
        request.Location.Latitude = 33.74506
        request.Location.Longitude = -84.39032
        request.Location.Radius = 10
        request.Query = query
        Dim service As New MSNSearchService()
        ' The URL falls back to port 8731 when SEARCH_SERVICE_URL is not set.
        service.Url = If(Environment.GetEnvironmentVariable("SEARCH_SERVICE_URL"), "http://127.0.0.1:8731/")
        Return service.Search(request)
    End Function

    Private Function Details(ByVal form As Form) As String()
        Return {"txtPhone", "txtAddress", "txtState", "txtCity", "txtLocation"}.Select(Function(name) Find(Of TextBox)(form, name).Text).ToArray()
    End Function

    <Fact>
    Public Sub SearchListsListingsNearestFirstWithTheirDetails()
        Using form As PhoneSearchMobileForm = OpenForm()
            form.ShowResults(Search("pizza"))
            Dim list As ListBox = Find(Of ListBox)(form, "lstResults")
            Assert.Equal({"Peachtree Pizza", "Midtown Pizza Kitchen", "Decatur Pizza House", "Pizza Delivery Line"}, list.Items.Cast(Of String)())
            list.SelectedIndex = 0
            ' Worked check: from 33.74506,-84.39032 to 33.758,-84.388 is about 0.894 miles north
            ' and 0.134 miles east, which gives 0.90 miles.
            Assert.Equal({"404-555-0101", "100 Peachtree St NW", "GA", "Atlanta", " 33.758, -84.388  (0.90 Miles)"}, Details(form))
            list.SelectedIndex = 2
            Assert.Equal({"404-555-0103", "123 E Ponce de Leon Ave", "GA", "Decatur", " 33.7748, -84.2963  (5.78 Miles)"}, Details(form))
        End Using
    End Sub

    <Fact>
    Public Sub ListingWithoutLocationLeavesTheLocationBoxEmpty()
        Using form As PhoneSearchMobileForm = OpenForm()
            form.ShowResults(Search("pizza"))
            Dim list As ListBox = Find(Of ListBox)(form, "lstResults")
            list.SelectedIndex = 0
            ' A listing with coordinates is selected first. Picking one without coordinates must
            ' then clear the box, not leave the old text.
            list.SelectedIndex = 3
            Assert.Equal({"800-555-0105", "PO Box 12", "GA", "Atlanta", ""}, Details(form))
        End Using
    End Sub

    <Fact>
    Public Sub SearchButtonStopsAtTheApplicationIdCheck()
        Using form As PhoneSearchMobileForm = OpenForm()
            Find(Of TextBox)(form, "txtName").Text = "pizza"
            ' xUnit's Assert.Throws needs the exact type, so the check is on a plain Exception.
            ' The empty result list then shows that nothing was listed.
            Dim thrown As Exception = Assert.Throws(Of Exception)(Sub() Find(Of Button)(form, "cmdSearch").PerformClick())
            Assert.StartsWith("You must register for your own application ID", thrown.Message)
            Assert.Equal(0, Find(Of ListBox)(form, "lstResults").Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CalculateDistanceInKilometres()
        Dim north As New Location()
        north.Latitude = 1
        Using form As New PhoneSearchMobileForm()
            ' The last argument makes the comparison to two decimal places. The distance is for
            ' one degree of latitude away from a default-constructed Location.
            Assert.Equal(111.56, form.CalculateDistance(New Location(), north, DistanceUnit.Kilometer), 2)
        End Using
    End Sub
End Class
