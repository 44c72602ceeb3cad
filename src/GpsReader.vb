''' <summary>
''' Reads NMEA 0183 sentences from a GPS receiver on a serial port and raises LocationUpdate, from
''' its own reading thread, for each $GPGGA sentence that has a fix.
''' </summary>
Public Class GpsReader
    Implements IDisposable

    Public Class LocationEventArgs
        Inherits EventArgs

        Private latitudeField As Double
        Private longitudeField As Double

        Public Sub New(ByVal latitude As Double, ByVal longitude As Double)
            latitudeField = latitude
            longitudeField = longitude
        End Sub

        Public ReadOnly Property Latitude() As Double
            Get
                Return latitudeField
            End Get
        End Property

        Public ReadOnly Property Longitude() As Double
            Get
                Return longitudeField
            End Get
        End Property
    End Class

    Public Event LocationUpdate(ByVal sender As Object, ByVal e As LocationEventArgs)

    Private port As System.IO.Ports.SerialPort
    Private readThread As System.Threading.Thread
    Private reading As Boolean

    ''' <summary>
    ''' Opens the port as NMEA 0183 receivers send (4800 baud, 8 data bits, no parity, one stop
    ''' bit); throws when it can't be opened.
    ''' </summary>
    Public Sub New(ByVal comPortName As String)
        port = New System.IO.Ports.SerialPort(comPortName, 4800, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One)
        ' Mono's SerialPort raises no DataReceived, and a blocked read may not wake on Close, so
        ' the thread reads with a timeout and looks at the reading flag in between.
        port.ReadTimeout = 200
        port.Open()
        reading = True
        readThread = New System.Threading.Thread(AddressOf ReadSentences)
        readThread.IsBackground = True
        readThread.Start()
    End Sub

    Private Sub ReadSentences()
        Dim buffer(255) As Byte
        Dim sentence As New System.Text.StringBuilder()
        While reading
            Dim count As Integer
            Try
                count = port.Read(buffer, 0, buffer.Length)
            Catch ex As TimeoutException
                Continue While
            Catch ex As Exception
                ' The port was closed or the receiver is gone.
                Return
            End Try
            For i As Integer = 0 To count - 1
                If buffer(i) = 10 Then
                    Dim args As LocationEventArgs = ParseGga(sentence.ToString().Trim())
                    sentence.Length = 0
                    If reading AndAlso Not args Is Nothing Then
                        RaiseEvent LocationUpdate(Me, args)
                    End If
                Else
                    sentence.Append(ChrW(buffer(i)))
                End If
            Next
        End While
    End Sub

    ''' <summary>
    ''' $GPGGA,time,ddmm.mmmm,N/S,dddmm.mmmm,E/W,quality,... gives the position in signed decimal
    ''' degrees (south and west negative); Nothing for other sentences and for quality 0 (no fix).
    ''' </summary>
    Private Shared Function ParseGga(ByVal sentence As String) As LocationEventArgs
        Dim fields() As String = sentence.Split("*"c)(0).Split(","c)
        If fields(0) <> "$GPGGA" OrElse fields.Length < 7 OrElse Val(fields(6)) <= 0 Then
            Return Nothing
        End If
        Return New LocationEventArgs(ToDegrees(fields(2), fields(3)), ToDegrees(fields(4), fields(5)))
    End Function

    Private Shared Function ToDegrees(ByVal value As String, ByVal hemisphere As String) As Double
        Dim number As Double = Val(value)
        Dim degrees As Double = Math.Floor(number / 100)
        degrees += (number - degrees * 100) / 60
        If hemisphere = "S" OrElse hemisphere = "W" Then
            Return -degrees
        End If
        Return degrees
    End Function

    ''' <summary>
    ''' Ends the reading thread, then closes the port; no LocationUpdate is raised after it returns.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        reading = False
        If Not readThread Is System.Threading.Thread.CurrentThread Then
            readThread.Join()
        End If
        port.Close()
    End Sub
End Class
