<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms as a user would, in a work folder of the test's own (the program
''' reads and writes settings.xml in its working folder), and answers the settings dialog.
''' </summary>
Module TestSupport

    ' NMEA sentences for the GPS receiver stand-in.
    Public Const FixSouthWest As String = "$GPGGA,120000,3345.0000,S,07030.0000,W,1,08,0.9,100.0,M,0.0,M,,*7B"
    Public Const GgaWithoutFix As String = "$GPGGA,120001,1000.0000,N,02000.0000,E,0,00,,,M,,M,,*5C"
    Public Const RmcSentence As String = "$GPRMC,120003,A,4000.0000,N,00500.0000,E,0.0,0.0,151226,,*1F"
    Public Const FixNorthEast As String = "$GPGGA,120002,4807.5000,N,01131.5000,E,1,08,0.9,545.4,M,46.9,M,,*40"
    Public Const FixLater As String = "$GPGGA,120004,4000.0000,N,00500.0000,E,1,08,0.9,545.4,M,46.9,M,,*4E"

    Public Function WorkFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        Return folder
    End Function

    Public Sub WriteSettings(ByVal latitude As Double, ByVal longitude As Double, ByVal enableGps As Boolean, ByVal comPort As String)
        Dim settings As LocationSettings
        settings.DefaultLocation.Name = "Saved"
        settings.DefaultLocation.Latitude = latitude
        settings.DefaultLocation.Longitude = longitude
        settings.EnableGPS = enableGps
        settings.ComPort = comPort
        Using writer As New StreamWriter("settings.xml")
            Dim serializer As New Xml.Serialization.XmlSerializer(GetType(LocationSettings))
            serializer.Serialize(writer, settings)
        End Using
    End Sub

    Public Function ReadSettings() As LocationSettings
        Using reader As New StreamReader("settings.xml")
            Dim serializer As New Xml.Serialization.XmlSerializer(GetType(LocationSettings))
            Return CType(serializer.Deserialize(reader), LocationSettings)
        End Using
    End Function

    ''' <summary>
    ''' The main window, started in a new work folder whose settings.xml holds the given default
    ''' location (the program's fallback one unless given) and GPS port, and seen to open no dialog.
    ''' </summary>
    Public Function OpenForm(Optional ByVal latitude As Double = 33.74506, Optional ByVal longitude As Double = -84.39032, Optional ByVal gpsPort As String = "") As PhoneSearchMobileForm
        WorkFolder()
        WriteSettings(latitude, longitude, gpsPort <> "", gpsPort)
        Return StartForm()
    End Function

    ''' <summary>
    ''' The main window, started in the work folder as it is and seen to open no dialog.
    ''' </summary>
    Public Function StartForm() As PhoneSearchMobileForm
        Dim dialogAnswered As Func(Of Boolean) = AnswerDialog(Nothing, False)
        Dim form As New PhoneSearchMobileForm()
        form.Show()
        Assert.False(dialogAnswered())
        Return form
    End Function

    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Once a LocationForm is open, fills it with fill (when given) and ends it with the OK or
    ''' the Cancel button. The function returned stops the waiting and tells whether the dialog
    ''' was answered.
    ''' </summary>
    Public Function AnswerDialog(ByVal fill As Action(Of Form), ByVal ok As Boolean) As Func(Of Boolean)
        Dim answered As Boolean = False
        Dim timer As New Timer()
        timer.Interval = 100
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.OfType(Of LocationForm)().FirstOrDefault()
                If dialog Is Nothing Then Return
                timer.Stop()
                answered = True
                If fill IsNot Nothing Then fill(dialog)
                CType(If(ok, dialog.AcceptButton, dialog.CancelButton), Button).PerformClick()
            End Sub
        timer.Start()
        Return Function()
                   timer.Stop()
                   Return answered
               End Function
    End Function

    Public Sub FillDialog(ByVal dialog As Form, ByVal name As String, ByVal latitude As String, ByVal longitude As String, ByVal enableGps As Boolean, ByVal comPort As String)
        Find(Of TextBox)(dialog, "txtName").Text = name
        Find(Of TextBox)(dialog, "txtLatitude").Text = latitude
        Find(Of TextBox)(dialog, "txtLongitude").Text = longitude
        Find(Of CheckBox)(dialog, "chkEnableGPS").Checked = enableGps
        Find(Of TextBox)(dialog, "txtComPort").Text = comPort
    End Sub

    ''' <summary>
    ''' Lists one result at the given location and picks it; returns what the location box shows.
    ''' </summary>
    Public Function ShowListing(ByVal form As PhoneSearchMobileForm, ByVal latitude As Double, ByVal longitude As Double) As String
        Dim result As New Result()
        result.Title = "Listing"
        result.Address = New Address()
        result.Location = New Location()
        result.Location.Latitude = latitude
        result.Location.Longitude = longitude
        Dim response As New SearchResponse()
        response.Responses = {New SourceResponse()}
        response.Responses(0).Results = {result}
        form.ShowResults(response)
        Find(Of ListBox)(form, "lstResults").SelectedIndex = 0
        Return Find(Of TextBox)(form, "txtLocation").Text
    End Function

    ''' <summary>
    ''' Pumps the window's messages until done is true or the seconds have passed.
    ''' </summary>
    Public Sub WaitFor(ByVal done As Func(Of Boolean), ByVal seconds As Double)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        While Not done() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Starts the GPS receiver stand-in (stubs/gps/replay.sh) replaying the sentences, a line a
    ''' second, and returns its port.
    ''' </summary>
    Public Function StartReceiver(ByVal ParamArray sentences() As String) As String
        Dim folder As String = WorkFolder()
        File.WriteAllLines(Path.Combine(folder, "track.nmea"), sentences)
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        End While
        Dim port As String = Path.Combine(folder, "gps0")
        Process.Start("bash", String.Join(" ", Path.Combine(root, "stubs/gps/replay.sh"), Path.Combine(folder, "track.nmea"), port))
        WaitFor(Function() File.Exists(port), 5)
        Return port
    End Function
End Module
