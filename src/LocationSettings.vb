''' <summary>
''' Plain value structures holding a named coordinate pair and location settings with GPS and port
''' fields.
''' </summary>
Public Structure GeoLocation
    Public Name As String
    Public Latitude As Double
    Public Longitude As Double
End Structure

Public Structure LocationSettings
    Public DefaultLocation As GeoLocation
    Public EnableGPS As Boolean
    Public ComPort As String
End Structure
