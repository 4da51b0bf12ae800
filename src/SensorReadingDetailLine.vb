''' <summary>
''' Carries a single reading-validity flag that starts as False when constructed.
''' </summary>
Public Class SensorReadingDetailLine
    Public ValidReading As Boolean = False
End Class
