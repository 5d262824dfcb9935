''' <summary>
''' Paints brush strokes into a scratch bitmap shown in a PictureBox, then commits them to a larger
''' canvas bitmap with undo and redo snapshots. Settings chooses the colour, stamp size, brush
''' shape, mirror mode and where the scratch bitmap sits on the canvas. ClickProcedure stamps the
''' first point and DragProcedure stamps each following segment; both also stamp mirrored copies
''' from Mirror and widen the pnt_tl/pnt_br box. Segments become pixel runs through GetSlope,
''' GetBuffer and GetPoints, and CreateDrawPoint turns each centre into a stamp's top-left corner in
''' the shared pnt_draw field. ReleaseProcedure snapshots the canvas, composites the scratch bitmap
''' onto it and snapshots again, while Cancel repaints the scratch bitmap from the canvas.
''' </summary>
Public Class Brush

#Region "Data"
    ''Draw data
    Private pb_draw As PictureBox
    ''' <summary>
    ''' Scratch bitmap that every stamp is painted into through gfx_draw; it is what the PictureBox
    ''' displays and what ReleaseProcedure copies onto the canvas.
    ''' </summary>
    Private bmp_draw As Bitmap
    ''' <summary>
    ''' Target bitmap set by Settings; strokes reach it only through CopyDrawToCanvas, and the
    ''' undo/redo snapshots and Cancel read from it.
    ''' </summary>
    Private bmp_canvas As Bitmap
    Private gfx_draw As Graphics
    Private brush_draw As SolidBrush
    ''' <summary>
    ''' Brush shape chosen in Settings; it selects both the stamp size rule and which Draw method
    ''' the click and drag handlers call.
    ''' </summary>
    Private brusht As GlobalClass.BRUSHTYPE
    ''' <summary>
    ''' Stamp width (X) and height (Y) in pixels, kept in a Point; it stays (0,0) until Settings
    ''' runs.
    ''' </summary>
    Private size As Point
    ''' <summary>
    ''' Top-left corner of the current stamp, written by CreateDrawPoint and read straight after by
    ''' the caller, so every draw step must call CreateDrawPoint first.
    ''' </summary>
    Private pnt_draw As Point
    ''' <summary>
    ''' Position of the scratch bitmap's top-left corner on the canvas; it is added when
    ''' compositing, snapshotting and cancelling.
    ''' </summary>
    Private offset_draw As Point

    ''mirrormode
    Private currentMode As GlobalClass.MMODE
    ''' <summary>
    ''' Supplies mirrored points and lines for the VERT, HORI and QUAD modes.
    ''' </summary>
    Private mirror As Mirror

    ''Save data
    Private ur_draw As UndoRedo
    ''' <summary>
    ''' Snapshot bitmap handed to UndoRedo; it starts as 1x1 so CopyToSave always has a bitmap to
    ''' dispose before replacing it.
    ''' </summary>
    Private bmp_save As Bitmap
    ''' <summary>
    ''' Region of the scratch bitmap, in its own coordinates, that is snapshotted.
    ''' </summary>
    Private rect_save As Rectangle
    ''' <summary>
    ''' Bounding box of the stamp centres of the current stroke, seeded at the click and widened by
    ''' AssignTLBR.
    ''' </summary>
    Private pnt_tl, pnt_br As Point
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The graphics object is created once from bmp, so the bitmap passed here is the one every
    ''' stamp lands in. Stamp size, canvas and offset stay unset until Settings, which must run
    ''' before drawing or releasing; color goes to the brush now and is overwritten by Settings.
    ''' </summary>
    Public Sub New(ByRef pb As PictureBox, ByRef bmp As Bitmap, ByRef ur As UndoRedo, color As Color, linesize As Integer)
        Me.pb_draw = pb
        Me.bmp_draw = bmp
        Me.gfx_draw = Graphics.FromImage(bmp)
        Me.brush_draw = New SolidBrush(color)
        Me.mirror = New Mirror(pb)
        Me.ur_draw = ur
        Me.bmp_save = New Bitmap(1, 1)
    End Sub

    ''' <summary>
    ''' Sets the stroke state that the drawing and save methods read. For linesize 3 the stamp is
    ''' 5x5 for Square and Circle, 3x8 for ChalkVert and 8x3 for ChalkHori. A brush type outside the
    ''' four cases is still stored but keeps the previous size, and the click and drag handlers then
    ''' draw nothing for it.
    ''' </summary>
    Public Sub Settings(ByRef canvas As Bitmap, ByRef offset As Point, color As Color, linesize As Integer, bt As GlobalClass.BRUSHTYPE, mode As GlobalClass.MMODE)
        ''Setup canvas and generate offset
        Me.bmp_canvas = canvas
        ' Copied component by component into the stored offset, so later changes to the caller's
        ' point have no effect until Settings runs again.
        Me.offset_draw.X = offset.X
        Me.offset_draw.Y = offset.Y
        ''Generate draw color and size
        brush_draw.Color = color
        brusht = bt
        Select Case brusht
            Case GlobalClass.BRUSHTYPE.Square
                ''Make square
                SetupSquare(linesize)
            Case GlobalClass.BRUSHTYPE.Circle
                ''Make circle
                SetupCircle(linesize)
            Case GlobalClass.BRUSHTYPE.ChalkVert
                ''Make vertical chalk
                SetupChalkVert(linesize)
            Case GlobalClass.BRUSHTYPE.ChalkHori
                ''Make horizontal chalk
                SetupChalkHori(linesize)
        End Select

        ''Setup mode
        currentMode = mode
    End Sub

    ''' <summary>
    ''' Each dimension is linesize plus 2, e.g. linesize 1 gives a 3x3 square; SetupCircle uses the
    ''' same rule.
    ''' </summary>
    Private Sub SetupSquare(linesize As Integer)
        size.X = 2 + linesize
        size.Y = 2 + linesize
    End Sub

    Private Sub SetupCircle(linesize As Integer)
        size.X = 2 + linesize
        size.Y = 2 + linesize
    End Sub

    ''' <summary>
    ''' Vertical chalk is a fixed 3 pixels wide with a height of 5 + linesize; SetupChalkHori swaps
    ''' the two dimensions.
    ''' </summary>
    Private Sub SetupChalkVert(linesize As Integer)
        size.X = 3
        size.Y = 5 + linesize
    End Sub

    Private Sub SetupChalkHori(linesize As Integer)
        size.X = 5 + linesize
        size.Y = 3
    End Sub


    ''Handles the first click
    Public Sub ClickProcedure(ByRef pnt As Point)
        ' Stamps the pressed point and, depending on the mode, its mirrors, then records every
        ' stamped centre so the stroke's bounding box starts at this click. VERT adds the Y
        ' mirror, HORI the X mirror and QUAD all three; any other mode stamps the point alone.
        Dim newcollection As Collection
        Dim pnt_m_y, pnt_m_x, pnt_m_xy As Point

        ''TL BR for saving
        Me.CopyPointToPoint(pnt, Me.pnt_tl)
        ' Seeding both corners with the click replaces the box left over from the previous stroke,
        ' because AssignTLBR can only widen it.
        Me.CopyPointToPoint(pnt, Me.pnt_br)

        ''get mirror
        pnt_m_y = Me.mirror.GetMirrorY(pnt)
        ' All three mirrors are fetched whatever the mode; only the ones the mode selects are
        ' drawn and recorded.
        pnt_m_x = Me.mirror.GetMirrorX(pnt)
        pnt_m_xy = Me.mirror.GetMirrorXY(pnt)

        newcollection = New Collection
        ''Add to collection
        newcollection.Add(pnt)

        ''draw first point
        Select Case Me.brusht
            Case GlobalClass.BRUSHTYPE.Square
                ''Draw first click
                Me.DrawSquare(pnt)

                ''Draw mirror if mode
                Select Case Me.currentMode
                    ' VERT pairs with GetMirrorY and HORI with GetMirrorX; each mirror that is
                    ' drawn is also added to the collection so the bounding box covers it.
                    Case GlobalClass.MMODE.VERT
                        Me.DrawSquare(pnt_m_y)
                        newcollection.Add(pnt_m_y)
                    Case GlobalClass.MMODE.HORI
                        Me.DrawSquare(pnt_m_x)
                        newcollection.Add(pnt_m_x)
                    Case GlobalClass.MMODE.QUAD
                        Me.DrawSquare(pnt_m_y)
                        Me.DrawSquare(pnt_m_x)
                        Me.DrawSquare(pnt_m_xy)
                        newcollection.Add(pnt_m_y)
                        newcollection.Add(pnt_m_x)
                        newcollection.Add(pnt_m_xy)
                End Select

            ' Circle, ChalkVert and ChalkHori repeat the same mode switch with their own stamp
            ' method, so a new mode has to be added in all four branches.
            Case GlobalClass.BRUSHTYPE.Circle
                ''Draw first click
                Me.DrawCircle(pnt)

                ''Draw mirror
                Select Case Me.currentMode
                    Case GlobalClass.MMODE.VERT
                        Me.DrawCircle(pnt_m_y)
                        newcollection.Add(pnt_m_y)
                    Case GlobalClass.MMODE.HORI
                        Me.DrawCircle(pnt_m_x)
                        newcollection.Add(pnt_m_x)
                    Case GlobalClass.MMODE.QUAD
                        Me.DrawCircle(pnt_m_y)
                        Me.DrawCircle(pnt_m_x)
                        Me.DrawCircle(pnt_m_xy)
                        newcollection.Add(pnt_m_y)
                        newcollection.Add(pnt_m_x)
                        newcollection.Add(pnt_m_xy)
                End Select

            Case GlobalClass.BRUSHTYPE.ChalkVert
                ''Draw first click
                Me.DrawChalkVert(pnt)

                ''Draw mirror
                Select Case Me.currentMode
                    Case GlobalClass.MMODE.VERT
                        Me.DrawChalkVert(pnt_m_y)
                        newcollection.Add(pnt_m_y)
                    Case GlobalClass.MMODE.HORI
                        Me.DrawChalkVert(pnt_m_x)
                        newcollection.Add(pnt_m_x)
                    Case GlobalClass.MMODE.QUAD
                        Me.DrawChalkVert(pnt_m_y)
                        Me.DrawChalkVert(pnt_m_x)
                        Me.DrawChalkVert(pnt_m_xy)
                        newcollection.Add(pnt_m_y)
                        newcollection.Add(pnt_m_x)
                        newcollection.Add(pnt_m_xy)
                End Select

            Case GlobalClass.BRUSHTYPE.ChalkHori
                ''Draw first click
                Me.DrawChalkHori(pnt)

                ''Draw mirror
                Select Case Me.currentMode
                    Case GlobalClass.MMODE.VERT
                        Me.DrawChalkHori(pnt_m_y)
                        newcollection.Add(pnt_m_y)
                    Case GlobalClass.MMODE.HORI
                        Me.DrawChalkHori(pnt_m_x)
                        newcollection.Add(pnt_m_x)
                    Case GlobalClass.MMODE.QUAD
                        Me.DrawChalkHori(pnt_m_y)
                        Me.DrawChalkHori(pnt_m_x)
                        Me.DrawChalkHori(pnt_m_xy)
                        newcollection.Add(pnt_m_y)
                        newcollection.Add(pnt_m_x)
                        newcollection.Add(pnt_m_xy)
                End Select
        End Select

        ''Assign TL BR
        Me.AssignTLBR(newcollection)
    End Sub

    ''Handles dragging
    Public Sub DragProcedure(ByRef line As Line)
        ' Extends the stroke along one segment from line.off to line.pos, plus the mirrored
        ' segments the mode selects. Only segment endpoints go into the bounding-box collection;
        ' the pixel runs from GetPoints move monotonically between the two endpoints, so they stay
        ' inside the box those endpoints span.
        Dim newcollection As Collection
        Dim line_m_y, line_m_x, line_m_xy As Line

        ''get mirror
        line_m_y = Me.mirror.GetMirrorY(line)
        line_m_x = Me.mirror.GetMirrorX(line)
        line_m_xy = Me.mirror.GetMirrorXY(line)

        ' The collection is rebuilt on every call, but pnt_tl/pnt_br carry over, so across a drag
        ' the box only grows.
        newcollection = New Collection
        ''Add to collection
        newcollection.Add(line.off)
        newcollection.Add(line.pos)


        ''draw next click
        Select Case Me.brusht
            Case GlobalClass.BRUSHTYPE.Square
                ''Draw next click
                Me.DrawSquare(line)

                ''Draw mirror if mode
                Select Case Me.currentMode
                    Case GlobalClass.MMODE.VERT
                        Me.DrawSquare(line_m_y)
                        newcollection.Add(line_m_y.off)
                        newcollection.Add(line_m_y.pos)
                    Case GlobalClass.MMODE.HORI
                        Me.DrawSquare(line_m_x)
                        newcollection.Add(line_m_x.off)
                        newcollection.Add(line_m_x.pos)
                    ' In QUAD three mirrored segments are drawn and all six of their endpoints are
                    ' recorded.
                    Case GlobalClass.MMODE.QUAD
                        Me.DrawSquare(line_m_y)
                        Me.DrawSquare(line_m_x)
                        Me.DrawSquare(line_m_xy)
                        ''Assign TL BR
                        newcollection.Add(line_m_y.off)
                        newcollection.Add(line_m_y.pos)
                        newcollection.Add(line_m_x.off)
                        newcollection.Add(line_m_x.pos)
                        newcollection.Add(line_m_xy.off)
                        newcollection.Add(line_m_xy.pos)
                End Select

            ' Circle strokes draw two discs and a joining line instead of stamping every pixel;
            ' see DrawCircle.
            Case GlobalClass.BRUSHTYPE.Circle
                ''Draw next click
                Me.DrawCircle(line)

                ''Draw mirror if mode
                Select Case Me.currentMode
                    Case GlobalClass.MMODE.VERT
                        Me.DrawCircle(line_m_y)
                        newcollection.Add(line_m_y.off)
                        newcollection.Add(line_m_y.pos)
                    Case GlobalClass.MMODE.HORI
                        Me.DrawCircle(line_m_x)
                        newcollection.Add(line_m_x.off)
                        newcollection.Add(line_m_x.pos)
                    Case GlobalClass.MMODE.QUAD
                        Me.DrawCircle(line_m_y)
                        Me.DrawCircle(line_m_x)
                        Me.DrawCircle(line_m_xy)
                        ''Assign TL BR
                        newcollection.Add(line_m_y.off)
                        newcollection.Add(line_m_y.pos)
                        newcollection.Add(line_m_x.off)
                        newcollection.Add(line_m_x.pos)
                        newcollection.Add(line_m_xy.off)
                        newcollection.Add(line_m_xy.pos)
                End Select

            Case GlobalClass.BRUSHTYPE.ChalkVert
                ''Draw next click
                Me.DrawChalkVert(line)

                ''Draw mirror if mode
                Select Case Me.currentMode
                    Case GlobalClass.MMODE.VERT
                        Me.DrawChalkVert(line_m_y)
                        newcollection.Add(line_m_y.off)
                        newcollection.Add(line_m_y.pos)
                    Case GlobalClass.MMODE.HORI
                        Me.DrawChalkVert(line_m_x)
                        newcollection.Add(line_m_x.off)
                        newcollection.Add(line_m_x.pos)
                    Case GlobalClass.MMODE.QUAD
                        Me.DrawChalkVert(line_m_y)
                        Me.DrawChalkVert(line_m_x)
                        Me.DrawChalkVert(line_m_xy)
                        ''Assign TL BR
                        newcollection.Add(line_m_y.off)
                        newcollection.Add(line_m_y.pos)
                        newcollection.Add(line_m_x.off)
                        newcollection.Add(line_m_x.pos)
                        newcollection.Add(line_m_xy.off)
                        newcollection.Add(line_m_xy.pos)
                End Select

            Case GlobalClass.BRUSHTYPE.ChalkHori
                ''Draw next click
                Me.DrawChalkHori(line)

                ''Draw mirror if mode
                Select Case Me.currentMode
                    Case GlobalClass.MMODE.VERT
                        Me.DrawChalkHori(line_m_y)
                        newcollection.Add(line_m_y.off)
                        newcollection.Add(line_m_y.pos)
                    Case GlobalClass.MMODE.HORI
                        Me.DrawChalkHori(line_m_x)
                        newcollection.Add(line_m_x.off)
                        newcollection.Add(line_m_x.pos)
                    Case GlobalClass.MMODE.QUAD
                        Me.DrawChalkHori(line_m_y)
                        Me.DrawChalkHori(line_m_x)
                        Me.DrawChalkHori(line_m_xy)
                        ''Assign TL BR
                        newcollection.Add(line_m_y.off)
                        newcollection.Add(line_m_y.pos)
                        newcollection.Add(line_m_x.off)
                        newcollection.Add(line_m_x.pos)
                        newcollection.Add(line_m_xy.off)
                        newcollection.Add(line_m_xy.pos)
                End Select

        End Select

        ''Assign TL BR
        Me.AssignTLBR(newcollection)
    End Sub

    ''Handles mouse release
    Public Sub ReleaseProcedure()
        ' The order matters: the undo snapshot must read the canvas before CopyDrawToCanvas
        ' changes it and the redo snapshot after, so the two hold the same region before and after
        ' the stroke. Both use the same offset, so they cover the same canvas area.
        Me.SaveUndo()
        Me.CopyDrawToCanvas()
        Me.SaveRedo()
    End Sub

#End Region

#Region "Draw Section"
    ''------------------------------DRAWS A SQUARE ONCE AT IDX---------------------------------------
    ''Draws a square of specific size at idx
    Private Sub DrawSquare(ByRef pnt As Point) 'square size are always odd and position has to be calibrated to the center
        ' Stamps one filled square centred on pnt and refreshes the PictureBox with the scratch
        ' bitmap.
        Dim rect As Rectangle = New Rectangle(0, 0, 0, 0)

        ''from offset, go back to origin point
        Me.CreateDrawPoint(pnt)

        ''draw
        rect.Location = Me.pnt_draw
        rect.Size = Me.size
        Me.gfx_draw.FillRectangle(Me.brush_draw, rect)
        Me.pb_draw.Image = Me.bmp_draw
    End Sub

    ''Draws a square of specific size at line
    Private Sub DrawSquare(ByRef line As Line)
        ' Stamps the square at every pixel GetPoints yields from off to pos, so a fast drag still
        ' leaves a continuous band; the PictureBox is refreshed once after the loop, not once per
        ' stamp.
        Dim rect As Rectangle = New Rectangle(0, 0, 0, 0)
        Dim collection As Collection = New Collection

        ''Get the points inbetween
        Me.GetPoints(line, collection)

        ''Draw points in collection
        For Each pnt As Point In collection

            ''from offset, go back to origin point
            Me.CreateDrawPoint(pnt)

            ''draw
            rect.Location = Me.pnt_draw
            rect.Size = Me.size
            Me.gfx_draw.FillRectangle(Me.brush_draw, rect)

        Next

        ''draw
        Me.pb_draw.Image = Me.bmp_draw

    End Sub

    ''--------------------------------------DRAWS CIRCLE----------------------------------------
    Private Sub DrawCircle(ByRef pnt As Point)
        ' Same as the single-point square, but FillEllipse inside the stamp rectangle gives a
        ' disc, e.g. 5 pixels across for a size of 5.
        Dim rect As Rectangle = New Rectangle(0, 0, 0, 0)

        ''from offset, go back to origin point
        Me.CreateDrawPoint(pnt)

        ''draw
        rect.Location = Me.pnt_draw
        rect.Size = Me.size
        Me.gfx_draw.FillEllipse(Me.brush_draw, rect)
        Me.pb_draw.Image = Me.bmp_draw
    End Sub

    Private Sub DrawCircle(ByRef line As Line)
        Dim rect As Rectangle = New Rectangle(0, 0, 0, 0)
        ' The pen is as wide as the stamp so the joining line matches the discs' diameter; it is
        ' created on every call, so it is disposed at the end.
        Dim pen_line As Pen = New Pen(Me.brush_draw.Color, Me.size.X)

        ''draw the circle points and line
        Me.CreateDrawPoint(line.off)
        rect.Location = Me.pnt_draw
        rect.Size = Me.size
        Me.gfx_draw.FillEllipse(Me.brush_draw, rect)

        Me.CreateDrawPoint(line.pos)
        rect.Location = Me.pnt_draw
        rect.Size = Me.size
        Me.gfx_draw.FillEllipse(Me.brush_draw, rect)

        ' DrawLine takes the raw centres, not pnt_draw, because a pen stroke is already centred on
        ' its path; the discs round off the ends that the pen's default flat caps leave square.
        Me.gfx_draw.DrawLine(pen_line, line.off, line.pos)
        pen_line.Dispose()
        Me.pb_draw.Image = Me.bmp_draw
    End Sub

    ''--------------------------------------DRAWS CHALK------------------------------------------------

    ''Draws chalk once at pnt
    Private Sub DrawChalkVert(ByRef pnt As Point) 'square size are always odd and position has to be calibrated to the center
        ' Stamps one upright chalk rectangle, narrow and tall, centred on pnt.
        Dim rect As Rectangle = New Rectangle(0, 0, 0, 0)

        ''from offset, go back to origin point
        Me.CreateDrawPoint(pnt)

        ''draw
        rect.Location = Me.pnt_draw
        rect.Size = Me.size
        Me.gfx_draw.FillRectangle(Me.brush_draw, rect)
        Me.pb_draw.Image = Me.bmp_draw
    End Sub

    ''Draws chalk from line
    Private Sub DrawChalkVert(ByRef line As Line)
        ' Stamping the tall narrow rectangle at each pixel of the run makes the mark's thickness
        ' depend on direction: a horizontal drag sweeps the full height, while a vertical one is
        ' only 3 pixels wide.
        Dim rect As Rectangle = New Rectangle(0, 0, 0, 0)
        Dim collection As Collection = New Collection

        ''Get the points inbetween
        Me.GetPoints(line, collection)

        ''Draw points in collection
        For Each pnt As Point In collection

            ''from offset, go back to origin point
            Me.CreateDrawPoint(pnt)

            ''draw
            rect.Location = Me.pnt_draw
            rect.Size = Me.size
            Me.gfx_draw.FillRectangle(Me.brush_draw, rect)

        Next

        ''set
        Me.pb_draw.Image = Me.bmp_draw
    End Sub

    ''Draws chalk once at pnt
    Private Sub DrawChalkHori(ByRef pnt As Point) 'square size are always odd and position has to be calibrated to the center
        ' Stamps one flat chalk rectangle, wide and short, centred on pnt.
        Dim rect As Rectangle = New Rectangle(0, 0, 0, 0)

        ''from offset, go back to origin point
        Me.CreateDrawPoint(pnt)

        ''draw
        rect.Location = Me.pnt_draw
        rect.Size = Me.size
        Me.gfx_draw.FillRectangle(Me.brush_draw, rect)
        Me.pb_draw.Image = Me.bmp_draw
    End Sub

    ''Draws chalk from line
    Private Sub DrawChalkHori(ByRef line As Line)
        ' Same per-pixel stamping with the wide flat rectangle, so vertical drags give the
        ' broadest mark and horizontal drags only 3 pixels of height.
        Dim rect As Rectangle = New Rectangle(0, 0, 0, 0)
        Dim collection As Collection = New Collection

        ''Get the points inbetween
        Me.GetPoints(line, collection)

        ''Draw points in collection
        For Each pnt As Point In collection

            ''from offset, go back to origin point
            Me.CreateDrawPoint(pnt)

            ''draw
            rect.Location = Me.pnt_draw
            rect.Size = Me.size
            Me.gfx_draw.FillRectangle(Me.brush_draw, rect)
        Next

        ''set
        Me.pb_draw.Image = Me.bmp_draw
    End Sub

    ''Creates correct draw point
    Private Sub CreateDrawPoint(ByRef pnt As Point)
        ' Integer division keeps an odd stamp centred on pnt: size 3 starts 1 pixel and size 5
        ' 2 pixels left of and above pnt, so the mirror copies land as exact mirror images.
        Dim sizing_x As Integer = Me.size.X \ 2
        Dim sizing_y As Integer = Me.size.Y \ 2
        ' For an even size such as 4 the offset is 2, so the stamp covers pnt-2 to pnt+1 and sits
        ' one pixel toward the top-left.
        Me.pnt_draw.X = pnt.X - sizing_x
        Me.pnt_draw.Y = pnt.Y - sizing_y
    End Sub

    ''' <summary>
    ''' Composites the whole scratch bitmap onto the canvas at offset_draw; the source and
    ''' destination rectangles are the same size, so pixels map one to one without scaling.
    ''' </summary>
    Private Sub CopyDrawToCanvas()
        Dim rect1, rect2 As Rectangle
        Dim g As Graphics

        ''get the whole image of temp_bmmap
        rect1 = New Rectangle(0, 0, Me.bmp_draw.Width, Me.bmp_draw.Height)
        ''draw it to -> image of your canvas but with offset added
        rect2 = New Rectangle(Me.offset_draw.X, Me.offset_draw.Y, Me.bmp_draw.Width, Me.bmp_draw.Height)
        ' A temporary Graphics is made on the canvas and disposed straight away, because the class
        ' keeps a persistent one only for the scratch bitmap.
        g = Graphics.FromImage(Me.bmp_canvas)
        g.DrawImage(Me.bmp_draw, rect2, rect1, GraphicsUnit.Pixel)
        g.Dispose()
    End Sub

#End Region

#Region "buffer/slope"
    ''' <summary>
    ''' Stores the signed run from off to pos, e.g. (2,5)-&gt;(12,8) gives (10,3); GetPoints uses
    ''' the signs for direction.
    ''' </summary>
    Public Sub GetSlope(line As Line, ByRef slope As Point)
        slope.X = line.pos.X - line.off.X
        slope.Y = line.pos.Y - line.off.Y
    End Sub

    ''' <summary>
    ''' Returns in buffer how many major-axis pixels pass per minor-axis step: the larger absolute
    ''' component divided by the smaller plus one, e.g. (-6,2) gives 6/3 = 2. Point is a structure
    ''' passed ByVal, so making the components absolute here leaves the caller's slope signed.
    ''' </summary>
    Public Sub GetBuffer(slope As Point, ByRef buffer As Double)
        Dim val1 As Double = 0, val2 As Double = 0, buf As Double = 0

        slope.X = GetAbsVal(slope.X)
        slope.Y = GetAbsVal(slope.Y)

        If slope.X <= slope.Y Then
            val1 = slope.Y
            val2 = slope.X
        Else
            val1 = slope.X
            val2 = slope.Y
        End If


        ' A zero minor component yields 0, and GetPoints turns that into a straight run. When
        ' minor + 1 exceeds the major length, as with equal components 5 and 5 (6 > 5), the step
        ' is clamped to 1, which gives a pure diagonal.
        buf = val2 + 1
        If val2 = 0 Then buf = 0

        If buf > val1 Then
            buffer = 1
        ElseIf buf <> 0 Then
            buffer = val1 / buf
        Else
            buffer = 0
        End If

    End Sub

