''' <summary>
''' Declares the hidemytoyspro class, adding no members of its own here.
''' </summary>
Public Class hidemytoyspro

End Class
