''' <summary>
''' Holds two public points, off and pos, which the second constructor sets together.
''' </summary>
Public Class Line
    Public off As Point
    Public pos As Point

    Public Sub New()
    End Sub

    Public Sub New(ByVal off As Point, ByVal pos As Point)
        Me.off = off
        Me.pos = pos
    End Sub
End Class
