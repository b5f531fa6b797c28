''' <summary>
''' Holds no code of its own for the frmBioMoulde form.
''' </summary>
Public Class frmBioMoulde

End Class
