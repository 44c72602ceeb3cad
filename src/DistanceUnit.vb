''' <summary>
''' Names two distance units whose members carry fixed explicit numbers rather than 0 and 1.
''' </summary>
Public Enum DistanceUnit
    Mile = 393
    Kilometer = 6392
End Enum
