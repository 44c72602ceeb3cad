''' <summary>
''' Job 3: the settings dialog from the Settings menu.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub OkSavesTheSettingsAndMeasuresFromTheNewDefaultLocation()
        Using form As PhoneSearchMobileForm = OpenForm()
            ' The handler is armed before the click. Its timer, polling every 100 ms, finds the
            ' dialog that the Settings menu opens and ends it with OK.
            AnswerDialog(Sub(dialog) FillDialog(dialog, "Seattle", "47.6062", "-122.3321", False, "COM3"), True)
            ' MenuItems(1) is the &Settings menu.
            form.Menu.MenuItems(1).PerformClick()
            Dim saved As LocationSettings = ReadSettings()
            Assert.Equal("Seattle", saved.DefaultLocation.Name)
            Assert.Equal(47.6062, saved.DefaultLocation.Latitude)
            Assert.Equal(-122.3321, saved.DefaultLocation.Longitude)
            Assert.False(saved.EnableGPS)
            Assert.Equal("COM3", saved.ComPort)
            ' StartTests gets the same 2180.29 miles with Seattle saved at start, so the new
            ' default is used without a restart.
            Assert.Equal(" 33.758, -84.388  (2180.29 Miles)", ShowListing(form, 33.758, -84.388))
        End Using
    End Sub

    <Fact>
    Public Sub GpsOnWithAnEmptyPortSavesAndStartsNothing()
        Using form As PhoneSearchMobileForm = OpenForm()
            AnswerDialog(Sub(dialog) FillDialog(dialog, "Home", "10", "20", True, ""), True)
            form.Menu.MenuItems(1).PerformClick()
            Dim saved As LocationSettings = ReadSettings()
            Assert.True(saved.EnableGPS)
            Assert.Equal("", saved.ComPort)
            ' The coordinates box keeps its initial 0,0, so no GPS monitoring started.
            Assert.Equal("0,0", Find(Of TextBox)(form, "txtCoordinates").Text)
        End Using
    End Sub
End Class