#End Region

#Region "GetPoint"
    ''' <summary>
    ''' Appends to points every pixel from off to pos inclusive: one point per step along the longer
    ''' axis, |major| + 1 points in all, with the shorter axis advanced by ticks paced through
    ''' step_size. Equal components take the Y branch.
    ''' </summary>
    Public Sub GetPoints(line As Line, ByRef points As Collection)
        Dim step_size As Double = 0
        Dim step_done As Double = 0
        Dim tempint As Integer = 0
        Dim temptarget As Integer = 0
        Dim ticks As Integer = 0
        Dim pnt As Point = New Point(0, 0)
        Dim slope As Point = New Point(0, 0)
        Dim axis As GlobalClass.AXIS = GlobalClass.AXIS.X

        '' Get slope and buffer
        Call Me.GetSlope(line, slope)
        Call Me.GetBuffer(slope, step_size)

        ' The axis with the larger absolute change is walked one pixel at a time; temptarget is
        ' the number of steps the other axis must make.
        If GetAbsVal(slope.X) > GetAbsVal(slope.Y) Then
            axis = GlobalClass.AXIS.X
            temptarget = slope.Y
        Else
            axis = GlobalClass.AXIS.Y
            temptarget = slope.X
        End If

        ''in case temptarget is negative, make it positive
        If temptarget < 0 Then
            temptarget = temptarget * -1
        End If


        Select Case axis
            Case GlobalClass.AXIS.X
                pnt.X = line.off.X
                pnt.Y = line.off.Y
                points.Add(pnt)
                ' step_done holds the next major-axis position (rounded up) at which the minor
                ' axis ticks; when step_size is 0, temptarget is also 0, so no tick ever happens.
                step_done = step_done + step_size
                ' Steps one pixel along the major axis and lifts the minor axis by one tick
                ' whenever idx reaches the ceiling of step_done, stopping at temptarget ticks. For
                ' (0,0)->(10,3) with step 2.5, ticks happen at idx 3, 5 and 8, so y runs
                ' 0,0,0,1,1,2,2,2,3,3,3 and the last point lands on (10,3).
                For idx As Integer = 1 To GetAbsVal(slope.X) Step 1
                    If slope.X < 0 Then
                        pnt.X = line.off.X - idx
                    Else
                        pnt.X = line.off.X + idx
                    End If
                    tempint = RoundUp(step_done)
                    ' The ticks < temptarget guard caps the minor axis, so rounding can never
                    ' carry the point past pos.
                    If idx >= tempint And ticks < temptarget Then
                        ticks = ticks + 1
                        step_done = step_done + step_size
                    End If
                    If slope.Y < 0 Then
                        pnt.Y = line.off.Y - ticks
                    Else
                        pnt.Y = line.off.Y + ticks
                    End If
                    points.Add(pnt)
                Next

            ' Same walk with X and Y swapped. For (0,0)->(2,6) the step is 6/3 = 2, x ticks at y 2
            ' and 4, x runs 0,0,1,1,2,2,2 and the run ends on (2,6).
            Case GlobalClass.AXIS.Y
                pnt.X = line.off.X
                pnt.Y = line.off.Y
                points.Add(pnt)
                step_done = step_done + step_size
                For idx As Integer = 1 To GetAbsVal(slope.Y) Step 1
                    If slope.Y < 0 Then
                        pnt.Y = line.off.Y - idx
                    Else
                        pnt.Y = line.off.Y + idx
                    End If
                    tempint = RoundUp(step_done)
                    If idx >= tempint And ticks < temptarget Then
                        ticks = ticks + 1
                        step_done = step_done + step_size
                    End If
                    If slope.X < 0 Then
                        pnt.X = line.off.X - ticks
                    Else
                        pnt.X = line.off.X + ticks
                    End If
                    points.Add(pnt)
                Next

        End Select

    End Sub
#End Region

#Region "Calc Tools"
    ''' <summary>
    ''' Absolute value by negating negative inputs; zero and positive values pass through unchanged.
    ''' </summary>
    Public Function GetAbsVal(val As Integer)
        If val < 0 Then
            val = val * -1
        End If
        GetAbsVal = val
    End Function

    ''' <summary>
    ''' Ceiling for non-negative values: Mod 1 isolates the fraction, which is removed and replaced
    ''' by one whole step, e.g. 2.5 becomes 2 + 1 = 3 while 5.0 stays 5. GetPoints only passes sums
    ''' of non-negative steps.
    ''' </summary>
    Public Function RoundUp(val As Double)
        Dim temp As Integer = 0
        Dim tempdec As Double = 0

        tempdec = val Mod 1
        temp = val - tempdec
        If tempdec > 0 Then
            temp = temp + 1
        End If

        RoundUp = temp
    End Function
#End Region

#Region "TL BR of lasso"
    ''' <summary>
    ''' Widens pnt_tl/pnt_br to enclose every point in the collection. Each axis is checked
    ''' separately, so the two corners need not come from the same point, and the box holds stamp
    ''' centres without the stamp's half-size around them.
    ''' </summary>
    Private Sub AssignTLBR(ByRef collection As Collection)
        For Each pnt As Point In collection
            ''assign tl br
            If pnt.X < Me.pnt_tl.X Then
                Me.pnt_tl.X = pnt.X
            End If
            If pnt.Y < Me.pnt_tl.Y Then
                Me.pnt_tl.Y = pnt.Y
            End If
            If pnt.X > Me.pnt_br.X Then
                Me.pnt_br.X = pnt.X
            End If
            If pnt.Y > Me.pnt_br.Y Then
                Me.pnt_br.Y = pnt.Y
            End If
        Next

    End Sub

