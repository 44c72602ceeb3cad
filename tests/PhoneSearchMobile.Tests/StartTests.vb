''' <summary>
''' Jobs 1, 2, 4 and 9: the start, with and without settings.xml, and File > Exit.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartsWithSavedLocationAndNoDialog()
        ' Seattle is saved with an empty port, so GPS is off and no dialog may open.
        Using form As PhoneSearchMobileForm = OpenForm(47.6062, -122.3321)
            Assert.Equal("Phone Search", form.Text)
            Assert.Equal({"Search", "Results"}, Find(Of TabControl)(form, "searchTabControl").TabPages.Cast(Of TabPage)().Select(Function(page) page.Text))
            Assert.Equal({"&File", "&Settings"}, form.Menu.MenuItems.Cast(Of MenuItem)().Select(Function(item) item.Text))
            Assert.Equal(" 33.758, -84.388  (2180.29 Miles)", ShowListing(form, 33.758, -84.388))
        End Using
    End Sub

    <Fact>
    Public Sub FirstStartOpensTheDialogAndCancelWritesNothing()
        ' The fresh folder is empty, with no settings.xml, so the form must ask for settings.
        WorkFolder()
        Dim dialogAnswered As Func(Of Boolean) = AnswerDialog(Nothing, False)
        Using form As New PhoneSearchMobileForm()
            form.Show()
            ' This is true only if the dialog opened and the timer pressed Cancel on it.
            Assert.True(dialogAnswered())
            Assert.False(File.Exists("settings.xml"))
            ' The 0.90 miles is measured from the fallback location 33.74506,-84.39032, the same
            ' one OpenForm writes by default.
            Assert.Equal(" 33.758, -84.388  (0.90 Miles)", ShowListing(form, 33.758, -84.388))
        End Using
    End Sub

    <Fact>
    Public Sub UnreadableSettingsLeaveTheFallbackLocation()
        WorkFolder()
        ' The settings type can't be read from this text, yet StartForm still asserts that no
        ' dialog opens.
        File.WriteAllText("settings.xml", "not settings")
        Using form As PhoneSearchMobileForm = StartForm()
            Assert.Equal(" 33.758, -84.388  (0.90 Miles)", ShowListing(form, 33.758, -84.388))
        End Using
    End Sub

    <Fact>
    Public Sub SavedGpsStartsAndExitClosesTheWindowAndStopsIt()
        ' StartReceiver makes its own work folder, and OpenForm then makes another. The port path
        ' is absolute, so the saved settings still reach it.
        Dim form As PhoneSearchMobileForm = OpenForm(47.6062, -122.3321, StartReceiver(FixSouthWest, FixNorthEast, FixLater))
        WaitFor(Function() Find(Of TextBox)(form, "txtCoordinates").Text <> "0,0", 5)
        Assert.Equal("(-70.5,-33.75)", Find(Of TextBox)(form, "txtCoordinates").Text)
        form.Menu.MenuItems(0).MenuItems(0).PerformClick()
        Assert.True(form.IsDisposed)
        ' gpsReader is a non-public instance property read by reflection. Nothing after Exit means
        ' the form let the reader go.
        Dim reader As Reflection.PropertyInfo = GetType(PhoneSearchMobileForm).GetProperty("gpsReader", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.Null(reader.GetValue(form))
    End Sub
End Class
