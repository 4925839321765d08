''' <summary>
''' Never shown: its two PictureBoxes load and resize the pictures.
''' </summary>
Public Class Form6
End Class
