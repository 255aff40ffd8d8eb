''' <summary>
''' Type of frmImage's Display field, which the image window keeps but does not yet use.
''' </summary>
Public Class DisplayImage
End Class
