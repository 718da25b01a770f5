''' <summary>
''' Display form whose text boxes frmGPS fills with each decoded frame's readings.
''' </summary>
Public Class frmCar

End Class
