''' <summary>
''' Holds the measurement units for page setup: inches 0, centimetres 1.
''' </summary>
Public Class PCSPageSetup
    Enum MeasurementType
        msInches = 0
        msCentimeters = 1
    End Enum
End Class
