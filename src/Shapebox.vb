Public Class Shapebox

    'CONTROL THAT WILL DRAW THE SHAPE
    Private pb_draw As PictureBox

    'DRAWING VARIABLES
    Private bmp_draw As Bitmap
    Private gfx_draw As Graphics 'this will draw a shape onto bmp_draw
    Private pen_draw As Pen
    Private shape_draw As GlobalClass.SHAPE 'draw a triangle? rectangle?
    Private currentMode As GlobalClass.MMODE 'is mirror on?

    'CANVAS
    'NOTE: I can't wait possible not cut/copying imported images to canvas when you press enter
    '   so i'll have to not draw, but instead copy after enter
    '       thus the canvas, is where i will draw on when i press enter!
    Private bmp_canvas As Bitmap

    'ORIGINAL
    Private bmp_oi As Bitmap 'original image copy to other gfx area, this is cut/copied
    Private gfx_oi As Graphics 'original

    'MOUSE POSITION
    Private pnt_start As Point
    Private pnt_stop As Point

    'SHAPE RECTANGLE
    Private rect_shape As Rectangle

    'SHAPE POSIITON (relative to start)
    Private pos_shape As GlobalClass.POSITION

    ''' <summary>
    ''' This colour fills bmp_draw before bmp_oi is drawn back over it on each repaint.
    ''' </summary>
    Private backColor As Color

    'DRAW_OFFSET - use only when doing something on canvas that has a 'int offset' parameter
    Private draw_offset As Point

    'MIRROR
    Private mirror As Mirror

    'UNDO REDO
    Private ur_draw As UndoRedo
    Private bmp_save As Bitmap
    Private rect_save As Rectangle

    Public Sub New(ByRef pb As PictureBox, ByRef bmp As Bitmap, ByRef canvas As Bitmap, ByRef ur As UndoRedo, color As Color, linesize As Integer, back As Color)
        pb_draw = pb
        bmp_draw = bmp
        gfx_draw = Graphics.FromImage(bmp_draw)
        pen_draw = New Pen(color, linesize)
        bmp_canvas = canvas
        bmp_oi = New Bitmap(bmp_draw.Width, bmp_draw.Height)
        gfx_oi = Graphics.FromImage(bmp_oi)
        backColor = back
        mirror = New Mirror(pb)
        ur_draw = ur
        bmp_save = New Bitmap(1, 1)
    End Sub

    ''' <summary>
    ''' The canvas is kept by reference, so later commits draw into the caller's Bitmap. The offset
    ''' is copied field by field, so changing the caller's Point afterwards does not move the
    ''' commit.
    ''' </summary>
    Public Sub Set_shapebox_settings(ByRef canvas As Bitmap, ByRef offset As Point, color As Color, linesize As Integer, shape As GlobalClass.SHAPE, mode As GlobalClass.MMODE)
        pen_draw.Color = color
        pen_draw.Width = linesize
        shape_draw = shape
        currentMode = mode
        bmp_canvas = canvas
        draw_offset.X = offset.X
        draw_offset.Y = offset.Y
    End Sub

    ''' <summary>
    ''' Snapshots bmp_draw as it is before the drag into bmp_oi. _Run, _Stop and Cancel all repaint
    ''' from this copy, so the shape being dragged never piles up.
    ''' </summary>
    Public Sub _Start(ByVal startPos As Point)
        pnt_start.X = startPos.X
        pnt_start.Y = startPos.Y

        ' bmp_oi and gfx_oi must already exist before the first call, since both are disposed
        ' before being replaced.
        bmp_oi.Dispose()
        gfx_oi.Dispose()
        bmp_oi = New Bitmap(bmp_draw.Width, bmp_draw.Height)
        gfx_oi = Graphics.FromImage(bmp_oi)

        Draw_Original()
    End Sub

    ''' <summary>
    ''' Runs on each mouse move: restore the untouched picture, rebuild the box, then draw. Nothing
    ''' reaches the canvas or the undo history here.
    ''' </summary>
    Public Sub _Run(ByVal currentPos As Point)
        Redraw_Background()

        'based on start pos and and current pos, make a rectangle that literally encompasses possible shape to be created
        'so if you start somewhere and end somewhere, make a rectangle that can cover that shape
        CreateShapeRectangle(currentPos)

        Draw_Shape()
        pb_draw.Image = bmp_draw
    End Sub

    Public Sub _Stop(ByVal stopPos As Point)
        pnt_stop.X = stopPos.X
        pnt_stop.Y = stopPos.Y

        Redraw_Background()

        ' A click without movement leaves only the restored background: no shape, no canvas
        ' change, and no undo or redo entry.
        If pnt_start.X = pnt_stop.X And pnt_start.Y = pnt_stop.Y Then
            'do nothing
        Else
            'based on start pos and and current pos, make a rectangle that literally encompasses possible shape to be created
            'so if you start somewhere and end somewhere, make a rectangle that can cover that shape
            CreateShapeRectangle(stopPos)

            Draw_Shape()


            ' Order matters here. The undo snapshot must read the canvas before CopyDrawToCanvas
            ' overwrites that area, and the redo snapshot must read it afterwards. Both snapshots
            ' cover the whole draw area at draw_offset.
            SaveUndo()
            CopyDrawToCanvas()
            SaveRedo()

            pb_draw.Image = bmp_draw
        End If


    End Sub

    ''' <summary>
    ''' Drops the shape in progress by repainting the snapshot from _Start. The canvas and the
    ''' history stay untouched.
    ''' </summary>
    Public Sub Cancel()
        Redraw_Background()
        pb_draw.Image = bmp_draw
    End Sub

    ''' <summary>
    ''' Copies the picture box's area of bmp_draw into bmp_oi, pixel for pixel.
    ''' </summary>
    Private Sub Draw_Original()
        Dim src As Rectangle = New Rectangle(0, 0, pb_draw.Width, pb_draw.Height)
        Dim dest As Rectangle = New Rectangle(0, 0, pb_draw.Width, pb_draw.Height)
        gfx_oi.DrawImage(bmp_draw, dest, src, GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' Clearing first matters because DrawImage blends over what is already there. Transparent
    ''' pixels in bmp_oi would otherwise leave the previous frame's shape showing through.
    ''' </summary>
    Private Sub Redraw_Background()
        'because i can't just 'clear' via mouse down on PictureBox_up for the moving shape box

        'first clear previous shape
        Dim src As Rectangle = New Rectangle(0, 0, pb_draw.Width, pb_draw.Height)
        Dim dest As Rectangle = New Rectangle(0, 0, pb_draw.Width, pb_draw.Height)

        'clear it
        gfx_draw.Clear(backColor)

        'draw original image
        gfx_draw.DrawImage(bmp_oi, dest, src, GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' Any shape value not listed draws nothing. All shapes draw onto bmp_draw only; the canvas is
    ''' touched only in _Stop.
    ''' </summary>
    Private Sub Draw_Shape()
        'based on start pos and and current pos, make a rectangle that literally encompasses possible shape to be created
        'so if you start somewhere and end somewhere, make a rectangle that can cover that shape
        'then draw it, then mirror it, draw that
        Select Case shape_draw
            Case GlobalClass.SHAPE.TRIANGLE
                Draw_Triangle()
            Case GlobalClass.SHAPE.RECTANGLE
                Draw_Rectangle()
            Case GlobalClass.SHAPE.DIAMOND
                Draw_Diamond()
            Case GlobalClass.SHAPE.LINE
                Draw_Line()
            Case GlobalClass.SHAPE.CIRCLE
                Draw_Circle()
            Case GlobalClass.SHAPE.STAR
                Draw_Star()
        End Select
    End Sub

    Private Sub Draw_Triangle()
        'based on shape rect coordinates draw a polygon with the correct points of the triangles shape
        '3 points
        Dim halfx As Integer = rect_shape.Width / 2
        Dim halfx2 As Integer = rect_shape.Width - halfx

        ' The far edges are X + Width - 1 and Y + Height - 1 because Width and Height include both
        ' end pixels. The apex sits at the top centre and the base on the bottom row.
        Dim point1 = New Point(rect_shape.X + halfx, rect_shape.Y)
        Dim point2 = New Point(rect_shape.X, rect_shape.Y + rect_shape.Height - 1)
        Dim point3 = New Point(rect_shape.X + rect_shape.Width - 1, rect_shape.Y + rect_shape.Height - 1)
        Dim points() As Point = {point1, point2, point3}
        gfx_draw.DrawPolygon(pen_draw, points)

        Select Case currentMode
            Case GlobalClass.MMODE.FREE
                'do nothing
            Case GlobalClass.MMODE.VERT
                Draw_3point_MirrorY(point1, point2, point3)
            Case GlobalClass.MMODE.HORI
                Draw_3point_MirrorX(point1, point2, point3)
            Case GlobalClass.MMODE.QUAD
                Draw_3point_MirrorY(point1, point2, point3)
                Draw_3point_MirrorX(point1, point2, point3)
                Draw_3point_MirrorXY(point1, point2, point3)
        End Select
    End Sub

    Private Sub Draw_Rectangle()
        'based on shape rect coordinates draw a polygon with the correct points of the rectangles shape
        '4 points
        Dim point1 = New Point(rect_shape.X, rect_shape.Y)
        Dim point2 = New Point(rect_shape.X, rect_shape.Y + rect_shape.Height - 1)
        Dim point3 = New Point(rect_shape.X + rect_shape.Width - 1, rect_shape.Y + rect_shape.Height - 1)
        Dim point4 = New Point(rect_shape.X + rect_shape.Width - 1, rect_shape.Y)
        Dim points() As Point = {point1, point2, point3, point4}
        gfx_draw.DrawPolygon(pen_draw, points)

        Select Case currentMode
            Case GlobalClass.MMODE.FREE
                'do nothing
            Case GlobalClass.MMODE.VERT
                Draw_4point_MirrorY(point1, point2, point3, point4)
            Case GlobalClass.MMODE.HORI
                Draw_4point_MirrorX(point1, point2, point3, point4)
            Case GlobalClass.MMODE.QUAD
                Draw_4point_MirrorY(point1, point2, point3, point4)
                Draw_4point_MirrorX(point1, point2, point3, point4)
                Draw_4point_MirrorXY(point1, point2, point3, point4)
        End Select
    End Sub

    Private Sub Draw_Diamond()
        'based on shape rect coordinates draw a polygon with the correct points of the diamonds shape
        '4 points
        Dim halfx As Integer = rect_shape.Width / 2
        Dim halfy As Integer = rect_shape.Height / 2

        Dim point1 = New Point(rect_shape.X + halfx, rect_shape.Y)
        Dim point2 = New Point(rect_shape.X, rect_shape.Y + halfy)
        Dim point3 = New Point(rect_shape.X + halfx, rect_shape.Y + rect_shape.Height - 1)
        Dim point4 = New Point(rect_shape.X + rect_shape.Width - 1, rect_shape.Y + halfy)

        Dim points() As Point = {point1, point2, point3, point4}
        gfx_draw.DrawPolygon(pen_draw, points)

        Select Case currentMode
            Case GlobalClass.MMODE.FREE
                'do nothing
            Case GlobalClass.MMODE.VERT
                Draw_4point_MirrorY(point1, point2, point3, point4)
            Case GlobalClass.MMODE.HORI
                Draw_4point_MirrorX(point1, point2, point3, point4)
            Case GlobalClass.MMODE.QUAD
                Draw_4point_MirrorY(point1, point2, point3, point4)
                Draw_4point_MirrorX(point1, point2, point3, point4)
                Draw_4point_MirrorXY(point1, point2, point3, point4)
        End Select
    End Sub

    ''' <summary>
    ''' The vertices are fractions of the box and alternate between outer tip and inner corner.
    ''' Points 7 to 10 are points 5 to 2 reflected about the centre column, and they reuse those
    ''' points' Y. For a 300 by 300 box at 0,0 the points are (150,0), (110,100), (0,100), (90,170),
    ''' (50,299), (150,225), (250,299), (210,170), (299,100), (190,100). Each Double coordinate is
    ''' rounded to Integer when the Point is built.
    ''' </summary>
    Private Sub Draw_Star()
        '10 point star
        Dim point1 = New Point(rect_shape.X + (rect_shape.Width / 2), rect_shape.Y)
        Dim point2 = New Point(rect_shape.X + (rect_shape.Width * 11 / 30), rect_shape.Y + rect_shape.Height / 3)
        Dim point3 = New Point(rect_shape.X, rect_shape.Y + rect_shape.Height / 3)
        Dim point4 = New Point(rect_shape.X + (rect_shape.Width * 3 / 10), rect_shape.Y + (rect_shape.Height * 17 / 30))
        Dim point5 = New Point(rect_shape.X + (rect_shape.Width * 5 / 30), rect_shape.Y + rect_shape.Height - 1)
        Dim point6 = New Point(rect_shape.X + (rect_shape.Width / 2), rect_shape.Y + (rect_shape.Height * 3 / 4))
        Dim point7 = New Point(rect_shape.X + (rect_shape.Width * 25 / 30), point5.Y)
        Dim point8 = New Point(rect_shape.X + (rect_shape.Width * 7 / 10), point4.Y)
        Dim point9 = New Point(rect_shape.X + rect_shape.Width - 1, point3.Y)
        Dim point10 = New Point(rect_shape.X + (rect_shape.Width * 19 / 30), point2.Y)

        Dim points() As Point = {point1, point2, point3, point4, point5, point6, point7, point8, point9, point10}
        gfx_draw.DrawPolygon(pen_draw, points)

        Select Case currentMode
            Case GlobalClass.MMODE.FREE
                'do nothing
            Case GlobalClass.MMODE.VERT
                Draw_10point_MirrorY(point1, point2, point3, point4, point5, point6, point7, point8, point9, point10)
            Case GlobalClass.MMODE.HORI
                Draw_10point_MirrorX(point1, point2, point3, point4, point5, point6, point7, point8, point9, point10)
            Case GlobalClass.MMODE.QUAD
                Draw_10point_MirrorY(point1, point2, point3, point4, point5, point6, point7, point8, point9, point10)
                Draw_10point_MirrorX(point1, point2, point3, point4, point5, point6, point7, point8, point9, point10)
                Draw_10point_MirrorXY(point1, point2, point3, point4, point5, point6, point7, point8, point9, point10)
        End Select
    End Sub

    ''' <summary>
    ''' rect_shape alone can't tell a rising diagonal from a falling one, so pos_shape picks the
    ''' corners. In every case point1 ends on the drag start and point2 on the current point.
    ''' </summary>
    Private Sub Draw_Line()
        Dim point1 = New Point(rect_shape.X, rect_shape.Y)
        Dim point2 = New Point(rect_shape.X + rect_shape.Width - 1, rect_shape.Y + rect_shape.Height - 1)

        ' pos_shape is set by CreateShapeRectangle in the same pass. All four cases overwrite the
        ' defaults above.
        Select Case pos_shape
            Case GlobalClass.POSITION.TOPRIGHT
                'this is correct as-is
                point1.X = rect_shape.X
                point1.Y = rect_shape.Y + rect_shape.Height - 1
                point2.X = rect_shape.X + rect_shape.Width - 1
                point2.Y = rect_shape.Y

            Case GlobalClass.POSITION.TOPLEFT
                point1.X = rect_shape.X + rect_shape.Width - 1
                point1.Y = rect_shape.Y + rect_shape.Height - 1
                point2.X = rect_shape.X
                point2.Y = rect_shape.Y

            Case GlobalClass.POSITION.BOTTOMLEFT 'correct
                point1.X = rect_shape.X + rect_shape.Width - 1
                point1.Y = rect_shape.Y
                point2.X = rect_shape.X
                point2.Y = rect_shape.Y + rect_shape.Height - 1

            Case GlobalClass.POSITION.BOTTOMRIGHT 'correct
                point1.X = rect_shape.X
                point1.Y = rect_shape.Y
                point2.X = rect_shape.X + rect_shape.Width - 1
                point2.Y = rect_shape.Y + rect_shape.Height - 1
        End Select

        Dim line_normal As Line = New Line(point1, point2)

        Drawline(line_normal)


        'mirror
        Select Case currentMode
            Case GlobalClass.MMODE.FREE
                'do nothing
            Case GlobalClass.MMODE.VERT
                Drawline(mirror.GetMirrorY(line_normal))
            Case GlobalClass.MMODE.HORI
                Drawline(mirror.GetMirrorX(line_normal))
            Case GlobalClass.MMODE.QUAD
                Drawline(mirror.GetMirrorY(line_normal))
                Drawline(mirror.GetMirrorX(line_normal))
                Drawline(mirror.GetMirrorXY(line_normal))
        End Select
    End Sub

    Private Sub Drawline(ByRef line As Line)
        gfx_draw.DrawLine(pen_draw, line.off, line.pos)
    End Sub

    ''' <summary>
    ''' Mirrored boxes keep their size and move only the origin. With picture box height 200, Y 10
    ''' and Height 30, the Y-mirrored box starts at 200 - 40 - 1 = 159. There is no FREE case,
    ''' so any mode not listed draws only the original ellipse.
    ''' </summary>
    Private Sub Draw_Circle()
        Dim dataMirrorY As Rectangle = New Rectangle(rect_shape.X, pb_draw.Height - (rect_shape.Y + rect_shape.Height) - 1, rect_shape.Width, rect_shape.Height)
        Dim dataMirrorX As Rectangle = New Rectangle(pb_draw.Width - (rect_shape.X + rect_shape.Width) - 1, rect_shape.Y, rect_shape.Width, rect_shape.Height)
        Dim dataMirrorXY As Rectangle = New Rectangle(pb_draw.Width - (rect_shape.X + rect_shape.Width) - 1, pb_draw.Height - (rect_shape.Y + rect_shape.Height) - 1, rect_shape.Width, rect_shape.Height)

        Drawcircle(rect_shape)

        Select Case currentMode
            Case GlobalClass.MMODE.VERT
                Drawcircle(dataMirrorY)
            Case GlobalClass.MMODE.HORI
                Drawcircle(dataMirrorX)
            Case GlobalClass.MMODE.QUAD
                Drawcircle(dataMirrorY)
                Drawcircle(dataMirrorX)
                Drawcircle(dataMirrorXY)
        End Select
    End Sub

    Private Sub Drawcircle(ByRef rect As Rectangle)
        gfx_draw.DrawEllipse(pen_draw, rect)
    End Sub

    ''' <summary>
    ''' Points come in ByVal and Point is a structure, so these reassignments change only local
    ''' copies. Draw_Triangle relies on that when it passes the same three points to the Y, X and XY
    ''' helpers one after another. Passing them ByRef would make each later call mirror points that
    ''' were already mirrored.
    ''' </summary>
    Private Sub Draw_3point_MirrorY(pnt1 As Point, pnt2 As Point, pnt3 As Point)
        ' Reflection is about the picture box height: y becomes Height - y - 1, so with Height 200
        ' row 0 maps to 199 and row 10 maps to 189. The reflected copy lands in the matching place
        ' on bmp_draw only while bmp_draw has the picture box's size.
        pnt1.Y = pb_draw.Height - pnt1.Y - 1
        pnt2.Y = pb_draw.Height - pnt2.Y - 1
        pnt3.Y = pb_draw.Height - pnt3.Y - 1

        'draw
        Dim points() As Point = {pnt1, pnt2, pnt3}
        gfx_draw.DrawPolygon(pen_draw, points)
    End Sub

    Private Sub Draw_3point_MirrorX(pnt1 As Point, pnt2 As Point, pnt3 As Point)
        pnt1.X = pb_draw.Width - pnt1.X - 1
        pnt2.X = pb_draw.Width - pnt2.X - 1
        pnt3.X = pb_draw.Width - pnt3.X - 1

        'draw
        Dim points() As Point = {pnt1, pnt2, pnt3}
        gfx_draw.DrawPolygon(pen_draw, points)
    End Sub

    ''' <summary>
    ''' Flipping both axes gives the point opposite through the centre, so QUAD ends with four
    ''' copies: the shape itself plus the Y, X and XY copies.
    ''' </summary>
    Private Sub Draw_3point_MirrorXY(pnt1 As Point, pnt2 As Point, pnt3 As Point)
        pnt1.Y = pb_draw.Height - pnt1.Y - 1
        pnt2.Y = pb_draw.Height - pnt2.Y - 1
        pnt3.Y = pb_draw.Height - pnt3.Y - 1

        pnt1.X = pb_draw.Width - pnt1.X - 1
        pnt2.X = pb_draw.Width - pnt2.X - 1
        pnt3.X = pb_draw.Width - pnt3.X - 1

        'draw
        Dim points() As Point = {pnt1, pnt2, pnt3}
        gfx_draw.DrawPolygon(pen_draw, points)
    End Sub

    ''' <summary>
    ''' Same rule as the three-point helpers: the four points are local copies, so the caller's
    ''' points stay unmirrored for the next call.
    ''' </summary>
    Private Sub Draw_4point_MirrorY(pnt1 As Point, pnt2 As Point, pnt3 As Point, pnt4 As Point)
        pnt1.Y = pb_draw.Height - pnt1.Y - 1
        pnt2.Y = pb_draw.Height - pnt2.Y - 1
        pnt3.Y = pb_draw.Height - pnt3.Y - 1
        pnt4.Y = pb_draw.Height - pnt4.Y - 1

        'draw
        Dim points() As Point = {pnt1, pnt2, pnt3, pnt4}
        gfx_draw.DrawPolygon(pen_draw, points)
    End Sub

    Private Sub Draw_4point_MirrorX(pnt1 As Point, pnt2 As Point, pnt3 As Point, pnt4 As Point)
        pnt1.X = pb_draw.Width - pnt1.X - 1
        pnt2.X = pb_draw.Width - pnt2.X - 1
        pnt3.X = pb_draw.Width - pnt3.X - 1
        pnt4.X = pb_draw.Width - pnt4.X - 1

        'draw
        Dim points() As Point = {pnt1, pnt2, pnt3, pnt4}
        gfx_draw.DrawPolygon(pen_draw, points)
    End Sub

    Private Sub Draw_4point_MirrorXY(pnt1 As Point, pnt2 As Point, pnt3 As Point, pnt4 As Point)
        pnt1.Y = pb_draw.Height - pnt1.Y - 1
        pnt2.Y = pb_draw.Height - pnt2.Y - 1
        pnt3.Y = pb_draw.Height - pnt3.Y - 1
        pnt4.Y = pb_draw.Height - pnt4.Y - 1

        pnt1.X = pb_draw.Width - pnt1.X - 1
        pnt2.X = pb_draw.Width - pnt2.X - 1
        pnt3.X = pb_draw.Width - pnt3.X - 1
        pnt4.X = pb_draw.Width - pnt4.X - 1

        'draw
        Dim points() As Point = {pnt1, pnt2, pnt3, pnt4}
        gfx_draw.DrawPolygon(pen_draw, points)
    End Sub

    ''' <summary>
    ''' Same ByVal rule for all ten star points; the caller passes identical points to the Y, X and
    ''' XY versions.
    ''' </summary>
    Private Sub Draw_10point_MirrorY(pnt1 As Point, pnt2 As Point, pnt3 As Point, pnt4 As Point, pnt5 As Point, pnt6 As Point, pnt7 As Point, pnt8 As Point, pnt9 As Point, pnt10 As Point)
        pnt1.Y = pb_draw.Height - pnt1.Y - 1
        pnt2.Y = pb_draw.Height - pnt2.Y - 1
        pnt3.Y = pb_draw.Height - pnt3.Y - 1
        pnt4.Y = pb_draw.Height - pnt4.Y - 1
        pnt5.Y = pb_draw.Height - pnt5.Y - 1
        pnt6.Y = pb_draw.Height - pnt6.Y - 1
        pnt7.Y = pb_draw.Height - pnt7.Y - 1
        pnt8.Y = pb_draw.Height - pnt8.Y - 1
        pnt9.Y = pb_draw.Height - pnt9.Y - 1
        pnt10.Y = pb_draw.Height - pnt10.Y - 1

        'draw
        Dim points() As Point = {pnt1, pnt2, pnt3, pnt4, pnt5, pnt6, pnt7, pnt8, pnt9, pnt10}
        gfx_draw.DrawPolygon(pen_draw, points)
    End Sub

    Private Sub Draw_10point_MirrorX(pnt1 As Point, pnt2 As Point, pnt3 As Point, pnt4 As Point, pnt5 As Point, pnt6 As Point, pnt7 As Point, pnt8 As Point, pnt9 As Point, pnt10 As Point)
        pnt1.X = pb_draw.Width - pnt1.X - 1
        pnt2.X = pb_draw.Width - pnt2.X - 1
        pnt3.X = pb_draw.Width - pnt3.X - 1
        pnt4.X = pb_draw.Width - pnt4.X - 1
        pnt5.X = pb_draw.Width - pnt5.X - 1
        pnt6.X = pb_draw.Width - pnt6.X - 1
        pnt7.X = pb_draw.Width - pnt7.X - 1
        pnt8.X = pb_draw.Width - pnt8.X - 1
        pnt9.X = pb_draw.Width - pnt9.X - 1
        pnt10.X = pb_draw.Width - pnt10.X - 1

        'draw
        Dim points() As Point = {pnt1, pnt2, pnt3, pnt4, pnt5, pnt6, pnt7, pnt8, pnt9, pnt10}
        gfx_draw.DrawPolygon(pen_draw, points)
    End Sub

    Private Sub Draw_10point_MirrorXY(pnt1 As Point, pnt2 As Point, pnt3 As Point, pnt4 As Point, pnt5 As Point, pnt6 As Point, pnt7 As Point, pnt8 As Point, pnt9 As Point, pnt10 As Point)
        pnt1.Y = pb_draw.Height - pnt1.Y - 1
        pnt2.Y = pb_draw.Height - pnt2.Y - 1
        pnt3.Y = pb_draw.Height - pnt3.Y - 1
        pnt4.Y = pb_draw.Height - pnt4.Y - 1
        pnt5.Y = pb_draw.Height - pnt5.Y - 1
        pnt6.Y = pb_draw.Height - pnt6.Y - 1
        pnt7.Y = pb_draw.Height - pnt7.Y - 1
        pnt8.Y = pb_draw.Height - pnt8.Y - 1
        pnt9.Y = pb_draw.Height - pnt9.Y - 1
        pnt10.Y = pb_draw.Height - pnt10.Y - 1

        pnt1.X = pb_draw.Width - pnt1.X - 1
        pnt2.X = pb_draw.Width - pnt2.X - 1
        pnt3.X = pb_draw.Width - pnt3.X - 1
        pnt4.X = pb_draw.Width - pnt4.X - 1
        pnt5.X = pb_draw.Width - pnt5.X - 1
        pnt6.X = pb_draw.Width - pnt6.X - 1
        pnt7.X = pb_draw.Width - pnt7.X - 1
        pnt8.X = pb_draw.Width - pnt8.X - 1
        pnt9.X = pb_draw.Width - pnt9.X - 1
        pnt10.X = pb_draw.Width - pnt10.X - 1

        'draw
        Dim points() As Point = {pnt1, pnt2, pnt3, pnt4, pnt5, pnt6, pnt7, pnt8, pnt9, pnt10}
        gfx_draw.DrawPolygon(pen_draw, points)
    End Sub

    Private Sub CopyDrawToCanvas()
        'like in the copy function, rather than paste from clipboard, its better to cut/copy the original from image instead of clipboard
        'so copy from original image to canvas BUT with an offset (draw_offset variable)
        'draw offset is the offset of a draw, so lets say there is a picture there..as 'piece of paper', 
        ' and the canvas is bigger..say a canvas on top of the piece of papre dangling around your piece of paper
        'Copying from original image (the small rect) to canvas (bigger rect)

        'note we are not comparing pictureboxes..more like 2 images..original image and canvas
        'so we are copying from original image to canvas at the SPECIFIED offset (where offset is which x y pos will our original image appear..as if
        '   a piece of paper, sort of)
        'we are copying the whole image onto canvas at a specified offset
        Dim src As Rectangle = New Rectangle(0, 0, bmp_draw.Width, bmp_draw.Height)
        Dim dest As Rectangle = New Rectangle(draw_offset.X, draw_offset.Y, bmp_draw.Width, bmp_draw.Height)
        ' bmp_canvas is the caller's Bitmap, so the commit changes it in place. All of bmp_draw,
        ' background included, is drawn over that region.
        Dim gfx As Graphics = Graphics.FromImage(bmp_canvas)
        gfx.DrawImage(bmp_draw, dest, src, GraphicsUnit.Pixel)
        gfx.Dispose()
    End Sub

    ''' <summary>
    ''' Equal X counts as left and equal Y counts as top, so a purely vertical or horizontal drag
    ''' still falls into one of the four cases.
    ''' </summary>
    Private Function RelativePosition(ByVal currentPos As Point) As GlobalClass.POSITION
        Dim st As GlobalClass.POSITION

        If currentPos.X > pnt_start.X Then
            'top right or bottom right relative to start
            If currentPos.Y > pnt_start.Y Then
                st = GlobalClass.POSITION.BOTTOMRIGHT
            Else
                st = GlobalClass.POSITION.TOPRIGHT
            End If
        Else
            'top left or bottom left?
            If currentPos.Y > pnt_start.Y Then
                st = GlobalClass.POSITION.BOTTOMLEFT
            Else
                st = GlobalClass.POSITION.TOPLEFT
            End If
        End If

        pos_shape = st

        Return st
    End Function

    ''' <summary>
    ''' Width and Height count both end pixels, hence the +1. Start (10,20) to current (4,25) is
    ''' BOTTOMLEFT with X 4, Y 20, Width 7, Height 6. An axis the mouse did not move along still
    ''' gets a size of 1. This also sets pos_shape, which Draw_Line reads, so it must run before
    ''' Draw_Shape.
    ''' </summary>
    Private Sub CreateShapeRectangle(ByVal currentPos As Point)
        Select Case RelativePosition(currentPos)
            Case GlobalClass.POSITION.TOPRIGHT
                rect_shape.X = pnt_start.X
                rect_shape.Y = currentPos.Y
                rect_shape.Width = currentPos.X - pnt_start.X + 1
                rect_shape.Height = pnt_start.Y - currentPos.Y + 1
            Case GlobalClass.POSITION.TOPLEFT
                rect_shape.X = currentPos.X
                rect_shape.Y = currentPos.Y
                rect_shape.Width = pnt_start.X - currentPos.X + 1
                rect_shape.Height = pnt_start.Y - currentPos.Y + 1
            Case GlobalClass.POSITION.BOTTOMLEFT
                rect_shape.X = currentPos.X
                rect_shape.Y = pnt_start.Y
                rect_shape.Width = pnt_start.X - currentPos.X + 1
                rect_shape.Height = currentPos.Y - pnt_start.Y + 1
            Case GlobalClass.POSITION.BOTTOMRIGHT
                rect_shape.X = pnt_start.X
                rect_shape.Y = pnt_start.Y
                rect_shape.Width = currentPos.X - pnt_start.X + 1
                rect_shape.Height = currentPos.Y - pnt_start.Y + 1
        End Select
    End Sub

    ''' <summary>
    ''' The save box is always the whole draw area in draw coordinates. draw_offset is added only
    ''' when reading the canvas and when recording the position.
    ''' </summary>
    Private Sub CreateSaveBox()
        rect_save.X = 0
        rect_save.Y = 0
        rect_save.Width = bmp_draw.Width
        rect_save.Height = bmp_draw.Height
    End Sub

    Private Sub MergeBoxes(ByRef dest As Rectangle, ByRef box_collection As Collection)
        Dim temp As Rectangle
        Dim tempx, tempy, tempx2, tempy2 As Integer
        tempx = Integer.MaxValue
        tempy = Integer.MaxValue
        tempx2 = Integer.MinValue
        tempy2 = Integer.MinValue

        For Each item In box_collection
            temp = item

            'mininum x, y
            If temp.X < tempx Then tempx = temp.X
            If temp.Y < tempy Then tempy = temp.Y

            'maximum x2, y2
            If temp.X + temp.Width > tempx2 Then tempx2 = temp.X + temp.Width
            If temp.Y + temp.Height > tempy2 Then tempy2 = temp.Y + temp.Height
        Next

        dest.X = tempx
        dest.Y = tempy
        dest.Width = tempx2 - tempx
        dest.Height = tempy2 - tempy

    End Sub

    ''' <summary>
    ''' DrawImage takes the destination rectangle first. This reads the canvas area at rect_save
    ''' shifted by draw_offset into bmp_save at 0,0.
    ''' </summary>
    Private Sub CopyToSave()
        ' The previous bmp_save is disposed here, so one must already exist on first use.
        bmp_save.Dispose()
        bmp_save = New Bitmap(rect_save.Width, rect_save.Height)

        Dim dest As Rectangle
        Dim src As Rectangle
        src = New Rectangle(rect_save.X + draw_offset.X, rect_save.Y + draw_offset.Y, bmp_save.Width, bmp_save.Height)
        dest = New Rectangle(0, 0, bmp_save.Width, bmp_save.Height)

        Dim gfx As Graphics = Graphics.FromImage(bmp_save)
        gfx.DrawImage(bmp_canvas, dest, src, GraphicsUnit.Pixel)
        gfx.Dispose()
    End Sub

    Private Sub AddBufferToSaveBox()
        'based on pen width, buffer save box
        Dim buffer As Integer
        Dim lineWidth As Integer = pen_draw.Width
        buffer = (lineWidth - 1) / 2

        'ADD BUFFER
        rect_save.X -= buffer
        rect_save.Y -= buffer
        rect_save.Width += buffer * 2
        rect_save.Height += buffer * 2
    End Sub

#Region "undo/redo"
    Private Sub SaveUndo()
        CreateSaveBox()
        CopyToSave()

        ' The position passed is in canvas coordinates and matches where CopyToSave read the
        ' snapshot.
        ur_draw.AddToUndo(bmp_save, New Point(rect_save.X + draw_offset.X, rect_save.Y + draw_offset.Y))
    End Sub

    Private Sub SaveRedo()
        CreateSaveBox()
        CopyToSave()

        ur_draw.AddToRedo(bmp_save, New Point(rect_save.X + draw_offset.X, rect_save.Y + draw_offset.Y))
    End Sub
#End Region

#Region "boxes"
    Private Function GetBoxMirrorY(ByRef rect As Rectangle)
        Dim r As New Rectangle
        r.X = rect.X
        r.Y = bmp_draw.Height - rect.Y - 1 - (rect.Height - 1)
        r.Width = rect.Width
        r.Height = rect.Height

        Return r
    End Function

    Private Function GetBoxMirrorX(ByRef rect As Rectangle)
        Dim r As New Rectangle
        r.X = bmp_draw.Width - rect.X - 1 - (rect.Width - 1)
        r.Y = rect.Y
        r.Width = rect.Width
        r.Height = rect.Height

        Return r
    End Function

    Private Function GetBoxMirrorXY(ByRef rect As Rectangle)
        Dim r As New Rectangle
        r.X = bmp_draw.Width - rect.X - 1 - (rect.Width - 1)
        r.Y = bmp_draw.Height - rect.Y - 1 - (rect.Height - 1)
        r.Width = rect.Width
        r.Height = rect.Height

        Return r
    End Function

#End Region

End Class
