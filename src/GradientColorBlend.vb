''' <summary>
''' The colours of a GLabel's gradient and where along it each one stands (0 to 1).
''' </summary>
Public Class GradientColorBlend

    Public Property Colors As Color()
    Public Property Positions As Single()

End Class
