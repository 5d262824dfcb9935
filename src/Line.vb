''' <summary>
''' Plain holder of two public Point fields, off and pos.
''' </summary>
Public Class Line
    Public off As Point
    Public pos As Point
End Class
