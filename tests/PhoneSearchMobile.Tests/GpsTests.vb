''' <summary>
''' Job 7: GPS positions through BeginMonitorGps on the receiver stand-in's port.
''' </summary>
Public Class GpsTests

    <Fact>
    Public Sub FixesShowInTurnUntilStopMonitor()
        ' Of these five lines, only FixSouthWest and FixNorthEast are GGA fixes, so only two
        ' positions should show, longitude first. For example, 3345.0000,S becomes -(33 + 45/60) =
        ' -33.75. The quality-0 GGA and the RMC line give no update.
        Dim port As String = StartReceiver(FixSouthWest, GgaWithoutFix, RmcSentence, FixNorthEast, FixLater)
        Using form As PhoneSearchMobileForm = OpenForm()
            Assert.True(form.BeginMonitorGps(port))
            Dim coordinates As TextBox = Find(Of TextBox)(form, "txtCoordinates")
            Dim shown As New List(Of String)
            WaitFor(Function()
                        ' Each new non-initial value is recorded once, because the poll sees the
                        ' same text many times between sentences.
                        If coordinates.Text <> "0,0" AndAlso (shown.Count = 0 OrElse shown.Last() <> coordinates.Text) Then shown.Add(coordinates.Text)
                        Return shown.Count = 2
                    End Function, 8)
            Assert.Equal({"(-70.5,-33.75)", "(11.525,48.125)"}, shown)
            form.StopMonitor()
            ' This only pumps messages for two seconds, which is long enough for FixLater to
            ' arrive if monitoring were still running.
            WaitFor(Function() False, 2)
            Assert.Equal("(11.525,48.125)", coordinates.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PortThatCannotBeOpenedReturnsFalse()
        Using form As PhoneSearchMobileForm = OpenForm()
            Assert.False(form.BeginMonitorGps(Path.Combine(Environment.CurrentDirectory, "no-such-port")))
        End Using
    End Sub
End Class
