''' <summary>
''' Freehand drawing onto a working bitmap that sits at an offset over a larger canvas bitmap, with
''' optional vertical, horizontal or four-way mirroring. A press calls ClickProcedure and each
''' movement calls DragProcedure; both paint only the working bitmap and refresh the PictureBox.
''' Meanwhile they grow a top-left/bottom-right box around every point painted, mirrored copies
''' included. ReleaseProcedure stores a canvas snapshot for undo, merges the working bitmap into the
''' canvas, then stores a second snapshot for redo. Cancel restores the working bitmap from the
''' canvas. Set_pencil_settings should run before drawing so that the colour, width, mirror mode,
''' canvas and offset are current.
''' </summary>
Public Class Pencil

    Private pb_draw As PictureBox
    Private bmp_draw As Bitmap
    Private gfx_draw As Graphics
    Private pen_draw As Pen
    Private bmp_canvas As Bitmap

    ''' <summary>
    ''' Built from the same PictureBox, so mirrored points and lines are worked out against that
    ''' control.
    ''' </summary>
    Private mirror As Mirror

    Private currentMode As GlobalClass.MMODE
    ''' <summary>
    ''' Position of the working bitmap's origin inside the canvas; every copy between the two
    ''' bitmaps shifts by it.
    ''' </summary>
    Private draw_offset As Point

    Private ur_draw As UndoRedo
    ''' <summary>
    ''' Reused snapshot buffer; CopyToSave disposes it and reallocates it for each save.
    ''' </summary>
    Private bmp_save As Bitmap
    Private rect_save As Rectangle
    ''' <summary>
    ''' Bounding corners of everything drawn since the last click: ClickProcedure resets them, and
    ''' drags only widen them.
    ''' </summary>
    Private pnt_tl As Point
    Private pnt_br As Point

    Public Sub New(ByRef pb As PictureBox, ByRef bmp As Bitmap, ByRef canvas As Bitmap, ByRef ur As UndoRedo, color As Color, linesize As Integer)
        pb_draw = pb
        bmp_draw = bmp
        gfx_draw = Graphics.FromImage(bmp_draw)
        pen_draw = New Pen(color, linesize)
        bmp_canvas = canvas
        mirror = New Mirror(pb)
        ur_draw = ur
        bmp_save = New Bitmap(1, 1)
    End Sub

    Public Sub Set_pencil_settings(ByRef canvas As Bitmap, ByRef offset As Point, color As Color, linesize As Integer, mode As GlobalClass.MMODE)
        pen_draw.Color = color
        pen_draw.Width = linesize
        currentMode = mode
        bmp_canvas = canvas
        ' Copied member by member, so later changes to the caller's Point do not reach this field.
        draw_offset.X = offset.X
        draw_offset.Y = offset.Y
    End Sub

    Public Sub ClickProcedure(pnt As Point)
        ' Collapsing both corners onto the click point starts a fresh bounding box before
        ' AssignTLBR widens it.
        CopyPointToPoint(pnt, pnt_tl)
        CopyPointToPoint(pnt, pnt_br)
        Draw_dot(pnt)

        Dim pnt1 As Point = mirror.GetMirrorY(pnt)
        Dim pnt2 As Point = mirror.GetMirrorX(pnt)
        Dim pnt3 As Point = mirror.GetMirrorXY(pnt)
        Dim collection As New Collection()
        collection.Add(pnt)

        ' Any mode other than these three draws only the original dot.
        Select Case currentMode
            Case GlobalClass.MMODE.VERT
                Draw_dot(pnt1)
                collection.Add(pnt1)
            Case GlobalClass.MMODE.HORI
                Draw_dot(pnt2)
                collection.Add(pnt2)
            Case GlobalClass.MMODE.QUAD
                Draw_dot(pnt1)
                Draw_dot(pnt2)
                Draw_dot(pnt3)
                collection.Add(pnt1)
                collection.Add(pnt2)
                collection.Add(pnt3)
        End Select

        AssignTLBR(collection)
    End Sub

    Public Sub DragProcedure(line As Line)
        Draw_line(line)
        Dim line1 As Line = mirror.GetMirrorY(line)
        Dim line2 As Line = mirror.GetMirrorX(line)
        Dim line3 As Line = mirror.GetMirrorXY(line)
        Dim collection As New Collection()
        ' Both endpoints of each line drawn go into the bounding box, so a line from (5,5) to
        ' (20,2) gives top-left (5,2) and bottom-right (20,5) on a fresh box.
        collection.Add(line.off)
        collection.Add(line.pos)
        Select Case currentMode
            Case GlobalClass.MMODE.VERT
                Draw_line(line1)
                collection.Add(line1.off)
                collection.Add(line1.pos)
            Case GlobalClass.MMODE.HORI
                Draw_line(line2)
                collection.Add(line2.off)
                collection.Add(line2.pos)
            Case GlobalClass.MMODE.QUAD
                Draw_line(line1)
                Draw_line(line2)
                Draw_line(line3)
                collection.Add(line1.off)
                collection.Add(line1.pos)
                collection.Add(line2.off)
                collection.Add(line2.pos)
                collection.Add(line3.off)
                collection.Add(line3.pos)
        End Select

        AssignTLBR(collection)

    End Sub
    Public Sub ReleaseProcedure()
        ' Order matters: the undo snapshot must read the canvas before the working bitmap is
        ' merged in, and the redo snapshot after.
        SaveUndo()
        CopyDrawToCanvas()
        SaveRedo()
    End Sub
    Private Sub Draw_dot(pnt As Point)
        ' The dot is a single filled pixel in the pen colour, whatever the pen width.
        Dim brush_dot As New SolidBrush(pen_draw.Color)
        Dim rect As New Rectangle(pnt.X, pnt.Y, 1, 1)
        gfx_draw.FillRectangle(brush_dot, rect)
        ' Reassigning Image makes the PictureBox show the updated bitmap.
        pb_draw.Image = bmp_draw
        brush_dot.Dispose()
    End Sub
    Private Sub Draw_line(line As Line)
        Draw_line_inDraw(line)
    End Sub
    Private Sub Draw_line_inDraw(line As Line)
        gfx_draw.DrawLine(pen_draw, line.off, line.pos)
        pb_draw.Image = bmp_draw
    End Sub
    Private Sub Draw_line_inCanvas(line As Line)
        Dim gfx_canvas As Graphics = Graphics.FromImage(bmp_canvas)
        gfx_canvas.DrawLine(pen_draw, line.off, line.pos)
        gfx_canvas.Dispose()
    End Sub

    Private Sub CopyDrawToCanvas()
        Dim rect_src As New Rectangle(0, 0, bmp_draw.Width, bmp_draw.Height)
        ' The working bitmap is drawn at its offset, so canvas pixels outside that rectangle stay
        ' as they were.
        Dim rect_dest As New Rectangle(draw_offset.X, draw_offset.Y, bmp_draw.Width, bmp_draw.Height)
        Dim gfx_canvas As Graphics = Graphics.FromImage(bmp_canvas)
        gfx_canvas.DrawImage(bmp_draw, rect_dest, rect_src, GraphicsUnit.Pixel)
        gfx_canvas.Dispose()
    End Sub


    ' Copy from one bitmap into another certain position as specified, without clearing the bitmap
    Private Sub CopyBitmapToBitmap(ByRef bmp_src As Bitmap, ByRef bmp_dest As Bitmap, rect_src As Rectangle, rect_dest As Rectangle)
        Dim gfx_dest As Graphics = Graphics.FromImage(bmp_dest)
        gfx_dest.DrawImage(bmp_src, rect_dest, rect_src, GraphicsUnit.Pixel)
        gfx_dest.Dispose()
    End Sub

    Private Function LineInDraw(line As Line)
        Dim outside As Boolean = False

        If line.off.X < bmp_draw.Width Or line.off.X >= 0 Then
            outside = True
        End If

        If line.off.Y < bmp_draw.Height Or line.off.Y >= 0 Then
            outside = True
        End If

        Return outside
    End Function

    Private Function LineInCanvas(line As Line)
        Dim outside As Boolean = False

        If line.pos.X >= bmp_draw.Width Or line.pos.X < 0 Then
            outside = True
        End If

        If line.pos.Y >= bmp_draw.Height Or line.pos.Y < 0 Then
            outside = True
        End If

        Return outside
    End Function

    ' Copy values from one point to another
    Private Sub CopyPointToPoint(ByRef pnt1 As Point, ByRef pnt2 As Point)
        ' Because the target is passed ByRef, passing a field writes straight into that field.
        pnt2.X = pnt1.X
        pnt2.Y = pnt1.Y
    End Sub

    ' Get the topleft and bottomright corners of the point collection
    Private Sub AssignTLBR(ByRef collection As Collection)
        For Each objpnt In collection
            ' The Collection holds boxed Points, and this line unboxes each one.
            Dim pnt As Point = objpnt
            If pnt.X < pnt_tl.X Then
                pnt_tl.X = pnt.X
            End If
            If pnt.Y < pnt_tl.Y Then
                pnt_tl.Y = pnt.Y
            End If
            If pnt.X > pnt_br.X Then
                pnt_br.X = pnt.X
            End If
            If pnt.Y > pnt_br.Y Then
                pnt_br.Y = pnt.Y
            End If
        Next
    End Sub

    Private Sub CreateSaveBox()
        ' The save box covers the whole working bitmap in working coordinates, and callers add
        ' draw_offset to map it onto the canvas.
        rect_save.X = 0
        rect_save.Y = 0
        rect_save.Width = bmp_draw.Width
        rect_save.Height = bmp_draw.Height
    End Sub

    Private Sub AddBufferToSaveBox()
        Dim buffer As Integer = pen_draw.Width
        ' Pen width 4 gives (4-1)/2 = 1.5, and the implicit conversion to Integer rounds half to
        ' even, giving 2; width 3 gives 1.
        Dim hbuff As Integer = (buffer - 1) / 2
        rect_save.X -= hbuff
        rect_save.Y -= hbuff
        rect_save.Width += hbuff * 2
        rect_save.Height += hbuff * 2
    End Sub

    Private Sub SaveUndo()
        CreateSaveBox()
        CopyToSave()
        ' The snapshot is registered at its canvas position, which is the save box shifted by
        ' draw_offset.
        ur_draw.AddToUndo(bmp_save, New Point(rect_save.X + draw_offset.X, rect_save.Y + draw_offset.Y))
    End Sub
    Private Sub SaveRedo()
        CreateSaveBox()
        CopyToSave()
        ur_draw.AddToRedo(bmp_save, New Point(rect_save.X + draw_offset.X, rect_save.Y + draw_offset.Y))
    End Sub
    Private Sub CopyToSave()
        bmp_save.Dispose()
        bmp_save = New Bitmap(rect_save.Width, rect_save.Height)
        ' Source rectangle in canvas coordinates: the save box moved by draw_offset, sized like
        ' the new buffer.
        Dim rect_src As New Rectangle(rect_save.X + draw_offset.X, rect_save.Y + draw_offset.Y, bmp_save.Width, bmp_save.Height)
        Dim rect_dest As New Rectangle(0, 0, bmp_save.Width, bmp_save.Height)
        Dim gfx_src As Graphics = Graphics.FromImage(bmp_save)
        gfx_src.DrawImage(bmp_canvas, rect_dest, rect_src, GraphicsUnit.Pixel)
        gfx_src.Dispose()
    End Sub
    Public Sub Cancel()
        ' Replaces the working bitmap with the canvas area under it, discarding strokes since the
        ' last release.
        CopyCanvasToDraw()
    End Sub
    Private Sub CopyCanvasToDraw()
        Dim rect_src As New Rectangle(draw_offset.X, draw_offset.Y, bmp_draw.Width, bmp_draw.Height)
        Dim rect_dest As New Rectangle(0, 0, bmp_draw.Width, bmp_draw.Height)
        gfx_draw.DrawImage(bmp_canvas, rect_dest, rect_src, GraphicsUnit.Pixel)
        pb_draw.Image = bmp_draw
    End Sub

End Class
