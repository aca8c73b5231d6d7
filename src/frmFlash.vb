''' <summary>
''' No frmFlash remains open once Form1 has fully started.
''' </summary>
Public Class frmFlash

End Class
