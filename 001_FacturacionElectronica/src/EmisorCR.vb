''' <summary>
''' The invoice's issuer.
''' </summary>
Public Class EmisorCR
End Class