#End Region

#Region "Save System"
    ''' <summary>
    ''' Sets the save region to the whole scratch bitmap, so each snapshot covers the full canvas
    ''' area under it at offset_draw.
    ''' </summary>
    Private Sub CreateSaveBox()
        ''make rect of the whole draw bitmap
        Me.rect_save.X = 0
        Me.rect_save.Y = 0
        Me.rect_save.Width = Me.bmp_draw.Width
        Me.rect_save.Height = Me.bmp_draw.Height
    End Sub

    ''' <summary>
    ''' Pads rect_save by the stamp size: the origin moves left and up by half the stamp plus one,
    ''' and the size grows by the full stamp. For a 5-pixel stamp, add is 2, X drops by 3 and Width
    ''' grows by 5.
    ''' </summary>
    Private Sub AddBufferToSaveBox()
        Dim sizingx As Integer = Me.size.X
        Dim sizingy As Integer = Me.size.Y
        ' The / operator gives a Double that is rounded to the nearest even number when stored in
        ' an Integer, so size 4 gives 1.5, which becomes 2, and size 6 gives 2.5, which also
        ' becomes 2.
        Dim add_x As Integer = (sizingx - 1) / 2
        Dim add_y As Integer = (sizingy - 1) / 2

        ''add buffer
        Me.rect_save.X = Me.rect_save.X - (add_x + 1)
        Me.rect_save.Y = Me.rect_save.Y - (add_y + 1)
        Me.rect_save.Width = Me.rect_save.Width + (((add_x) * 2) + 1)
        Me.rect_save.Height = Me.rect_save.Height + (((add_y) * 2) + 1)
    End Sub

    ''' <summary>
    ''' This snapshot is taken before the stroke is composited; the point passed to UndoRedo is
    ''' rect_save moved into canvas coordinates by offset_draw.
    ''' </summary>
    Private Sub SaveUndo()
        ''Create the new TLBR rect for save
        Me.CreateSaveBox()

        ''Copy to save bmp
        Me.CopyToSave()

        ''then save
        Me.ur_draw.AddToUndo(Me.bmp_save, New Point(Me.rect_save.X + Me.offset_draw.X, Me.rect_save.Y + Me.offset_draw.Y))
    End Sub

    ''' <summary>
    ''' Same capture as SaveUndo but run after CopyDrawToCanvas, so it records the region with the
    ''' stroke applied.
    ''' </summary>
    Private Sub SaveRedo()
        ''Create the new TLBR rect for save
        Me.CreateSaveBox()

        ''Copy to save bmp
        Me.CopyToSave()

        ''then save
        Me.ur_draw.AddToRedo(Me.bmp_save, New Point(Me.rect_save.X + Me.offset_draw.X, Me.rect_save.Y + Me.offset_draw.Y))
    End Sub

    ''' <summary>
    ''' Replaces bmp_save with a new bitmap the size of rect_save and copies that canvas region into
    ''' it, so each AddToUndo and AddToRedo call receives a different Bitmap object.
    ''' </summary>
    Private Sub CopyToSave()
        Dim rect1, rect2 As Rectangle
        Dim g As Graphics

        ''reinit new bmp
        Me.bmp_save.Dispose()
        Me.bmp_save = New Bitmap(Me.rect_save.Width, Me.rect_save.Height)

        ''get part (tl br) of canvas
        rect1 = New Rectangle(Me.rect_save.X + Me.offset_draw.X, Me.rect_save.Y + Me.offset_draw.Y, Me.bmp_save.Width, Me.bmp_save.Height)
        ''draw on new bmp
        rect2 = New Rectangle(0, 0, Me.bmp_save.Width, Me.bmp_save.Height)
        g = Graphics.FromImage(Me.bmp_save)
        g.DrawImage(Me.bmp_canvas, rect2, rect1, GraphicsUnit.Pixel)
        g.Dispose()
    End Sub
#End Region

#Region "Cancel"
    ''' <summary>
    ''' Copies the components of pnt1 into pnt2; because pnt2 is ByRef, a field passed by the caller
    ''' is written in place.
    ''' </summary>
    Private Sub CopyPointToPoint(ByRef pnt1 As Point, ByRef pnt2 As Point)
        pnt2.X = pnt1.X
        pnt2.Y = pnt1.Y
    End Sub

    ''' <summary>
    ''' Discards strokes not yet committed by repainting the scratch bitmap from the canvas region
    ''' under it; the canvas itself is not changed.
    ''' </summary>
    Public Sub Cancel()
        Me.CopyCanvasToDraw()
    End Sub

    ''' <summary>
    ''' Inverse of CopyDrawToCanvas: the same rectangles with source and destination swapped, drawn
    ''' through the persistent gfx_draw and then shown in the PictureBox.
    ''' </summary>
    Private Sub CopyCanvasToDraw()
        Dim rect1, rect2 As Rectangle

        ''get part (tl br) of canvas
        rect1 = New Rectangle(Me.offset_draw.X, Me.offset_draw.Y, Me.bmp_draw.Width, Me.bmp_draw.Height)

        ''draw on temp bmp
        rect2 = New Rectangle(0, 0, Me.bmp_draw.Width, Me.bmp_draw.Height)
        Me.gfx_draw.DrawImage(Me.bmp_canvas, rect2, rect1, GraphicsUnit.Pixel)

        ''set
        Me.pb_draw.Image = Me.bmp_draw
    End Sub
#End Region
End Class
