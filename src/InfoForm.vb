''' <summary>
''' Declares the device info window; this body adds no members or behaviour.
''' </summary>
Public Class InfoForm

End Class
