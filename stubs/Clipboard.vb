' Stand-in for the system clipboard's image calls. Under Mono on X11 the system clipboard does not
' hand images back (Clipboard.GetImage returns Nothing after Clipboard.SetImage), so Copy, Cut and
' Paste keep the last image here in the process; it is also handed on to the system clipboard.
Public Class Clipboard
    Private Shared image As Image

    Public Shared Sub SetImage(ByVal img As Image)
        image = New Bitmap(img)
        System.Windows.Forms.Clipboard.SetImage(img)
    End Sub

    Public Shared Function ContainsImage() As Boolean
        Return image IsNot Nothing
    End Function

    Public Shared Function GetImage() As Image
        Return image
    End Function
End Class
