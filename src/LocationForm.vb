''' <summary>
''' Settings dialog: the default location, GPS on or off and the COM port of the GPS receiver. It
''' opens empty; OK and Cancel end it with DialogResult.OK or DialogResult.Cancel.
''' </summary>
Public Class LocationForm

    ''' <summary>
    ''' The settings typed into the dialog; the latitude and longitude boxes are read with
    ''' Double.Parse.
    ''' </summary>
    Public ReadOnly Property Settings() As LocationSettings
        Get
            Dim typed As LocationSettings
            typed.DefaultLocation.Name = txtName.Text
            typed.DefaultLocation.Latitude = Double.Parse(txtLatitude.Text)
            typed.DefaultLocation.Longitude = Double.Parse(txtLongitude.Text)
            typed.EnableGPS = chkEnableGPS.Checked
            typed.ComPort = txtComPort.Text
            Return typed
        End Get
    End Property
End Class
