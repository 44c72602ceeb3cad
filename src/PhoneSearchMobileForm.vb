' Searches a phone book web service for listings near the current location and shows them on a
' tabbed form. cmdSearch_Click builds a single-source SearchRequest centered on currentLocation.
' ShowResults fills the list and keeps the result array, and selecting an entry fills the detail
' boxes, including a distance from CalculateDistance. currentLocation is shared state: it starts
' from fixed coordinates at load, is replaced by the saved or newly entered default location, and
' is overwritten by each GPS update while a reader runs. Settings are stored as XML in
' settings.xml, and the settings dialog opens at load when that file is absent.
Imports PhoneSearchMobile.LiveSearch
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.IO

Public Class PhoneSearchMobileForm

    ''' <summary>
    ''' Holds the same array whose titles fill lstResults, so list index i maps to ResultList(i).
    ''' </summary>
    Private ResultList() As Result

    Private settings As LocationSettings
    ''' <summary>
    ''' Only one reader exists at a time; BeginMonitorGps and UpdateSettings call StopMonitor before
    ''' replacing it.
    ''' </summary>
    Private WithEvents gpsReader As GpsReader = Nothing
    Private currentLocation As New Location

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Cursor.Current = Cursors.WaitCursor

        ' Create a SearchRequest object.
        Dim request As New SearchRequest()

        ' Create an array of SourceRequest objects where each element
        ' represents a different Source for this request
        Dim sourceRequests(0) As SourceRequest
        sourceRequests(0) = New SourceRequest()

        request.Requests = sourceRequests

        ' Initialize the SearchRequest.AppID property using your
        ' MSN Search AppID. To get an appID go to:
        ' http://search.msn.com/developer
        request.AppID = "__YOUR_APP_ID__"

        ' Initialize CultureInfo to the specified language.
        request.CultureInfo = "en-US"

        ' Initialize a SourceRequest for the Phone Book Source. 
        With sourceRequests(0)
            ' Return up to 50 results for this SourceRequest.
            .Count = 50
            ' Specify the Phone Book Source for this request.
            .Source = SourceType.PhoneBook
            ' Specify the fields to be returned by the Phone Book Source.
            .ResultFields = ResultFieldMask.Title Or ResultFieldMask.Phone Or ResultFieldMask.Address Or ResultFieldMask.Location
            ' Specify the sort criteria for returned results.
            .SortBy = SortByType.Distance
        End With

        ' Results are sorted by distance from this location, so it must hold the GPS or default
        ' coordinates before the search runs.
        request.Location = currentLocation
        request.Query = txtName.Text

        ' A key starting with two underscores is refused here, before the Try, so this exception
        ' goes to the caller instead of to a message box.
        If (request.AppID.Substring(0, 2).Equals("__")) Then
            Throw New Exception("You must register for your own application ID from http://search.msn.com/developer before compiling this program")
        End If

        ' Create an instance of the SearchService.
        Dim search As New MSNSearchService()

        Try
            ' Clears details left over from an earlier selection, because the result list is about
            ' to be replaced.
            ClearDetails()

            ' Send the SearchRequest to the SearchService by calling
            ' the Search method of the SearchService.
            ' You are passing it a SearchRequest object and 
            ' it is returning a SearchResponse object.
            Dim response As SearchResponse = search.Search(request)

            ShowResults(response)

            ' Switches to the second tab, where the result list is shown.
            searchTabControl.SelectedIndex = 1
        Catch exp As System.Web.Services.Protocols.SoapException
            MessageBox.Show(exp.Message)
        Catch exp As System.IO.IOException
            MessageBox.Show(exp.Message)
        Catch exp As System.Exception
            MessageBox.Show(exp.Message)
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    Private Delegate Sub VoidMethod()
    ''' <summary>
    ''' Stores the new coordinates, then uses BeginInvoke to queue the text update on the form's UI
    ''' thread instead of touching the control directly.
    ''' </summary>
    Private Sub GpsLocationUpdated(ByVal sender As Object, ByVal LocationArgs As GpsReader.LocationEventArgs)
        currentLocation.Longitude = LocationArgs.Longitude
        currentLocation.Latitude = LocationArgs.Latitude
        Dim MyDelegate As New VoidMethod(AddressOf UpdateCoordinateDisplay)
        Me.BeginInvoke(MyDelegate)
    End Sub

    Private Sub UpdateCoordinateDisplay()
        txtCoordinates.Text = String.Format("({0},{1})", currentLocation.Longitude, currentLocation.Latitude)
    End Sub

    ''' <summary>
    ''' Returns False when creating the reader or attaching the handler throws; gpsReader is then
    ''' left as Nothing or unsubscribed.
    ''' </summary>
    Public Function BeginMonitorGps(ByVal comPortName As String) As Boolean
        StopMonitor()
        Try
            gpsReader = New GpsReader(comPortName)
            AddHandler gpsReader.LocationUpdate, AddressOf GpsLocationUpdated
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Sub StopMonitor()
        If Not gpsReader Is Nothing Then
            gpsReader.Dispose()
            gpsReader = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only the first source response is read, matching the single SourceRequest sent by
    ''' cmdSearch_Click.
    ''' </summary>
    Public Sub ShowResults(ByVal response As SearchResponse)
        lstResults.Items.Clear()
        ResultList = response.Responses(0).Results
        Dim result As Result
        For Each result In response.Responses(0).Results
            lstResults.Items.Add(result.Title)
        Next
    End Sub

    Private Sub ClearDetails()
        txtPhone.Text = String.Empty
        txtAddress.Text = String.Empty
        txtState.Text = String.Empty
        txtCity.Text = String.Empty
        txtLocation.Text = String.Empty
    End Sub

    Private Sub lstResults_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstResults.SelectedIndexChanged
        ClearDetails()
        ' SelectedIndex is -1 when nothing is selected, for example right after the list is
        ' cleared, so the details stay empty.
        If lstResults.SelectedIndex > -1 Then
            txtPhone.Text = ResultList(lstResults.SelectedIndex).Phone
            txtAddress.Text = ResultList(lstResults.SelectedIndex).Address.AddressLine
            txtState.Text = ResultList(lstResults.SelectedIndex).Address.Subdivision
            txtCity.Text = ResultList(lstResults.SelectedIndex).Address.PrimaryCity
            Dim location As Location = ResultList(lstResults.SelectedIndex).Location
            ' A result can lack a location, so the coordinates and distance are shown only when
            ' one is present, for example " 34.74506, -84.39032  (69.17 Miles)".
            If Not location Is Nothing Then
                txtLocation.Text = String.Format(" {0}, {1}  ({2:0.00} Miles)", location.Latitude, location.Longitude, CalculateDistance(currentLocation, location, DistanceUnit.Mile))
            End If
        End If
    End Sub

    Private Sub MenuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExit.Click
        Me.Close()
    End Sub

    Private Sub miSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSettings.Click
        UpdateSettings()
    End Sub

    Public Sub UpdateSettings()
        ' GPS is stopped before the dialog opens, so cancelling it leaves monitoring off until
        ' settings are accepted.
        StopMonitor()
        Dim settingsForm As New LocationForm()
        ' New settings are applied and written to settings.xml only when the dialog returns OK.
        If DialogResult.OK = settingsForm.ShowDialog() Then
            Dim newSettings As LocationSettings = settingsForm.Settings
            Dim settingsSerializer As New XmlSerializer(newSettings.GetType())
            Dim settingsWriter As New StreamWriter("settings.xml")
            settings = newSettings
            currentLocation.Latitude = settings.DefaultLocation.Latitude
            currentLocation.Longitude = settings.DefaultLocation.Longitude
            settingsSerializer.Serialize(settingsWriter, newSettings)
            ' GPS monitoring restarts only when it is enabled and a port name is given.
            If (newSettings.EnableGPS And newSettings.ComPort.Length > 0) Then
                BeginMonitorGps(newSettings.ComPort)
            End If
            ' The file is closed after serialization and the GPS restart.
            settingsWriter.Close()
        End If
    End Sub

    Private Sub PhoneSearchMobileForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MinimizeBox = False
        ' These starting coordinates and the radius of 10 apply until saved settings or GPS data
        ' replace the coordinates; the radius is set only here.
        currentLocation.Latitude = 33.74506
        currentLocation.Longitude = -84.39032
        currentLocation.Radius = 10
        ' Any exception during loading is swallowed, so the form keeps the starting coordinates
        ' above.
        Try
            If (File.Exists("settings.xml")) Then
                Dim settingsDeserializer As New XmlSerializer(settings.GetType())
                Dim settingsReader As New StreamReader("settings.xml")
                settings = settingsDeserializer.Deserialize(settingsReader)
                settingsReader.Close()
                currentLocation.Latitude = settings.DefaultLocation.Latitude
                currentLocation.Longitude = settings.DefaultLocation.Longitude
                If (settings.EnableGPS And settings.ComPort.Length > 0) Then
                    BeginMonitorGps(settings.ComPort)
                End If
            Else
                ' With no saved file, the dialog is shown so a first set of settings can be
                ' entered and saved.
                UpdateSettings()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Disposes the GPS reader so it does not keep running after the form closes.
    ''' </summary>
    Private Sub PhoneSearchMobileForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        StopMonitor()
    End Sub

    ''' <summary>
    ''' Computes the great-circle distance with the haversine formula. Example: from latitude
    ''' 33.74506 to 34.74506 at equal longitude, dlat is 0.017453 rad, a is about 7.615e-5, c is
    ''' about 0.017453, so the result is 3963 × 0.017453 ≈ 69.17 miles, or 6392 × 0.017453 ≈ 111.56
    ''' for Kilometer.
    ''' </summary>
    Public Function CalculateDistance(ByVal loc1 As Location, ByVal loc2 As Location, ByVal unit As DistanceUnit) As Double
        ' Need to convert degrees into radians
        Const PIdiv180 As Double = Math.PI / 180

        Dim EarthRadius As Double
        Dim rlat1 As Double
        Dim rlong1 As Double
        Dim rlat2 As Double
        Dim rlong2 As Double
        Dim dLong As Double
        Dim dlat As Double
        Dim a As Double
        Dim c As Double
        Dim distance As Double

        ' Any unit other than Kilometer uses the mile radius.
        If unit = DistanceUnit.Kilometer Then
            EarthRadius = 6392  ' Use 6392 for kilometers, 3963 for miles
        Else
            EarthRadius = 3963
        End If

        distance = Double.MinValue

        rlat1 = loc1.Latitude * PIdiv180
        rlong1 = loc1.Longitude * PIdiv180

        rlat2 = loc2.Latitude * PIdiv180
        rlong2 = loc2.Longitude * PIdiv180

        dLong = (rlong2 - rlong1)
        dlat = (rlat2 - rlat1)
        a = Math.Pow(Math.Sin(dlat / 2), 2.0) + Math.Cos(rlat1) * Math.Cos(rlat2) * Math.Pow(Math.Sin(dLong / 2), 2.0)
        ' Atan2 of sqrt(a) and sqrt(1 − a) gives the central angle in radians, which the radius
        ' then scales to a distance.
        c = 2.0 * Math.Atan2(Math.Sqrt(a), Math.Sqrt(1.0 - a))
        distance = (EarthRadius * c)

        Return distance
    End Function

    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
