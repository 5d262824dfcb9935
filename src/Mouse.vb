''' <summary>
''' Records left and right button states and the cursor positions at press and release, in client
''' coordinates of the picture box given to New. Coordinates are read from Cursor.Position when each
''' Set_ method is called, not taken from event arguments, so callers should call them inside the
''' matching mouse handlers. Values persist until overwritten, so after a release both the click and
''' release positions of that drag are available.
''' </summary>
Public Class Mouse

    Private cursor_pos As Point

    Private offset_pos As Point

    Private left_down, right_down As Boolean

    Private left_click_pos, right_click_pos As Point

    Private left_release_pos, right_release_pos As Point

    Public Sub New(ByVal pb As PictureBox)
        pb_draw = pb
    End Sub

    Public Sub Set_left_down(ByVal down As Boolean)

        left_down = down

        ' Pressing records the click position and releasing records the release position; the
        ' other keeps its value from the earlier call.
        If down Then
            left_click_pos.X = pb_draw.PointToClient(Cursor.Position).X
            left_click_pos.Y = pb_draw.PointToClient(Cursor.Position).Y
        Else
            left_release_pos.X = pb_draw.PointToClient(Cursor.Position).X
            left_release_pos.Y = pb_draw.PointToClient(Cursor.Position).Y
        End If

    End Sub

    ''' <summary>
    ''' The Get_ functions declare no return type, so callers receive the Boolean or Point as
    ''' Object.
    ''' </summary>
    Public Function Get_left_down()

        Return left_down

    End Function

    Public Sub Set_right_down(ByVal down As Boolean)

        right_down = down

        If down Then
            right_click_pos.X = pb_draw.PointToClient(Cursor.Position).X
            right_click_pos.Y = pb_draw.PointToClient(Cursor.Position).Y
        Else
            right_release_pos.X = pb_draw.PointToClient(Cursor.Position).X
            right_release_pos.Y = pb_draw.PointToClient(Cursor.Position).Y
        End If

    End Sub

    Public Function Get_right_down()

        Return right_down

    End Function

    Public Sub Set_cursor_position()

        cursor_pos.X = pb_draw.PointToClient(Cursor.Position).X
        cursor_pos.Y = pb_draw.PointToClient(Cursor.Position).Y

    End Sub

    ''' <summary>
    ''' This overload stores the given point as it is, with no conversion to client coordinates.
    ''' </summary>
    Public Sub Set_cursor_position(ByRef pnt As Point)

        cursor_pos.X = pnt.X
        cursor_pos.Y = pnt.Y

    End Sub

    Public Function Get_cursor_position()

        Return cursor_pos

    End Function

    Public Sub Set_offset_position()

        offset_pos.X = pb_draw.PointToClient(Cursor.Position).X
        offset_pos.Y = pb_draw.PointToClient(Cursor.Position).Y

    End Sub

    Public Sub Set_offset_position(ByRef pnt As Point)

        offset_pos.X = pnt.X
        offset_pos.Y = pnt.Y

    End Sub

    Public Function Get_offset_position()

        Return offset_pos

    End Function

    Public Function Get_left_click_pos()

        Return left_click_pos

    End Function

    Public Function Get_right_click_pos()

        Return right_click_pos

    End Function

    Public Function Get_left_release_pos()

        Return left_release_pos

    End Function

    Public Function Get_right_release_pos()

        Return right_release_pos

    End Function

    Private pb_draw As PictureBox

End Class
