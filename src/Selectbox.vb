''' <summary>
''' Implements a rectangular selection tool over a view bitmap that shows part of a larger canvas,
''' placed at offset_draw. A drag that starts inside the current outline moves the lifted pixels; a
''' drag anywhere else marks a new box. The host calls Settings, then Begin, Run and Finish for each
''' drag; Begin picks SELECTING or MOVING, and the private Begin, Run and Finish handlers dispatch
''' on currentAction. Lifted pixels stay in bmp_selection and the canvas is left untouched. The view
''' is rebuilt from the canvas, a secondary-color hole, optional mirrored split copies, the
''' selection and a dashed outline. RemoveSelectionBox, Cut and Delete write the result onto the
''' canvas between an undo and a redo snapshot.
''' </summary>
Public Class Selectbox
    ''' <summary>
    ''' Target PictureBox; RefreshDraw points its Image at bmp_draw after each composition.
    ''' </summary>
    Private pb_draw As PictureBox
    ''' <summary>
    ''' View-sized bitmap that every view composition draws into through gfx_draw; its width and
    ''' height are also the mirror axes used for split copies.
    ''' </summary>
    Private bmp_draw As Bitmap
    ''' <summary>
    ''' Full image; a view point plus offset_draw gives the canvas point, and only the commit paths
    ''' (RemoveSelectionBox, Cut, Delete) draw onto it.
    ''' </summary>
    Private bmp_canvas As Bitmap
    ''' <summary>
    ''' View-sized backdrop that MovingDraw paints first. It holds the view with the hole for a
    ''' lifted selection, the plain canvas view for a pasted one, and secondaryColor after a commit.
    ''' </summary>
    Private dumby_draw As Bitmap
    Private gfx_draw As Graphics
    ''' <summary>
    ''' Secondary-color block the size of the selection, placed where the pixels were lifted from;
    ''' drawn only while needsRectangle is True.
    ''' </summary>
    Private bmp_rectangle As Bitmap
    Private rect_rectangle As Rectangle
    Private needsRectangle As Boolean
    ''' <summary>
    ''' Same fill and place as the rectangle, but CoverDraw paints it unconditionally when a move is
    ''' cancelled.
    ''' </summary>
    Private bmp_cover As Bitmap
    Private rect_cover As Rectangle
    ''' <summary>
    ''' Lifted pixels, with secondaryColor keyed out when transparent is set; bmp_selection_copy
    ''' keeps the opaque version for the clipboard.
    ''' </summary>
    Private bmp_selection As Bitmap
    Private bmp_selection_copy As Bitmap
    ''' <summary>
    ''' Mirrored copies of the selection. The rect_split* rectangles below are updated only when the
    ''' split is drawn, and CreateSaveBox reads those last drawn positions.
    ''' </summary>
    Private bmp_splitx As Bitmap
    Private bmp_splity As Bitmap
    Private bmp_splitxy As Bitmap
    Private rect_splitx As Rectangle
    Private rect_splity As Rectangle
    Private rect_splitxy As Rectangle
    ''' <summary>
    ''' Canvas position of the view's top-left pixel.
    ''' </summary>
    Private offset_draw As Point
    ''' <summary>
    ''' Outline rectangle in view coordinates. Its width and height are one less than
    ''' rect_selection's because DrawRectangle strokes W+1 pixels, so the outline sits on exactly
    ''' the selected pixels.
    ''' </summary>
    Private rect_selectionBox As Rectangle
    Private rect_selection As Rectangle
    ''' <summary>
    ''' True from CopyToSelection or CopyClipboardToSelection until a commit, cut or delete; it
    ''' gates moving, flips, rotation and splits.
    ''' </summary>
    Private selectionAvailable As Boolean
    Private transparent As Boolean
    ''' <summary>
    ''' Drag points are in view coordinates; pnt_selectionStartingPos is the selection's location
    ''' when a move began, and Cancel restores it.
    ''' </summary>
    Private pnt_selectionStartingPos As Point
    Private pnt_begin As Point
    Private pnt_run As Point
    Private pnt_finish As Point
    Private currentSplit As GlobalClass.SPLIT
    Private currentAction As GlobalClass.SELECTBOXACTION
    Private pen_draw As Pen
    Private secondaryColor As Color

    ''' <summary>
    ''' rect_saveStart is where the selection was created and rect_saveEnd is where it is on commit.
    ''' rect_save is the bounding box of both plus any split rectangles, and that area is what the
    ''' undo and redo snapshots capture.
    ''' </summary>
    Private rect_saveStart As Rectangle
    Private rect_saveEnd As Rectangle
    Private rect_save As Rectangle
    ''' <summary>
    ''' Both flags must be True for any snapshot: runningSave is set when a selection is created,
    ''' and selectionNeedsSaved only once something changed (move, flip, rotate, split, paste).
    ''' </summary>
    Private runningSave As Boolean
    Private selectionNeedsSaved As Boolean
    ''' <summary>
    ''' Set by a paste; a pasted selection has no source hole and gets its save start from
    ''' RemoveSelectionBox.
    ''' </summary>
    Private pasted As Boolean
    Private bmp_save As Bitmap
    Private ur_draw As UndoRedo

    Public Sub New(ByRef pb As PictureBox, ByRef bmp As Bitmap, ByRef ur As UndoRedo)
        pb_draw = pb
        bmp_draw = bmp
        gfx_draw = Graphics.FromImage(bmp_draw)
        ' dumby_draw is sized to bmp_draw once, here.
        dumby_draw = New Bitmap(bmp_draw.Width, bmp_draw.Height)
        ' One-pixel placeholders let each Create and Copy method dispose the previous bitmap
        ' unconditionally before replacing it.
        bmp_rectangle = New Bitmap(1, 1)
        bmp_cover = New Bitmap(1, 1)
        bmp_selection = New Bitmap(1, 1)
        bmp_selection_copy = New Bitmap(1, 1)
        bmp_splitx = New Bitmap(1, 1)
        bmp_splity = New Bitmap(1, 1)
        bmp_splitxy = New Bitmap(1, 1)
        bmp_save = New Bitmap(1, 1)
        pen_draw = New Pen(Color.Black)
        pen_draw.DashStyle = Drawing2D.DashStyle.Dash
        ur_draw = ur
    End Sub

    ''' <summary>
    ''' Must be called before any drag or command, since box clamping, pixel copies and commits all
    ''' read bmp_canvas and offset_draw.
    ''' </summary>
    Public Sub Settings(ByRef canvas As Bitmap, ByRef offset As Point, second As Color, trans As Boolean)
        bmp_canvas = canvas
        offset_draw.X = offset.X
        offset_draw.Y = offset.Y
        secondaryColor = second
        transparent = trans
    End Sub

    Public Sub Begin(ByRef beginPos As Point)
        CopyPointToPoint(beginPos, pnt_begin)
        ' Edges count as inside. With no selection PointWithinBoundary is always False, so the
        ' press starts a new box.
        If PointWithinBoundary(beginPos) Then
            currentAction = GlobalClass.SELECTBOXACTION.MOVING
        Else
            currentAction = GlobalClass.SELECTBOXACTION.SELECTING
        End If
        BeginAction()
    End Sub

    Public Sub Run(ByRef runPos As Point)
        CopyPointToPoint(runPos, pnt_run)
        RunAction()
    End Sub

    Public Sub Finish(ByRef finishPos As Point)
        CopyPointToPoint(finishPos, pnt_finish)
        FinishAction()
        ' Returning to NONE lets Cut and Delete run and makes a later Cancel do nothing.
        currentAction = GlobalClass.SELECTBOXACTION.NONE
    End Sub

    Private Sub BeginAction()
        Select Case currentAction
            Case GlobalClass.SELECTBOXACTION.NONE
            Case GlobalClass.SELECTBOXACTION.SELECTING
                BeginSelecting()
            Case GlobalClass.SELECTBOXACTION.MOVING
                BeginMoving()
        End Select
    End Sub

    Private Sub BeginSelecting()
        ' Commits any existing selection to the canvas before a new box is started; needsRectangle
        ' is then re-armed because a selection lifted from the canvas leaves a hole.
        RemoveSelectionBox()
        needsRectangle = True
    End Sub

    Private Sub BeginMoving()
        ' Fixed origin for RunMoving's offset and for Cancel's reset.
        CopyPointToPoint(rect_selection.Location, pnt_selectionStartingPos)
    End Sub

    Private Sub RunAction()
        Select Case currentAction
            Case GlobalClass.SELECTBOXACTION.NONE
            Case GlobalClass.SELECTBOXACTION.SELECTING
                RunSelecting()
            Case GlobalClass.SELECTBOXACTION.MOVING
                RunMoving()
        End Select
    End Sub

    Private Sub RunSelecting()
        CreateSelectionbox(pnt_run)
        SelectingDraw()
    End Sub

    Private Sub RunMoving()
        ' New location is the start location plus the drag delta. For example, start (10,20),
        ' begin (15,25) and run (40,30) give (35,25); the outline moves by the same amount.
        rect_selection.X = pnt_selectionStartingPos.X + (pnt_run.X - pnt_begin.X)
        rect_selection.Y = pnt_selectionStartingPos.Y + (pnt_run.Y - pnt_begin.Y)

        rect_selectionBox.X = pnt_selectionStartingPos.X + (pnt_run.X - pnt_begin.X)
        rect_selectionBox.Y = pnt_selectionStartingPos.Y + (pnt_run.Y - pnt_begin.Y)
        MovingDraw()
    End Sub

    Private Sub FinishAction()
        Select Case currentAction
            Case GlobalClass.SELECTBOXACTION.NONE
            Case GlobalClass.SELECTBOXACTION.SELECTING
                FinishSelecting()
            Case GlobalClass.SELECTBOXACTION.MOVING
                FinishMoving()
        End Select
    End Sub

    Private Sub FinishSelecting()
        ' CreateSelectionbox takes the finish point, but the corner is chosen from pnt_run, so the
        ' last Run point decides the quadrant.
        CreateSelectionbox(pnt_finish)
        CreateSelection()
        If CheckForValidSelection() Then
            ' SelectingDraw leaves background plus outline in bmp_draw. CreateDumby snapshots that
            ' and paints the hole over it; since rect_selection is one pixel wider and taller than
            ' the outline box, the hole hides the outline.
            SelectingDraw()
            CopyToSelection()
            CreateRectangle()
            CreateCover()
            CreateDumby()
        Else
            RemoveSelectionBox()
        End If
        ' Runs even for an empty box. runningSave becomes True while selectionNeedsSaved stays
        ' False, so a later commit records no undo.
        CreateSaveStart()
    End Sub

    Private Sub FinishMoving()
        ' A click inside the box without dragging leaves the location unchanged and does not set
        ' selectionNeedsSaved.
        If rect_selection.X <> pnt_selectionStartingPos.X Or rect_selection.Y <> pnt_selectionStartingPos.Y Then
            ' The final position comes from the last Run point, not from pnt_finish.
            rect_selection.X = pnt_selectionStartingPos.X + (pnt_run.X - pnt_begin.X)
            rect_selection.Y = pnt_selectionStartingPos.Y + (pnt_run.Y - pnt_begin.Y)

            rect_selectionBox.X = pnt_selectionStartingPos.X + (pnt_run.X - pnt_begin.X)
            rect_selectionBox.Y = pnt_selectionStartingPos.Y + (pnt_run.Y - pnt_begin.Y)
            selectionNeedsSaved = True
        End If
        ' Recomposes from the canvas rather than from dumby_draw and adds the outline back, which
        ' MovingDraw omits.
        FinishDraw()
    End Sub

    Private Sub CreateDumby()
        Dim gfx_temp As Graphics
        gfx_temp = Graphics.FromImage(dumby_draw)
        Dim rect_temp As Rectangle = New Rectangle(0, 0, bmp_draw.Width, bmp_draw.Height)
        ' Copies the whole view as it is now, then paints the hole at rect_rectangle.
        gfx_temp.DrawImage(bmp_draw, rect_temp, rect_temp, GraphicsUnit.Pixel)
        gfx_temp.DrawImage(bmp_rectangle, rect_rectangle)
        gfx_temp.Dispose()
    End Sub

    Private Sub ClearDumby()
        Dim gfx_temp As Graphics
        gfx_temp = Graphics.FromImage(dumby_draw)
        ' Blanked after every commit so a stale view cannot show through on the next move.
        gfx_temp.Clear(secondaryColor)
        gfx_temp.Dispose()
    End Sub

    ''' <summary>
    ''' Canvas view without a hole, used for pasted selections so moving shows the canvas
    ''' underneath.
    ''' </summary>
    Private Sub CreateDumbyFromCanvas()
        Dim gfx As Graphics
        Dim rect_save As Rectangle
        gfx = Graphics.FromImage(dumby_draw)
        Dim rect_temp As Rectangle = New Rectangle(offset_draw.X, offset_draw.Y, bmp_draw.Width, bmp_draw.Height)
        rect_save = New Rectangle(0, 0, bmp_draw.Width, bmp_draw.Height)
        gfx.DrawImage(bmp_canvas, rect_save, rect_temp, GraphicsUnit.Pixel)
        gfx.Dispose()
    End Sub

    ''' <summary>
    ''' Covers the whole view, so callers that start with it need no ClearDraw.
    ''' </summary>
    Private Sub DumbyDraw()
        Dim rect_temp As Rectangle = New Rectangle(0, 0, bmp_draw.Width, bmp_draw.Height)
        gfx_draw.DrawImage(dumby_draw, rect_temp, rect_temp, GraphicsUnit.Pixel)
    End Sub

    Private Sub CreateSaveStart()
        ' Anchors the save box at the selection's current place and enables snapshots.
        CopyRectangleToRectangle(rect_selection, rect_saveStart)
        runningSave = True
    End Sub

    Private Sub BeginSave()
        ' Same effect as CreateSaveStart.
        CopyRectangleToRectangle(rect_selection, rect_saveStart)
        runningSave = True
    End Sub

    Private Sub RunSave()
        CreateSaveBox()
        CopyToSave()
    End Sub

    Private Sub FinishSave()
        If Not runningSave Then
            Exit Sub
        End If
        CopyRectangleToRectangle(rect_selection, rect_saveEnd)
        ' Runs only when the finish point differs from the begin point on both axes; And evaluates
        ' both comparisons.
        If pnt_finish.X <> pnt_begin.X And pnt_finish.Y <> pnt_begin.Y Then
            RunSave()
        End If
    End Sub

    Private Sub CreateSaveEnd()
        CopyRectangleToRectangle(rect_selection, rect_saveEnd)
    End Sub

    Private Sub CreateSaveBox()
        ' Without both flags rect_save keeps its previous value.
        If Not runningSave Or Not selectionNeedsSaved Then
            Exit Sub
        End If
        Dim box_collection As Collection = New Collection
        box_collection.Add(rect_saveStart)
        box_collection.Add(rect_saveEnd)
        ' Split copies are drawn at mirrored places in the view, so their last drawn rectangles
        ' are merged in and the snapshot covers every pixel a commit can change.
        Select Case currentSplit
            Case GlobalClass.SPLIT.X
                box_collection.Add(rect_splitx)
            Case GlobalClass.SPLIT.Y
                box_collection.Add(rect_splity)
            Case GlobalClass.SPLIT.XY
                box_collection.Add(rect_splitxy)
            Case GlobalClass.SPLIT.ALL
                box_collection.Add(rect_splitx)
                box_collection.Add(rect_splity)
                box_collection.Add(rect_splitxy)
        End Select
        MergeBoxes(rect_save, box_collection)
    End Sub

    Private Sub CopyToSave()
        ' rect_save is in view coordinates; adding offset_draw reads the same area from the
        ' canvas.
        bmp_save.Dispose()
        bmp_save = New Bitmap(rect_save.Width, rect_save.Height)
        Dim gfx As Graphics = Graphics.FromImage(bmp_save)
        gfx.Clear(Color.White)
        Dim rect_canvas As Rectangle = New Rectangle(rect_save.X + offset_draw.X, rect_save.Y + offset_draw.Y, bmp_save.Width, bmp_save.Height)
        Dim rect_temp As Rectangle = New Rectangle(0, 0, bmp_save.Width, bmp_save.Height)
        gfx.DrawImage(bmp_canvas, rect_temp, rect_canvas, GraphicsUnit.Pixel)
        gfx.Dispose()
    End Sub

    Private Sub SaveUndo()
        ' Called before the canvas is stamped, so the undo entry holds the pixels as they were;
        ' SaveRedo repeats this after stamping.
        If Not runningSave Or Not selectionNeedsSaved Then
            Exit Sub
        End If
        CopyToSave()
        ' Destination is in canvas coordinates, matching the area read by CopyToSave.
        Dim pnt_dest As Point = New Point(rect_save.X + offset_draw.X, rect_save.Y + offset_draw.Y)
        ur_draw.AddToUndo(bmp_save, pnt_dest)
    End Sub

    Private Sub SaveRedo()
        If Not runningSave Or Not selectionNeedsSaved Then
            Exit Sub
        End If
        CopyToSave()
        Dim pnt_dest As Point = New Point(rect_save.X + offset_draw.X, rect_save.Y + offset_draw.Y)
        ur_draw.AddToRedo(bmp_save, pnt_dest)
    End Sub

    ''' <summary>
    ''' Bounding box of all boxes. For example, (10,10,5,5) and (30,0,10,8) give (10,0,30,15). An
    ''' empty collection would make MinValue minus MaxValue overflow; the only caller always adds at
    ''' least two boxes.
    ''' </summary>
    Private Sub MergeBoxes(ByRef dest As Rectangle, ByRef box_collection As Collection)
        Dim box As Rectangle
        Dim lowestX As Integer = Integer.MaxValue
        Dim lowestY As Integer = Integer.MaxValue
        Dim highestX As Integer = Integer.MinValue
        Dim highestY As Integer = Integer.MinValue
        ' Collection stores Objects, so each boxed Rectangle is unboxed into box.
        For Each box In box_collection
            If box.X < lowestX Then
                lowestX = box.X
            End If
            If box.Y < lowestY Then
                lowestY = box.Y
            End If
            If box.X + box.Width > highestX Then
                highestX = box.X + box.Width
            End If
            If box.Y + box.Height > highestY Then
                highestY = box.Y + box.Height
            End If
        Next
        dest.X = lowestX
        dest.Y = lowestY
        dest.Width = highestX - lowestX
        dest.Height = highestY - lowestY
    End Sub

    Private Sub CreateRectangle()
        bmp_rectangle.Dispose()
        ' Copied from rect_selection at creation time, so the hole stays at the lifted spot while
        ' the selection moves.
        CopyRectangleToRectangle(rect_selection, rect_rectangle)
        bmp_rectangle = New Bitmap(rect_selection.Width, rect_selection.Height)
        Dim gfx_temp As Graphics = Graphics.FromImage(bmp_rectangle)
        gfx_temp.Clear(secondaryColor)
        gfx_temp.Dispose()
    End Sub

    Private Sub CreateCover()
        bmp_cover.Dispose()
        CopyRectangleToRectangle(rect_selection, rect_cover)
        bmp_cover = New Bitmap(rect_selection.Width, rect_selection.Height)
        Dim gfx_temp As Graphics = Graphics.FromImage(bmp_cover)
        gfx_temp.Clear(secondaryColor)
        gfx_temp.Dispose()
    End Sub

    Private Sub CoverDraw()
        ' Unlike RectangleDraw this ignores needsRectangle.
        gfx_draw.DrawImage(bmp_cover, rect_cover)
    End Sub

    Private Sub RectangleDraw()
        If Not needsRectangle Then
            Exit Sub
        End If
        gfx_draw.DrawImage(bmp_rectangle, rect_rectangle)
    End Sub

    Private Sub PermanentRectangleDraw()
        If Not needsRectangle Then
            Exit Sub
        End If
        Dim gfx As Graphics = Graphics.FromImage(bmp_canvas)
        ' rect_rectangle itself is shifted into canvas coordinates here and stays shifted until
        ' CreateRectangle copies it again.
        rect_rectangle.X += offset_draw.X
        rect_rectangle.Y += offset_draw.Y
        gfx.DrawImage(bmp_rectangle, rect_rectangle)
        gfx.Dispose()
    End Sub

    Private Sub CreateSelection()
        rect_selection.X = rect_selectionBox.X
        rect_selection.Y = rect_selectionBox.Y
        ' Adds the pixel the outline's stroke covers on the far edges; a box of width 9 selects 10
        ' pixels.
        rect_selection.Width = rect_selectionBox.Width + 1
        rect_selection.Height = rect_selectionBox.Height + 1
    End Sub

    Public Sub RemoveSelectionBox()
        ' A paste never went through FinishSelecting, so runningSave is still False.
        ' CreateSaveStart sets it and anchors the start at the current position.
        If pasted Then
            CreateSaveStart()
        End If
        CreateSaveEnd()
        CreateSaveBox()

        ' The order matters: undo snapshot, then hole, splits and selection stamped onto the
        ' canvas, then redo snapshot of the same rect_save.
        SaveUndo()
        If selectionAvailable Then
            PermanentRectangleDraw()
            MakeSelectionPermanent()
        End If
        SaveRedo()
        NonSelectingDraw()
        ' The flags are reset after the redraw so that the next selection starts with no split, no
        ' pending save and no paste.
        currentSplit = GlobalClass.SPLIT.NONE
        selectionAvailable = False
        runningSave = False
        selectionNeedsSaved = False
        pasted = False
        ClearDumby()
    End Sub

    Public Sub Cancel()
        ' Cancelling a new box only redraws, since BeginSelecting already committed any earlier
        ' selection; cancelling a move puts the selection back at its start.
        Select Case currentAction
            Case GlobalClass.SELECTBOXACTION.NONE
            Case GlobalClass.SELECTBOXACTION.SELECTING
                CancelSelectingDraw()
            Case GlobalClass.SELECTBOXACTION.MOVING
                ResetSelectionPosition()
                CancelMoveDraw()
        End Select
        currentAction = GlobalClass.SELECTBOXACTION.NONE
    End Sub

    Private Sub ResetSelectionPosition()
        rect_selectionBox.X = pnt_selectionStartingPos.X
        rect_selectionBox.Y = pnt_selectionStartingPos.Y
        rect_selection.X = pnt_selectionStartingPos.X
        rect_selection.Y = pnt_selectionStartingPos.Y
    End Sub

    Private Sub CancelSelectingDraw()
        ClearDraw()
        BackgroundDraw()
        RefreshDraw()
    End Sub

    Private Sub CancelMoveDraw()
        ClearDraw()
        ' A pasted selection has no hole, so its canvas-only backdrop is used; otherwise the
        ' canvas is redrawn with the cover over the lifted area.
        If pasted Then
            DumbyDraw()
        Else
            BackgroundDraw()
            CoverDraw()
        End If
        Select Case currentSplit
            Case GlobalClass.SPLIT.X
                SplitXDraw()
            Case GlobalClass.SPLIT.Y
                SplitYDraw()
            Case GlobalClass.SPLIT.XY
                SplitXYDraw()
            Case GlobalClass.SPLIT.ALL
                SplitAllDraw()
        End Select
        SelectionDraw()
        SelectboxDraw()
        RefreshDraw()
    End Sub

    Private Sub MakeSelectionPermanent()
        ' Splits are stamped first, so where they overlap the selection drawn afterwards wins.
        Select Case currentSplit
            Case GlobalClass.SPLIT.NONE
            Case GlobalClass.SPLIT.X
                SplitXDraw(bmp_canvas)
            Case GlobalClass.SPLIT.Y
                SplitYDraw(bmp_canvas)
            Case GlobalClass.SPLIT.XY
                SplitXYDraw(bmp_canvas)
            Case GlobalClass.SPLIT.ALL
                SplitAllDraw(bmp_canvas)
        End Select
        Dim gfx As Graphics = Graphics.FromImage(bmp_canvas)
        Dim rect_from As Rectangle = New Rectangle(0, 0, bmp_selection.Width, bmp_selection.Height)
        ' View-coordinate selection shifted by offset_draw onto the canvas.
        Dim rect_to As Rectangle = New Rectangle(rect_selection.X + offset_draw.X, rect_selection.Y + offset_draw.Y, bmp_selection.Width, bmp_selection.Height)
        gfx.DrawImage(bmp_selection, rect_to, rect_from, GraphicsUnit.Pixel)
        gfx.Dispose()
    End Sub

    ''' <summary>
    ''' Inclusive on every edge. For a box at (10,10) sized 20x20, (30,30) is inside and (31,30) is
    ''' not. It has no return type, so the Boolean comes back boxed as Object.
    ''' </summary>
    Public Function PointWithinBoundary(ByRef pnt As Point)
        Dim retval As Boolean = False
        If selectionAvailable Then
            If pnt.X >= rect_selectionBox.X Then
                If pnt.Y >= rect_selectionBox.Y Then
                    If pnt.X <= rect_selectionBox.X + rect_selectionBox.Width Then
                        If pnt.Y <= rect_selectionBox.Y + rect_selectionBox.Height Then
                            retval = True
                        End If
                    End If
                End If
            End If
        End If
        Return retval
    End Function

    Private Function CheckForValidSelection()
        Dim retval As Boolean = False
        ' A click without a drag, or a drag along one axis only, gives zero width or height and is
        ' rejected.
        If rect_selectionBox.Width > 0 And rect_selectionBox.Height > 0 Then
            retval = True
        End If
        Return retval
    End Function

    Private Sub CopyToSelection()
        bmp_selection.Dispose()
        bmp_selection = New Bitmap(rect_selection.Width, rect_selection.Height)
        Dim gfx As Graphics = Graphics.FromImage(bmp_selection)
        ' Reads the selected area straight from the canvas, not from the composed view.
        Dim rect_from As Rectangle = New Rectangle(offset_draw.X + rect_selection.X, offset_draw.Y + rect_selection.Y, bmp_selection.Width, bmp_selection.Height)
        Dim rect_to As Rectangle = New Rectangle(0, 0, bmp_selection.Width, bmp_selection.Height)
        gfx.DrawImage(bmp_canvas, rect_to, rect_from, GraphicsUnit.Pixel)
        gfx.Dispose()
        ' Runs before selectionAvailable is set, keeping the opaque copy first.
        MakeSelectionTransparent()
        selectionAvailable = True
    End Sub

    Private Sub CopyClipboardToSelection()
        bmp_selection.Dispose()
        ' Copies the clipboard image into a new bitmap; the caller has already checked that an
        ' image is present.
        bmp_selection = New Bitmap(Clipboard.GetImage())
        MakeSelectionTransparent()
        ' A pasted image is placed at the view's top-left corner, with the outline one pixel
        ' smaller to match the stroke.
        CreateSelection(0, 0, bmp_selection.Width, bmp_selection.Height)
        CreateSelectionbox(0, 0, bmp_selection.Width - 1, bmp_selection.Height - 1)
        selectionAvailable = True
    End Sub

    Private Sub CreateSelectionbox(ByRef pos As Point)
        ' Anchors the box at whichever corner lies top-left. For example, begin (50,40) and run
        ' and pos (20,60) give BOTTOMLEFT, so X=20, Y=40, Width=30 and Height=20.
        Select Case GetRelativePosition()
            Case GlobalClass.POSITION.TOPRIGHT
                rect_selectionBox.X = pnt_begin.X
                rect_selectionBox.Y = pos.Y
            Case GlobalClass.POSITION.TOPLEFT
                rect_selectionBox.X = pos.X
                rect_selectionBox.Y = pos.Y
            Case GlobalClass.POSITION.BOTTOMLEFT
                rect_selectionBox.X = pos.X
                rect_selectionBox.Y = pnt_begin.Y
            Case GlobalClass.POSITION.BOTTOMRIGHT
                rect_selectionBox.X = pnt_begin.X
                rect_selectionBox.Y = pnt_begin.Y
        End Select
        rect_selectionBox.Width = GetAbsValue(pos.X - pnt_begin.X)
        rect_selectionBox.Height = GetAbsValue(pos.Y - pnt_begin.Y)
        EditSelectionbox()
    End Sub

    Private Sub EditSelectionbox()
        ' This local shadows the pnt_begin field, so clamping never changes the drag's start
        ' point.
        Dim pnt_begin As Point = New Point(rect_selectionBox.X, rect_selectionBox.Y)
        Dim pnt_delta As Point = New Point(rect_selectionBox.Width, rect_selectionBox.Height)
        ' Clamps to the canvas in canvas coordinates. With offset 0, X=-5 and width 20 become X=0
        ' and width 15; on a 100-wide canvas, X=90 and width 20 become width 9, ending at pixel
        ' 99.
        If pnt_begin.X + offset_draw.X < 0 Then
            pnt_delta.X += pnt_begin.X + offset_draw.X
            pnt_begin.X = (offset_draw.X * -1)
        End If

        If pnt_begin.Y + offset_draw.Y < 0 Then
            pnt_delta.Y += pnt_begin.Y + offset_draw.Y
            pnt_begin.Y = (offset_draw.Y * -1)
        End If

        If pnt_begin.X + pnt_delta.X + offset_draw.X >= bmp_canvas.Width Then
            pnt_delta.X = bmp_canvas.Width - (pnt_begin.X + offset_draw.X) - 1
        End If

        If pnt_begin.Y + pnt_delta.Y + offset_draw.Y >= bmp_canvas.Height Then
            pnt_delta.Y = bmp_canvas.Height - (pnt_begin.Y + offset_draw.Y) - 1
        End If

        rect_selectionBox.X = pnt_begin.X
        rect_selectionBox.Y = pnt_begin.Y
        rect_selectionBox.Width = pnt_delta.X
        rect_selectionBox.Height = pnt_delta.Y
    End Sub

    Private Sub SelectingDraw()
        ClearDraw()
        BackgroundDraw()
        SelectboxDraw()
        RefreshDraw()
    End Sub

    Private Sub MovingDraw()
        ' The backdrop already contains the hole, so only splits and the selection are added; no
        ' outline is drawn during a move.
        DumbyDraw()
        Select Case currentSplit
            Case GlobalClass.SPLIT.X
                SplitXDraw()
            Case GlobalClass.SPLIT.Y
                SplitYDraw()
            Case GlobalClass.SPLIT.XY
                SplitXYDraw()
            Case GlobalClass.SPLIT.ALL
                SplitAllDraw()
        End Select
        SelectionDraw()
        RefreshDraw()
    End Sub

    Private Sub FinishDraw()
        ' Full recomposition: canvas, hole if needed, splits, selection, then outline on top.
        ClearDraw()
        BackgroundDraw()
        RectangleDraw()
        Select Case currentSplit
            Case GlobalClass.SPLIT.X
                SplitXDraw()
            Case GlobalClass.SPLIT.Y
                SplitYDraw()
            Case GlobalClass.SPLIT.XY
                SplitXYDraw()
            Case GlobalClass.SPLIT.ALL
                SplitAllDraw()
        End Select
        SelectionDraw()
        SelectboxDraw()
        RefreshDraw()
    End Sub

    Private Sub NonSelectingDraw()
        ClearDraw()
        BackgroundDraw()
        RefreshDraw()
    End Sub

    Private Sub NonSelectingWithRectangleDraw()
        ClearDraw()
        BackgroundDraw()
        RectangleDraw()
        RefreshDraw()
    End Sub

    Private Sub SelectionDraw()
        ' rect_selection matches the bitmap's size, so the selection is drawn unscaled.
        gfx_draw.DrawImage(bmp_selection, rect_selection)
    End Sub

    Private Sub ClearDraw()
        gfx_draw.Clear(Color.White)
    End Sub

    Private Sub BackgroundDraw()
        ' Copies the view-sized window of the canvas starting at offset_draw.
        Dim rect_source As Rectangle = New Rectangle(offset_draw.X, offset_draw.Y, bmp_draw.Width, bmp_draw.Height)
        Dim rect_dest As Rectangle = New Rectangle(0, 0, bmp_draw.Width, bmp_draw.Height)
        gfx_draw.DrawImage(bmp_canvas, rect_dest, rect_source, GraphicsUnit.Pixel)
    End Sub

    Private Sub SelectboxDraw()
        ' A solid white stroke under the black dashes keeps the outline visible on any background.
        Dim pen_background As Pen = New Pen(Color.White)
        gfx_draw.DrawRectangle(pen_background, rect_selectionBox)
        gfx_draw.DrawRectangle(pen_draw, rect_selectionBox)
        pen_background.Dispose()
    End Sub

    Private Sub RefreshDraw()
        ' Reassigning the Image is how the PictureBox is told to show the new composition.
        pb_draw.Image = bmp_draw
    End Sub

    Public Sub FlipHorizontal()
        ' Each bitmap flip returns at once without a selection, so this only redraws in that case.
        FlipHorizontal(bmp_selection)
        FlipHorizontal(bmp_selection_copy)
        If selectionAvailable Then selectionNeedsSaved = True
        ' Each active split is flipped the same way, so it stays the mirror image of the
        ' selection.
        Select Case currentSplit
            Case GlobalClass.SPLIT.NONE
            Case GlobalClass.SPLIT.X
                FlipHorizontal(bmp_splitx)
            Case GlobalClass.SPLIT.Y
                FlipHorizontal(bmp_splity)
            Case GlobalClass.SPLIT.XY
                FlipHorizontal(bmp_splitxy)
            Case GlobalClass.SPLIT.ALL
                FlipHorizontal(bmp_splity)
                FlipHorizontal(bmp_splitx)
                FlipHorizontal(bmp_splitxy)
        End Select
        FinishDraw()
    End Sub

    Public Sub FlipVertical()
        FlipVertical(bmp_selection)
        FlipVertical(bmp_selection_copy)
        If selectionAvailable Then selectionNeedsSaved = True
        Select Case currentSplit
            Case GlobalClass.SPLIT.NONE
            Case GlobalClass.SPLIT.X
                FlipVertical(bmp_splitx)
            Case GlobalClass.SPLIT.Y
                FlipVertical(bmp_splity)
            Case GlobalClass.SPLIT.XY
                FlipVertical(bmp_splitxy)
            Case GlobalClass.SPLIT.ALL
                FlipVertical(bmp_splity)
                FlipVertical(bmp_splitx)
                FlipVertical(bmp_splitxy)
        End Select
        FinishDraw()
    End Sub

    Public Sub Rotate90c()
        If Not selectionAvailable Then
            Exit Sub
        End If
        ' Pixels are read from this copy because bmp_selection is replaced by a bitmap with
        ' swapped width and height.
        Dim bmp_temp As Bitmap = New Bitmap(bmp_selection)
        Dim pnt_to As Point
        Dim gfx As Graphics
        Dim x2_to As Integer
        Dim y2_to As Integer
        Dim pixelColor As Color = Color.Empty
        Dim pnt_from As Point = New Point(0, 0)
        pnt_to = New Point(0, 0)
        x2_to = bmp_selection.Width
        y2_to = bmp_selection.Height
        bmp_selection.Dispose()
        bmp_selection = New Bitmap(y2_to, x2_to)
        gfx = Graphics.FromImage(bmp_selection)
        If secondaryColor = Color.White Then
            gfx.Clear(Color.Black)
        Else
            gfx.Clear(Color.White)
        End If
        Dim x As Integer
        Dim y As Integer
        Dim x2 As Integer = x2_to - 1
        Dim y2 As Integer = y2_to - 1
        For x = 0 To x2
            For y = 0 To y2
                pnt_from.X = x
                pnt_from.Y = y
                ' Maps (x,y) to (y, W-1-x). For a 3x2 image, the top-left pixel goes to (0,2), the
                ' bottom-left, and the top-right pixel goes to (0,0).
                pnt_to.X = y
                pnt_to.Y = x2_to - 1 - x
                pixelColor = bmp_temp.GetPixel(pnt_from.X, pnt_from.Y)
                bmp_selection.SetPixel(pnt_to.X, pnt_to.Y, pixelColor)
            Next
        Next
        gfx.Dispose()
        bmp_temp.Dispose()
        ' The opaque copy is turned the same way so the clipboard matches what is shown.
        Rotate90c(bmp_selection_copy)
        selectionNeedsSaved = True
        Dim x_offset As Integer = 0
        Dim y_offset As Integer = 0
        ' Keeps the centre in place. A 40x20 selection gives x_offset 10 and y_offset -10; the
        ' Double result is rounded half to even, so 10.5 becomes 10.
        If x2_to > y2_to Then
            x_offset = (x2_to - y2_to) / 2
            y_offset = (y2_to - x2_to) / 2
        Else
            x_offset = (x2_to - y2_to) / 2
            y_offset = (y2_to - x2_to) / 2
        End If
        ' These overloads set the rectangles directly, without clamping to the canvas.
        CreateSelection(rect_selection.X + x_offset, rect_selection.Y + y_offset, bmp_selection.Width, bmp_selection.Height)
        CreateSelectionbox(rect_selectionBox.X + x_offset, rect_selectionBox.Y + y_offset, bmp_selection.Width - 1, bmp_selection.Height - 1)

        RotateSplits()
        FinishDraw()
    End Sub

    ''' <summary>
    ''' ByRef lets the caller's field receive the new, swapped-size bitmap.
    ''' </summary>
    Private Sub Rotate90c(ByRef bmp As Bitmap)
        Dim bmp_temp As Bitmap = New Bitmap(bmp)
        Dim pnt_to As Point
        Dim gfx As Graphics
        Dim x2_to As Integer
        Dim y2_to As Integer
        Dim pixelColor As Color = Color.Empty
        Dim pnt_from As Point = New Point(0, 0)
        pnt_to = New Point(0, 0)
        x2_to = bmp.Width
        y2_to = bmp.Height
        bmp.Dispose()
        bmp = New Bitmap(y2_to, x2_to)
        gfx = Graphics.FromImage(bmp)
        If secondaryColor = Color.White Then
            gfx.Clear(Color.Black)
        Else
            gfx.Clear(Color.White)
        End If
        Dim x As Integer
        Dim y As Integer
        Dim x2 As Integer = x2_to - 1
        Dim y2 As Integer = y2_to - 1
        For x = 0 To x2
            For y = 0 To y2
                pnt_from.X = x
                pnt_from.Y = y
                pnt_to.X = y
                pnt_to.Y = x2_to - 1 - x
                pixelColor = bmp_temp.GetPixel(pnt_from.X, pnt_from.Y)
                bmp.SetPixel(pnt_to.X, pnt_to.Y, pixelColor)
            Next
        Next
        gfx.Dispose()
        bmp_temp.Dispose()
    End Sub

    Private Sub Rotate90(ByRef bmp As Bitmap)
        Dim bmp_temp As Bitmap = New Bitmap(bmp)
        Dim pnt_to As Point
        Dim gfx As Graphics
        Dim x2_to As Integer
        Dim y2_to As Integer
        Dim pixelColor As Color = Color.Empty
        Dim pnt_from As Point = New Point(0, 0)
        pnt_to = New Point(0, 0)
        x2_to = bmp.Width
        y2_to = bmp.Height
        bmp.Dispose()
        bmp = New Bitmap(y2_to, x2_to)
        gfx = Graphics.FromImage(bmp)
        If secondaryColor = Color.White Then
            gfx.Clear(Color.Black)
        Else
            gfx.Clear(Color.White)
        End If
        Dim x As Integer
        Dim y As Integer
        Dim x2 As Integer = x2_to - 1
        Dim y2 As Integer = y2_to - 1
        For x = 0 To x2
            For y = 0 To y2
                pnt_from.X = x
                pnt_from.Y = y
                ' The opposite quarter turn: (x,y) goes to (H-1-y, x), so the top-left pixel lands
                ' at the top-right.
                pnt_to.X = y2_to - 1 - y
                pnt_to.Y = x
                pixelColor = bmp_temp.GetPixel(pnt_from.X, pnt_from.Y)
                bmp.SetPixel(pnt_to.X, pnt_to.Y, pixelColor)
            Next
        Next
        gfx.Dispose()
        bmp_temp.Dispose()
    End Sub

    Private Sub RotateSplits()
        ' Mirroring reverses the sense of a rotation, so the X and Y mirrors turn the other way.
        ' The XY copy, flipped on both axes, is a half turn and turns the same way as the
        ' selection.
        Select Case currentSplit
            Case GlobalClass.SPLIT.NONE
            Case GlobalClass.SPLIT.X
                Rotate90(bmp_splitx)
            Case GlobalClass.SPLIT.Y
                Rotate90(bmp_splity)
            Case GlobalClass.SPLIT.XY
                Rotate90c(bmp_splitxy)
            Case GlobalClass.SPLIT.ALL
                Rotate90(bmp_splity)
                Rotate90(bmp_splitx)
                Rotate90c(bmp_splitxy)
        End Select
    End Sub


    Private Sub FlipHorizontal(ByRef bmp As Bitmap)
        If Not selectionAvailable Then
            Exit Sub
        End If
        ' The bitmap is redrawn in place, reading from this snapshot of its old pixels.
        Dim bmp_temp As Bitmap = New Bitmap(bmp)
        Dim gfx As Graphics = Graphics.FromImage(bmp)
        Dim x2_to As Integer = bmp.Width
        Dim y2_to As Integer = bmp.Height
        Dim pixelColor As Color = Color.Empty
        Dim pnt_from As Point = New Point(0, 0)
        Dim pnt_to As Point = New Point(0, 0)
        If secondaryColor = Color.White Then
            gfx.Clear(Color.Black)
        Else
            gfx.Clear(Color.White)
        End If
        Dim x As Integer
        Dim y As Integer
        Dim x2 As Integer = x2_to - 1
        Dim y2 As Integer = y2_to - 1
        For x = 0 To x2
            For y = 0 To y2
                pnt_from.X = x
                pnt_from.Y = y
                ' Mirrors columns: with width 5, column 0 goes to 4 and column 1 goes to 3.
                pnt_to.X = x2 - x
                pnt_to.Y = y
                pixelColor = bmp_temp.GetPixel(pnt_from.X, pnt_from.Y)
                bmp.SetPixel(pnt_to.X, pnt_to.Y, pixelColor)
            Next
        Next
        gfx.Dispose()
        bmp_temp.Dispose()
    End Sub

    Private Sub FlipVertical(ByRef bmp As Bitmap)
        If Not selectionAvailable Then
            Exit Sub
        End If
        Dim bmp_temp As Bitmap = New Bitmap(bmp)
        Dim gfx As Graphics = Graphics.FromImage(bmp)
        Dim x2_to As Integer = bmp.Width
        Dim y2_to As Integer = bmp.Height
        Dim pixelColor As Color = Color.Empty
        Dim pnt_from As Point = New Point(0, 0)
        Dim pnt_to As Point = New Point(0, 0)
        If secondaryColor = Color.White Then
            gfx.Clear(Color.Black)
        Else
            gfx.Clear(Color.White)
        End If
        Dim x As Integer
        Dim y As Integer
        Dim x2 As Integer = x2_to - 1
        Dim y2 As Integer = y2_to - 1
        For x = 0 To x2
            For y = 0 To y2
                pnt_from.X = x
                pnt_from.Y = y
                pnt_to.X = x
                ' Mirrors rows: with height 4, row 0 goes to 3.
                pnt_to.Y = y2 - y
                pixelColor = bmp_temp.GetPixel(pnt_from.X, pnt_from.Y)
                bmp.SetPixel(pnt_to.X, pnt_to.Y, pixelColor)
            Next
        Next
        gfx.Dispose()
        bmp_temp.Dispose()
    End Sub

    Public Sub SelectAll()
        pnt_begin.X = 0
        pnt_begin.Y = 0
        ' With pnt_run beyond pnt_begin on both axes, GetRelativePosition picks BOTTOMRIGHT, so
        ' the box is anchored at the origin.
        pnt_run.X = 511
        pnt_run.Y = 511
        ' The target is the PictureBox's far corner; EditSelectionbox then clamps it to the
        ' canvas.
        Dim pnt_temp As Point = New Point(pb_draw.Width - 1, pb_draw.Height - 1)
        ' Commits any existing selection first; the rest repeats FinishSelecting.
        RemoveSelectionBox()
        needsRectangle = True
        CreateSelectionbox(pnt_temp)
        CreateSelection()
        If CheckForValidSelection() Then
            SelectingDraw()
            CopyToSelection()
            CreateRectangle()
            CreateCover()
            CreateDumby()
        Else
            RemoveSelectionBox()
        End If
        CreateSaveStart()
    End Sub

    Public Sub CopySelectionToClipboard()
        If Not selectionAvailable Then
            Exit Sub
        End If
        ' The clipboard receives the opaque copy.
        needsRectangle = Not pasted
        Clipboard.SetImage(bmp_selection_copy)
    End Sub

    ''' <summary>
    ''' pasted is kept in wasPasted because RemoveSelectionBox clears it. Both flags are cleared
    ''' first so RemoveSelectionBox neither stamps the selection back nor records its own undo. Only
    ''' the source hole is then recorded: start and end are the same box, and a pasted selection
    ''' leaves no hole.
    ''' </summary>
    Public Sub CutSelectionToClipboard()
        Dim wasPasted As Boolean = pasted
        ' Does nothing while a drag is in progress or when there is no selection.
        If selectionAvailable And currentAction = GlobalClass.SELECTBOXACTION.NONE Then
            Clipboard.SetImage(bmp_selection_copy)
            selectionAvailable = False
            selectionNeedsSaved = False
            RemoveSelectionBox()
            If wasPasted Then
                needsRectangle = False
            Else
                needsRectangle = True
            End If
            runningSave = True
            selectionNeedsSaved = True
            CopyRectangleToRectangle(rect_saveStart, rect_saveEnd)
            CreateSaveBox()
            SaveUndo()
            ' The view is drawn with the hole, and the canvas receives the hole between the undo
            ' and redo snapshots.
            NonSelectingWithRectangleDraw()
            PermanentRectangleDraw()
            SaveRedo()
            runningSave = False
            selectionNeedsSaved = False
        End If
    End Sub

    Public Sub DeleteSelection()
        ' Same sequence as CutSelectionToClipboard, without touching the clipboard.
        Dim wasPasted As Boolean = pasted
        If selectionAvailable And currentAction = GlobalClass.SELECTBOXACTION.NONE Then
            selectionAvailable = False
            selectionNeedsSaved = False
            RemoveSelectionBox()
            If wasPasted Then
                needsRectangle = False
            Else
                needsRectangle = True
            End If
            runningSave = True
            selectionNeedsSaved = True
            CopyRectangleToRectangle(rect_saveStart, rect_saveEnd)
            CreateSaveBox()
            SaveUndo()
            NonSelectingWithRectangleDraw()
            PermanentRectangleDraw()
            SaveRedo()
            runningSave = False
            selectionNeedsSaved = False
        End If
    End Sub

    Public Sub PasteSelectionFromClipboard()
        If Not Clipboard.ContainsImage Then
            Exit Sub
        End If
        ' Commits any current selection first, so the paste's backdrop below includes it.
        RemoveSelectionBox()
        CopyClipboardToSelection()
        ' No hole is shown for a pasted image; selectionNeedsSaved ensures a later commit records
        ' undo and redo.
        needsRectangle = False
        FinishDraw()
        selectionNeedsSaved = True
        pasted = True
        ' Must follow RemoveSelectionBox so the snapshot reflects the just-committed canvas.
        CreateDumbyFromCanvas()
    End Sub

    ''' <summary>
    ''' Returns Object, as no type is declared. Negating Integer.MinValue overflows.
    ''' </summary>
    Private Function GetAbsValue(ByVal [int] As Integer)
        Dim retval As Integer = [int]
        If [int] < 0 Then
            retval *= -1
        End If
        Return retval
    End Function

    ''' <summary>
    ''' ByRef is needed because Point and Rectangle are structures, and a ByVal copy would leave the
    ''' caller's field unchanged.
    ''' </summary>
    Private Sub CopyPointToPoint(ByRef src As Point, ByRef dest As Point)
        dest.X = src.X
        dest.Y = src.Y
    End Sub

    Private Sub CopyRectangleToRectangle(ByRef rect1 As Rectangle, ByRef rect2 As Rectangle)
        rect2.X = rect1.X
        rect2.Y = rect1.Y
        rect2.Width = rect1.Width
        rect2.Height = rect1.Height
    End Sub

    Private Function GetRelativePosition() As GlobalClass.POSITION
        Dim position As GlobalClass.POSITION = GlobalClass.POSITION.TOPRIGHT
        ' Ties go to the left and top branches, so a run point level with the begin point counts
        ' as left or top.
        If pnt_run.X > pnt_begin.X Then
            If pnt_run.Y > pnt_begin.Y Then
                position = GlobalClass.POSITION.BOTTOMRIGHT
            Else
                position = GlobalClass.POSITION.TOPRIGHT
            End If
        Else
            If pnt_run.Y > pnt_begin.Y Then
                position = GlobalClass.POSITION.BOTTOMLEFT
            Else
                position = GlobalClass.POSITION.TOPLEFT
            End If
        End If
        Return position
    End Function

    Private Function GetRelativePositionOfPointFromPoint(ByRef pnt1 As Point, ByRef pnt2 As Point) As GlobalClass.POSITION
        Dim position As GlobalClass.POSITION = GlobalClass.POSITION.TOPRIGHT
        ' Same quadrant test for any pair: where pnt1 lies relative to pnt2.
        If pnt1.X > pnt2.X Then
            If pnt1.Y > pnt2.Y Then
                position = GlobalClass.POSITION.BOTTOMRIGHT
            Else
                position = GlobalClass.POSITION.TOPRIGHT
            End If
        Else
            If pnt1.Y > pnt2.Y Then
                position = GlobalClass.POSITION.BOTTOMLEFT
            Else
                position = GlobalClass.POSITION.TOPLEFT
            End If
        End If
        Return position
    End Function

    Private Sub CreateSelection(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        rect_selection.X = x
        rect_selection.Y = y
        rect_selection.Width = w
        rect_selection.Height = h
    End Sub

    Private Sub CreateSelectionbox(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        rect_selectionBox.X = x
        rect_selectionBox.Y = y
        rect_selectionBox.Width = w
        rect_selectionBox.Height = h
    End Sub


    Public Sub SplitX()
        If Not selectionAvailable Then
            Exit Sub
        End If
        currentSplit = GlobalClass.SPLIT.X
        bmp_splitx.Dispose()
        ' The copy comes from bmp_selection, so the transparency keying is already applied.
        bmp_splitx = New Bitmap(bmp_selection)
        FlipHorizontal(bmp_splitx)
        SplitDraw()
        selectionNeedsSaved = True
    End Sub

    Public Sub SplitY()
        If Not selectionAvailable Then
            Exit Sub
        End If
        currentSplit = GlobalClass.SPLIT.Y
        bmp_splity.Dispose()
        bmp_splity = New Bitmap(bmp_selection)
        FlipVertical(bmp_splity)
        SplitDraw()
        selectionNeedsSaved = True
    End Sub

    Public Sub SplitXY()
        If Not selectionAvailable Then
            Exit Sub
        End If
        currentSplit = GlobalClass.SPLIT.XY
        bmp_splitxy.Dispose()
        bmp_splitxy = New Bitmap(bmp_selection)
        FlipHorizontal(bmp_splitxy)
        FlipVertical(bmp_splitxy)
        SplitDraw()
        selectionNeedsSaved = True
    End Sub

    Public Sub SplitAll()
        If Not selectionAvailable Then
            Exit Sub
        End If
        ' Each call redraws and sets its own split before ALL replaces it.
        SplitX()
        SplitY()
        SplitXY()
        currentSplit = GlobalClass.SPLIT.ALL
        SplitDraw()
        selectionNeedsSaved = True
    End Sub

    Private Sub SplitXDraw()
        Dim rect_temp As Rectangle = New Rectangle(0, 0, bmp_splitx.Width, bmp_splitx.Height)
        ' Mirrors across the view's vertical centre. For a view 200 wide, a selection at X 30 with
        ' width 50 gives a split at 120, covering 120..169 for 30..79.
        rect_splitx.X = bmp_draw.Width - (rect_selection.X + rect_selection.Width)
        rect_splitx.Y = rect_selection.Y
        rect_splitx.Width = bmp_splitx.Width
        rect_splitx.Height = bmp_splitx.Height
        gfx_draw.DrawImage(bmp_splitx, rect_splitx, rect_temp, GraphicsUnit.Pixel)
    End Sub

    Private Sub SplitYDraw()
        Dim rect_temp As Rectangle = New Rectangle(0, 0, bmp_splity.Width, bmp_splity.Height)
        rect_splity.X = rect_selection.X
        ' Mirrors across the view's horizontal centre in the same way.
        rect_splity.Y = bmp_draw.Height - (rect_selection.Y + rect_selection.Height)
        rect_splity.Width = bmp_splity.Width
        rect_splity.Height = bmp_splity.Height
        gfx_draw.DrawImage(bmp_splity, rect_splity, rect_temp, GraphicsUnit.Pixel)
    End Sub

    Private Sub SplitXYDraw()
        Dim rect_temp As Rectangle = New Rectangle(0, 0, bmp_splitxy.Width, bmp_splitxy.Height)
        rect_splitxy.X = bmp_draw.Width - (rect_selection.X + rect_selection.Width)
        rect_splitxy.Y = bmp_draw.Height - (rect_selection.Y + rect_selection.Height)
        rect_splitxy.Width = bmp_splitxy.Width
        rect_splitxy.Height = bmp_splitxy.Height
        gfx_draw.DrawImage(bmp_splitxy, rect_splitxy, rect_temp, GraphicsUnit.Pixel)
    End Sub

    Private Sub SplitAllDraw()
        SplitXDraw()
        SplitYDraw()
        SplitXYDraw()
    End Sub

    Private Sub SplitXDraw(ByRef bmp As Bitmap)
        Dim rect_temp As Rectangle = New Rectangle(0, 0, bmp_splitx.Width, bmp_splitx.Height)
        ' Same mirrored position as the view version, shifted by offset_draw onto the target
        ' bitmap; the mirror axis is still the view's, not the canvas's.
        rect_splitx.X = bmp_draw.Width - (rect_selection.X + rect_selection.Width)
        rect_splitx.Y = rect_selection.Y
        rect_splitx.Width = bmp_splitx.Width
        rect_splitx.Height = bmp_splitx.Height
        Dim rect_canvas As Rectangle = New Rectangle(rect_splitx.X + offset_draw.X, rect_splitx.Y + offset_draw.Y, rect_splitx.Width, rect_splitx.Height)
        Dim gfx As Graphics = Graphics.FromImage(bmp)
        gfx.DrawImage(bmp_splitx, rect_canvas, rect_temp, GraphicsUnit.Pixel)
        gfx.Dispose()
    End Sub

    Private Sub SplitYDraw(ByRef bmp As Bitmap)
        Dim rect_temp As Rectangle = New Rectangle(0, 0, bmp_splity.Width, bmp_splity.Height)
        rect_splity.X = rect_selection.X
        rect_splity.Y = bmp_draw.Height - (rect_selection.Y + rect_selection.Height)
        rect_splity.Width = bmp_splity.Width
        rect_splity.Height = bmp_splity.Height
        Dim rect_canvas As Rectangle = New Rectangle(rect_splity.X + offset_draw.X, rect_splity.Y + offset_draw.Y, rect_splity.Width, rect_splity.Height)
        Dim gfx As Graphics = Graphics.FromImage(bmp)
        gfx.DrawImage(bmp_splity, rect_canvas, rect_temp, GraphicsUnit.Pixel)
        gfx.Dispose()
    End Sub

    Private Sub SplitXYDraw(ByRef bmp As Bitmap)
        Dim rect_temp As Rectangle = New Rectangle(0, 0, bmp_splitxy.Width, bmp_splitxy.Height)
        rect_splitxy.X = bmp_draw.Width - (rect_selection.X + rect_selection.Width)
        rect_splitxy.Y = bmp_draw.Height - (rect_selection.Y + rect_selection.Height)
        rect_splitxy.Width = bmp_splitxy.Width
        rect_splitxy.Height = bmp_splitxy.Height
        Dim rect_canvas As Rectangle = New Rectangle(rect_splitxy.X + offset_draw.X, rect_splitxy.Y + offset_draw.Y, rect_splitxy.Width, rect_splitxy.Height)
        Dim gfx As Graphics = Graphics.FromImage(bmp)
        gfx.DrawImage(bmp_splitxy, rect_canvas, rect_temp, GraphicsUnit.Pixel)
        gfx.Dispose()
    End Sub

    Private Sub SplitAllDraw(ByRef bmp As Bitmap)
        SplitXDraw(bmp)
        SplitYDraw(bmp)
        SplitXYDraw(bmp)
    End Sub

    Private Sub SplitDraw()
        ClearDraw()
        BackgroundDraw()
        RectangleDraw()
        Select Case currentSplit
            Case GlobalClass.SPLIT.X
                SplitXDraw()
            Case GlobalClass.SPLIT.Y
                SplitYDraw()
            Case GlobalClass.SPLIT.XY
                SplitXYDraw()
            Case GlobalClass.SPLIT.ALL
                SplitAllDraw()
        End Select
        SelectionDraw()
        SelectboxDraw()
        RefreshDraw()
    End Sub

    Private Sub MakeSelectionTransparent()
        bmp_selection_copy.Dispose()
        bmp_selection_copy = New Bitmap(bmp_selection)
        If transparent Then
            ' Keyed out only on bmp_selection; the copy made just before keeps every pixel opaque.
            bmp_selection.MakeTransparent(secondaryColor)
        End If
    End Sub


End Class
