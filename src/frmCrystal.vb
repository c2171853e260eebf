''' <summary>
''' Form class that declares no members or handlers in this body.
''' </summary>
Public Class frmCrystal

End Class
