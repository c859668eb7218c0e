''' <summary>
''' The small window that Form1 shows while it writes or restores the pictures.
''' </summary>
Public Class ProgressForm

End Class
