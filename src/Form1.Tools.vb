' Drives the paint window. Form1_Load builds a 512 x 512 canvas bitmap and a view bitmap shown in
' pbDraw, creates the undo/redo store and the five tools over them, then checks the product key
' and limits the menus in the demo. Mouse events pass through the Run_*Procedure methods. These
' pick a colour by button side, push the current canvas, offset, colour, size and mode into the
' active tool, then call its click, drag, release, cancel or clear step. A press while the other
' button is already down cancels the tool and blocks the rest of that stroke through leftCancel or
' rightCancel. Button events change the shared current* fields that the settings methods read, and
' the file methods reset the project before a blank canvas is made or a file is loaded.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Load"
    ''' <summary>
    ''' Builds the view and the 512 x 512 canvas, sets the defaults the buttons show, creates the
    ''' tools, then checks the product key. Without a valid key the program stays in the demo.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        new_size = New Point(512, 512)
        new_backcolor = Color.White
        max_size = New Point(4096, 4096)
        ' The view bitmap matches the picture box size, not the canvas size. It shows only the
        ' part of the canvas that fits, and the canvas may be larger or smaller than the view.
        bmp_draw = New Bitmap(pbDraw.Width, pbDraw.Height)
        bmp_canvas = New Bitmap(new_size.X, new_size.Y)
        Dim g As Graphics = Graphics.FromImage(bmp_canvas)
        g.Clear(new_backcolor)
        g.Dispose()
        ' Only the top-left overlap is copied. For example, a 512 x 512 canvas into a 640 x 480
        ' view copies 512 x 480 pixels, and the rest of the view keeps whatever the new bitmap
        ' held.
        Run_CopyBitmapToBitmap(bmp_canvas, bmp_draw)
        pbDraw.Image = bmp_draw
        mouse = New Mouse(pbDraw)
        ' The undo/redo store is built on the same picture box and view bitmap as the tools, so
        ' every tool constructed below shares it and records into one history.
        ur_draw = New UndoRedo(pbDraw, bmp_draw)

        ' These defaults must be set before the Load_Setup* calls, because the pencil, brush and
        ' shapebox constructors take currentLeftColor and currentLinesize as they stand at that
        ' moment.
        currentLeftColor = Color.Black
        currentRightColor = Color.White
        currentLinesize = 1
        currentMode = GlobalClass.MMODE.QUAD
        currentTool = GlobalClass.TOOL.PENCIL
        currentShapeboxShape = GlobalClass.SHAPE.TRIANGLE
        currentBrushType = GlobalClass.BRUSHTYPE.SQUARE

        ' One Save As entry per format in GlobalClass.EXTENSION order, since FilterIndex is stored
        ' as savedExt.
        fileFilter = "BMP (*.bmp)|*.bmp|JPG (*.jpg)|*.jpg|GIF (*.gif)|*.gif|TIF (*.tif)|*.tif|PNG (*.png)|*.png"
        ' This is a single combined entry listing all five extensions, apart from the per-format
        ' Save As list above.
        fileFilterAll = "Images (*.bmp;*.jpg;*.gif;*.tif;*.png)|*.bmp;*.jpg;*.gif;*.tif;*.png"
        lastOpenedDirectory = SympleArt_Fold
        lastSavedDirectory = SympleArt_Fold

        Load_SetupPictureBoxes()
        Load_SetupButtons()
        Load_SetupPencil()
        Load_SetupBrush()
        Load_SetupSelectbox()
        Load_SetupShapebox()
        Load_SetupEyedropper()
        ' Runs only after every tool exists, since each settings method calls into its tool. It
        ' hands all of them the canvas, draw_offset and the current colours, size and mode.
        Run_ToolSettings()

        ' If a key file is present, its key is loaded. Otherwise the user is asked for one. Either
        ' way the key is then validated.
        If IO.File.Exists(SympleArt_Full) Then
            LoadFile_ProductKey()
        Else
            Get_User_ProductKey()
        End If
        Validate_ProductKey()
        If SympleArt_Valid Then
            ' Only a valid key is written back and clears the demo flag. With an invalid key,
            ' SympleArt_Demo keeps whatever value it already had.
            SaveFile_ProductKey()
            SympleArt_Demo = False
        End If
        isDemo = SympleArt_Demo
        If isDemo Then
            ' Runs once at load. The menu items disabled here are not re-enabled anywhere in this
            ' code.
            Run_DemoParameters()
        End If

        SplashScreen1.Close()
    End Sub
    Private Sub Load_SetupPencil()
        ' Only the pencil and shapebox receive bmp_canvas at construction. The brush, selectbox
        ' and eyedropper first see the canvas through the Run_*Settings calls.
        tool_pencil = New Pencil(pbDraw, bmp_draw, bmp_canvas, ur_draw, currentLeftColor, currentLinesize)
    End Sub
    Private Sub Load_SetupBrush()
        tool_brush = New Brush(pbDraw, bmp_draw, ur_draw, currentLeftColor, currentLinesize)
    End Sub
    Private Sub Load_SetupSelectbox()
        tool_selectbox = New Selectbox(pbDraw, bmp_draw, ur_draw)
    End Sub
    Private Sub Load_SetupShapebox()
        ' The last argument is a fixed white colour, separate from currentRightColor.
        tool_shapebox = New Shapebox(pbDraw, bmp_draw, bmp_canvas, ur_draw, currentLeftColor, currentLinesize, Color.White)
    End Sub
    Private Sub Load_SetupEyedropper()
        tool_eyedropper = New Eyedropper(pbDraw, bmp_draw)
    End Sub
#End Region


#Region "Runtime"
    Private Sub Run_DemoMessage()
        MsgBox("Demo")
    End Sub
    ''' <summary>
    ''' Disables the clipboard, select-all, selection transparency and open menu items. The open
    ''' item's caption is also relabelled so the user sees why it is disabled.
    ''' </summary>
    Private Sub Run_DemoParameters()
        mnuOptionsSelectionTransparency.Enabled = False
        mnuEditCopy.Enabled = False
        mnuEditCut.Enabled = False
        mnuEditDelete.Enabled = False
        mnuEditPaste.Enabled = False
        mnuEditSelectAll.Enabled = False
        mnuFileOpen.Enabled = False
        mnuFileOpen.Text = "Open (Not Available In DEMO)"
    End Sub
    Private Sub Run_SwitchCursorToDefault()
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Simple draw starts a left-button stroke without any button held. Orientation is forced to
    ''' LEFT so the settings methods pick the left colour, and the guard keeps a second call from
    ''' starting another stroke.
    ''' </summary>
    Private Sub Run_TurnSimpleDrawActiveOn()
        If Not simpleDrawActive Then
            currentOrientation = GlobalClass.ORIENTATION.LEFT
            Run_LeftClickToolProcedure()
            simpleDrawActive = True
        End If
    End Sub
    ''' <summary>
    ''' Ends the simple-draw stroke through the same release path as a real left release, so line
    ''' and shape tools finish as they would after a normal drag.
    ''' </summary>
    Private Sub Run_TurnSimpleDrawActiveOff()
        If simpleDrawActive Then
            currentOrientation = GlobalClass.ORIENTATION.LEFT
            Run_LeftToolReleaseProcedure()
            simpleDrawActive = False
        End If
    End Sub
#Region "Boundary"
    Private Sub Run_BoundaryProcedure()
        ' Ask_IsCursorWithinboundary also sets currentBoundary as a side effect, and
        ' Run_WithinBoundaryProcedure reads it right after.
        If Ask_IsCursorWithinboundary() Then
            Run_WithinBoundaryProcedure()
        Else
            Run_NotWithinBoundaryProcedure()
        End If
    End Sub
    Private Sub Run_WithinBoundaryProcedure()
        ' Only the selection box boundary changes the cursor, to the move cursor. Any other
        ' boundary value leaves the cursor as it was.
        Select Case currentBoundary
            Case GlobalClass.BOUNDARY.SELECTBOX
                Cursor = Cursors.SizeAll
        End Select
    End Sub
    Private Sub Run_NotWithinBoundaryProcedure()
        ' With the eyedropper, or any tool not listed, the cursor is left as it was when the
        ' pointer leaves a boundary.
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Cursor = Cursors.Default
            Case GlobalClass.TOOL.BRUSH
                Cursor = Cursors.Default
            Case GlobalClass.TOOL.SELECTBOX
                Cursor = Cursors.Default
            Case GlobalClass.TOOL.SHAPEBOX
                Cursor = Cursors.Default
        End Select
    End Sub
#End Region
#Region "Load Settings"
    Private Sub Run_ToolSettings()
        Run_PencilSettings()
        Run_BrushSettings()
        Run_SelectboxSettings()
        Run_ShapeboxSettings()
        Run_EyedropperSettings()
        Run_URSettings()
    End Sub
    Private Sub Run_PencilSettings()
        ' The colour follows the button side. With currentOrientation at RIGHT the right colour is
        ' used, and otherwise the left. The caller must set the orientation before this runs.
        Dim color As Color = currentLeftColor
        If currentOrientation = GlobalClass.ORIENTATION.RIGHT Then
            color = currentRightColor
        End If
        tool_pencil.Set_pencil_settings(bmp_canvas, draw_offset, color, currentLinesize, currentMode)
    End Sub
    Private Sub Run_BrushSettings()
        Dim color As Color = currentLeftColor
        If currentOrientation = GlobalClass.ORIENTATION.RIGHT Then
            color = currentRightColor
        End If
        tool_brush.Settings(bmp_canvas, draw_offset, color, currentLinesize, currentBrushType, currentMode)
    End Sub
    Private Sub Run_SelectboxSettings()
        ' The selectbox always gets the right colour, whichever button is used, together with the
        ' transparency flag.
        tool_selectbox.Settings(bmp_canvas, draw_offset, currentRightColor, transparent)
    End Sub
    Private Sub Run_ShapeboxSettings()
        Dim color As Color = currentLeftColor
        If currentOrientation = GlobalClass.ORIENTATION.RIGHT Then
            color = currentRightColor
        End If
        tool_shapebox.Set_shapebox_settings(bmp_canvas, draw_offset, color, currentLinesize, currentShapeboxShape, currentMode)
    End Sub
    Private Sub Run_EyedropperSettings()
        tool_eyedropper.Settings()
    End Sub
    Private Sub Run_URSettings()
        ' Keeps the undo store in step with the current canvas and scroll offset, so its snapshots
        ' cover the same area the tools draw to.
        ur_draw.Settings(bmp_canvas, draw_offset)
    End Sub
#End Region
    Private Sub Run_LeftMouseBtnClickProcedure()
        ' A left press counts only while the right button is up. If the right button is already
        ' down, the running tool is cancelled and rightCancel suppresses the rest of the right
        ' stroke. left_down is not set in that case, so the left drag and release that follow do
        ' nothing either.
        If Not mouse.Get_right_down Then
            mouse.Set_left_down(True)
            currentOrientation = GlobalClass.ORIENTATION.LEFT
            Run_LeftClickToolProcedure()
        Else
            Run_ToolCancelProcedure()
            ' Example: right down starts a pencil line, then left down cancels it. Right drags are
            ' then ignored, because Run_RightMouseBtnDragProcedure checks rightCancel. Right
            ' release skips the tool release and clears the flag.
            rightCancel = True
        End If
    End Sub
    Private Sub Run_RightMouseBtnClickProcedure()
        If Not mouse.Get_left_down Then
            mouse.Set_right_down(True)
            currentOrientation = GlobalClass.ORIENTATION.RIGHT
            Run_RightClickToolProcedure()
        Else
            ' This mirrors the left case: a right press while the left button is held cancels the
            ' tool and blocks the remaining left drag and release.
            Run_ToolCancelProcedure()
            leftCancel = True
        End If
    End Sub
    Private Sub Run_SimpleDrawLeftMouseBtnClickProcedure()
        ' In simple-draw mode a left click only ends a running stroke. Starting one happens on
        ' left release.
        Run_TurnSimpleDrawActiveOff()
    End Sub
    Private Sub Run_SimpleDrawRightMouseBtnClickProcedure()
        ' A right click toggles simple draw. When it starts, it begins a left-orientation stroke
        ' at the current cursor position.
        If simpleDrawActive Then
            Run_TurnSimpleDrawActiveOff()
        Else
            Run_TurnSimpleDrawActiveOn()
        End If
    End Sub
    Private Sub Run_LeftClickToolProcedure()
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilClickProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushClickProcedure()
            Case GlobalClass.TOOL.SELECTBOX
                Run_SelectboxClickProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxClickProcedure()
            Case GlobalClass.TOOL.EYEDROPPER
                Run_EyedropperClickProcedure()
        End Select
    End Sub
    Private Sub Run_RightClickToolProcedure()
        ' SELECTBOX has no right-button case, so with the select box active a right press, drag or
        ' release does nothing to the tool.
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilClickProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushClickProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxClickProcedure()
            Case GlobalClass.TOOL.EYEDROPPER
                Run_EyedropperClickProcedure()
        End Select
    End Sub
    Private Sub Run_PencilClickProcedure()
        ' Settings are pushed just before the click, so the colour, size, mode and canvas in force
        ' at press time apply to the stroke that follows.
        Run_PencilSettings()
        tool_pencil.ClickProcedure(mouse.Get_cursor_position)
        ' Any pencil, brush or selection action marks the project as changed. FileNew and FileOpen
        ' rely on this to ask about saving.
        drawn = True
    End Sub
    Private Sub Run_BrushClickProcedure()
        Run_BrushSettings()
        tool_brush.ClickProcedure(mouse.Get_cursor_position)
        drawn = True
    End Sub
    Private Sub Run_SelectboxClickProcedure()
        Run_SelectboxSettings()
        tool_selectbox.Begin(mouse.Get_cursor_position)
        ' The press point is stored in pnt_end. A release with no drag in between then finishes
        ' the box at the same point it started.
        CopyPointToPoint(mouse.Get_cursor_position, pnt_end)
    End Sub
    Private Sub Run_ShapeboxClickProcedure()
        Run_ShapeboxSettings()
        tool_shapebox._Start(mouse.Get_cursor_position)
        ' pnt_end is kept up to date on press and on every drag, and Run_ShapeboxReleaseProcedure
        ' passes it to _Stop instead of reading the cursor again.
        CopyPointToPoint(mouse.Get_cursor_position, pnt_end)
    End Sub
    Private Sub Run_EyedropperClickProcedure()
        Run_EyedropperSettings()
        Dim col As Color
        col = tool_eyedropper.ClickProcedure(mouse.Get_cursor_position)
        ' The picked colour goes to the side of the button that clicked: left becomes the left
        ' colour and right the right colour. The colour buttons are updated through Set_LeftColor
        ' and Set_RightColor.
        Select Case currentOrientation
            Case GlobalClass.ORIENTATION.LEFT
                Set_LeftColor(col)
            Case GlobalClass.ORIENTATION.RIGHT
                Set_RightColor(col)
        End Select
    End Sub
    Private Sub Run_SimpleDrawMouseDragProcedure()
        ' Mouse moves extend the simple-draw stroke only while it is active, and always with the
        ' left orientation.
        If simpleDrawActive Then
            currentOrientation = GlobalClass.ORIENTATION.LEFT
            Run_LeftDragToolProcedure()
        End If
    End Sub
    Private Sub Run_LeftMouseBtnDragProcedure()
        ' Drags are ignored once the stroke was cancelled by a press of the other button.
        ' leftCancel is cleared only on left release.
        If mouse.Get_left_down And Not leftCancel Then
            Run_LeftDragToolProcedure()
        End If
    End Sub
    Private Sub Run_RightMouseBtnDragProcedure()
        If mouse.Get_right_down And Not rightCancel Then
            Run_RightDragToolProcedure()
        End If
    End Sub
    Private Sub Run_LeftDragToolProcedure()
        ' The eyedropper has no drag step, so dragging with it does nothing after the first click.
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilDragProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushDragProcedure()
            Case GlobalClass.TOOL.SELECTBOX
                Run_SelectboxDragProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxDragProcedure()
        End Select
    End Sub
    Private Sub Run_RightDragToolProcedure()
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilDragProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushDragProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxDragProcedure()
        End Select
    End Sub
    Private Sub Run_PencilDragProcedure()
        ' Each drag step draws the segment from the mouse's offset position to its current
        ' position. The colour and size come from the settings pushed at click time, because
        ' nothing here refreshes them.
        Dim line As New Line(mouse.Get_offset_position, mouse.Get_cursor_position)
        tool_pencil.DragProcedure(line)
        drawn = True
    End Sub
    Private Sub Run_BrushDragProcedure()
        Dim line As New Line(mouse.Get_offset_position, mouse.Get_cursor_position)
        tool_brush.DragProcedure(line)
        drawn = True
    End Sub
    Private Sub Run_SelectboxDragProcedure()
        ' Unlike pencil and brush, the selectbox and shapebox take only the current point on each
        ' drag and keep their own start point from the click.
        tool_selectbox.Run(mouse.Get_cursor_position)
        CopyPointToPoint(mouse.Get_cursor_position, pnt_end)
        drawn = True
    End Sub
    Private Sub Run_ShapeboxDragProcedure()
        tool_shapebox._Run(mouse.Get_cursor_position)
        ' No drawn flag is set here. A shape counts as drawn only once it is released.
        CopyPointToPoint(mouse.Get_cursor_position, pnt_end)
    End Sub
    Private Sub Run_SimpleDrawLeftMouseBtnReleaseProcedure()
        Run_TurnSimpleDrawActiveOn()
    End Sub
    Private Sub Run_SimpleDrawRightMouseBtnReleaseProcedure()
        '//do nothing
    End Sub
    Private Sub Run_LeftMouseBtnReleaseProcedure()
        ' The tool is released only if the left button was really registered as down and the
        ' stroke was not cancelled. The cancel flag is cleared on every left release, so the next
        ' press starts clean.
        If mouse.Get_left_down Then
            mouse.Set_left_down(False)
            If leftCancel = False Then
                Run_LeftToolReleaseProcedure()
            End If
        End If
        leftCancel = False
    End Sub
    Private Sub Run_RightMouseBtnReleaseProcedure()
        ' This mirrors the left release, guarded by right_down and cleared through rightCancel.
        If mouse.Get_right_down Then
            mouse.Set_right_down(False)
            If rightCancel = False Then
                Run_RightToolReleaseProcedure()
            End If
        End If
        rightCancel = False
    End Sub
    Private Sub Run_LeftToolReleaseProcedure()
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilReleaseProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushReleaseProcedure()
            Case GlobalClass.TOOL.SELECTBOX
                Run_SelectboxReleaseProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxReleaseProcedure()
        End Select
    End Sub
    Private Sub Run_RightToolReleaseProcedure()
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilReleaseProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushReleaseProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxReleaseProcedure()
        End Select
    End Sub
    Private Sub Run_PencilReleaseProcedure()
        tool_pencil.ReleaseProcedure()
    End Sub
    Private Sub Run_BrushReleaseProcedure()
        tool_brush.ReleaseProcedure()
    End Sub
    Private Sub Run_SelectboxReleaseProcedure()
        ' The selection is finished at the last point recorded on press or drag, not at the cursor
        ' position at release time.
        tool_selectbox.Finish(pnt_end)
        drawn = True
    End Sub
    Private Sub Run_ShapeboxReleaseProcedure()
        tool_shapebox._Stop(pnt_end)
        drawn = True
    End Sub
    Private Sub Run_ToolClearProcedure()
        ' Only the selectbox has something to clear: the pencil, brush and shapebox handlers are
        ' empty, and the eyedropper has no case.
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilClearProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushClearProcedure()
            Case GlobalClass.TOOL.SELECTBOX
                Run_SelectboxClearProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxClearProcedure()
        End Select
    End Sub
    Private Sub Run_PencilClearProcedure()
        '//do nothing
    End Sub
    Private Sub Run_BrushClearProcedure()
        '//do nothing
    End Sub
    Private Sub Run_SelectboxClearProcedure()
        ' Takes the selection box off the view. This runs on every tool change while the selectbox
        ' is active and on every project reset.
        tool_selectbox.RemoveSelectionBox()
    End Sub
    Private Sub Run_ShapeboxClearProcedure()
        '//do nothing
    End Sub
    Private Sub Run_ToolSwitchFromProcedure()
        ' This runs while currentTool still holds the old tool, before Run_ToolChangeEvent assigns
        ' the new one.
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilToolSwitchFromProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushToolSwitchFromProcedure()
            Case GlobalClass.TOOL.SELECTBOX
                Run_SelectboxToolSwitchFromProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxToolSwitchFromProcedure()
            Case GlobalClass.TOOL.EYEDROPPER
                Run_EyedropperToolSwitchFromProcedure()
        End Select
    End Sub
    Private Sub Run_ToolSwitchToProcedure()
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilToolSwitchToProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushToolSwitchToProcedure()
            Case GlobalClass.TOOL.SELECTBOX
                Run_SelectboxToolSwitchToProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxToolSwitchToProcedure()
            Case GlobalClass.TOOL.EYEDROPPER
                Run_EyedropperToolSwitchToProcedure()
        End Select
    End Sub
    Private Sub Run_PencilToolSwitchFromProcedure()
        '//do nothing
    End Sub
    Private Sub Run_PencilToolSwitchToProcedure()
        lblTool.Text = "Pencil"
        mnuOptionsSimpleDraw.Enabled = True
        ' Pencil and brush allow simple draw. The mode follows the menu check, so a choice made
        ' earlier comes back when switching to either of them.
        simpleDraw = mnuOptionsSimpleDraw.Checked
    End Sub
    Private Sub Run_BrushToolSwitchFromProcedure()
        Run_BrushOptionsHide()
    End Sub
    Private Sub Run_BrushToolSwitchToProcedure()
        Run_BrushOptionsShow()
        lblTool.Text = "Brush"
        mnuOptionsSimpleDraw.Enabled = True
        simpleDraw = mnuOptionsSimpleDraw.Checked
    End Sub
    Private Sub Run_SelectboxToolSwitchFromProcedure()
        Run_SelectboxOptionsHide()
    End Sub
    Private Sub Run_SelectboxToolSwitchToProcedure()
        Run_SelectboxOptionsShow()
        lblTool.Text = "Select"
        mnuOptionsSimpleDraw.Enabled = False
        ' Select, shapes and eyedropper turn simple draw off and disable its menu item. The menu
        ' check itself is kept for the next pencil or brush switch.
        simpleDraw = False
    End Sub
    Private Sub Run_ShapeboxToolSwitchFromProcedure()
        Run_ShapeboxOptionsHide()
    End Sub
    Private Sub Run_ShapeboxToolSwitchToProcedure()
        Run_ShapeboxOptionsShow()
        lblTool.Text = "Shapes"
        mnuOptionsSimpleDraw.Enabled = False
        simpleDraw = False
    End Sub
    Private Sub Run_EyedropperToolSwitchFromProcedure()
        '//do nothing
    End Sub
    Private Sub Run_EyedropperToolSwitchToProcedure()
        lblTool.Text = "Eyedropper"
        mnuOptionsSimpleDraw.Enabled = False
        simpleDraw = False
    End Sub
    Private Sub Run_ToolCancelProcedure()
        ' The eyedropper has no cancel step, so a press of the other button while it is active
        ' cancels nothing. The matching cancel flag is still set by the caller.
        Select Case currentTool
            Case GlobalClass.TOOL.PENCIL
                Run_PencilToolCancelProcedure()
            Case GlobalClass.TOOL.BRUSH
                Run_BrushToolCancelProcedure()
            Case GlobalClass.TOOL.SELECTBOX
                Run_SelectboxToolCancelProcedure()
            Case GlobalClass.TOOL.SHAPEBOX
                Run_ShapeboxToolCancelProcedure()
        End Select
    End Sub
    Private Sub Run_PencilToolCancelProcedure()
        tool_pencil.Cancel()
    End Sub
    Private Sub Run_BrushToolCancelProcedure()
        tool_brush.Cancel()
    End Sub
    Private Sub Run_SelectboxToolCancelProcedure()
        tool_selectbox.Cancel()
    End Sub
    Private Sub Run_ShapeboxToolCancelProcedure()
        tool_shapebox.Cancel()
    End Sub
#Region "buttonclick"
    ''' <summary>
    ''' LEFT sets the left colour and RIGHT the right. Cancelling the dialog leaves both colours
    ''' unchanged.
    ''' </summary>
    Public Sub Run_ColorChangeEvent(ByVal value As Integer)
        ' FormClick closes the line-size picker before the colour dialog opens.
        FormClick()
        Dim cd As New ColorDialog
        Dim newColor As New Color
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            newColor = cd.Color
        Else
            Exit Sub
        End If
        Select Case value
            Case GlobalClass.ORIENTATION.LEFT
                Set_LeftColor(newColor)
            Case GlobalClass.ORIENTATION.RIGHT
                Set_RightColor(newColor)
        End Select
    End Sub
    ''' <summary>
    ''' In the demo, picking any mode other than QUAD presses the quad button back and shows the
    ''' demo message. currentMode and lblMode are left unchanged in the demo.
    ''' </summary>
    Public Sub Run_ModeChangeEvent(ByVal value As Integer)
        FormClick()
        If isDemo = True Then
            If value <> GlobalClass.MMODE.QUAD Then
                ' In the demo, any mode other than QUAD pushes the quad button back down so the
                ' toolbar keeps showing the only allowed mode.
                btn_modeQuad.PressButton()
                Run_DemoMessage()
            End If
        Else
            If value = GlobalClass.MMODE.FREE Then
                lblMode.Text = "Free Mode"
            ElseIf value = GlobalClass.MMODE.VERT Then
                lblMode.Text = "Mode Mirror Vertical"
            ElseIf value = GlobalClass.MMODE.HORI Then
                lblMode.Text = "Mode Mirror Horizontal"
            ElseIf value = GlobalClass.MMODE.QUAD Then
                lblMode.Text = "Mode Mirror Quad"
            End If
            ' The new mode takes effect at the next press, when the settings methods pass
            ' currentMode to the tool.
            currentMode = value
        End If
    End Sub
    Public Sub Run_ToolChangeEvent(ByVal value As Integer)
        FormClick()
        'switch from
        Run_ToolSwitchFromProcedure()
        Run_ToolClearProcedure()
        'switch to
        currentTool = value
        Run_ToolSwitchToProcedure()
    End Sub
    Public Sub Run_LinesizeClickEvent(ByVal value As Integer)
        FormClick()
        ' Zero hides the size picker and any other value shows it. The button's pressed look
        ' follows the same test.
        If value <> 0 Then
            Run_LinesizeShow()
        Else
            Run_LinesizeHide()
        End If
        btn_linesize.Set_Pressed(value <> 0)
    End Sub
    Public Sub Run_LinesizeChangeEvent(ByVal value As Integer)
        Dim imageIndex As Integer = 0
        ' Sizes 1, 3, 5 and 7 map to button images 0 to 3. Any other size keeps image 0 but is
        ' still stored as currentLinesize.
        Select Case value
            Case 1
                imageIndex = 0
            Case 3
                imageIndex = 1
            Case 5
                imageIndex = 2
            Case 7
                imageIndex = 3
        End Select
        btn_linesize.Set_X(imageIndex)
        btn_linesize.Set_Pressed(False)
        currentLinesize = value
        Run_LinesizeHide()
    End Sub
    Public Sub Run_ShapeboxShapeChangeEvent(ByVal value As Integer)
        FormClick()
        ' The shape value is used directly as the image index of the shapebox button, so the shape
        ' order and the button image order must match.
        btn_toolShapebox.Set_X(value)
        currentShapeboxShape = value
    End Sub
    ''' <summary>
    ''' ROTATE90 and any value that is no command match no case and do nothing.
    ''' </summary>
    Public Sub Run_SelectboxCommandEvent(ByVal value As Integer)
        FormClick()
        Select Case value
            Case GlobalClass.SELECTBOXCOMMAND.FLIPVERT
                tool_selectbox.FlipVertical()
            Case GlobalClass.SELECTBOXCOMMAND.FLIPHORI
                tool_selectbox.FlipHorizontal()
            Case GlobalClass.SELECTBOXCOMMAND.ROTATE90C
                tool_selectbox.Rotate90c()
            Case GlobalClass.SELECTBOXCOMMAND.SPLITY
                tool_selectbox.SplitY()
            Case GlobalClass.SELECTBOXCOMMAND.SPLITX
                tool_selectbox.SplitX()
            Case GlobalClass.SELECTBOXCOMMAND.SPLITXY
                tool_selectbox.SplitXY()
            Case GlobalClass.SELECTBOXCOMMAND.SPLITALL
                tool_selectbox.SplitAll()
        End Select
    End Sub
    Public Sub Run_BrushChangeEvent(ByVal value As Integer)
        FormClick()
        ' Read at the next brush press through Run_BrushSettings. A stroke already under way keeps
        ' its type.
        currentBrushType = value
    End Sub
#End Region
    Private Sub Run_LinesizeHide()
        pbLinesizeSelection1.Hide()
        pbLinesizeSelection3.Hide()
        pbLinesizeSelection5.Hide()
        pbLinesizeSelection7.Hide()
    End Sub
    Private Sub Run_LinesizeShow()
        pbLinesizeSelection1.Show()
        pbLinesizeSelection3.Show()
        pbLinesizeSelection5.Show()
        pbLinesizeSelection7.Show()
    End Sub
    Private Sub Run_ShapeboxOptionsHide()
        pbOptionShapeboxTriangle.Hide()
        pbOptionShapeboxRectangle.Hide()
        pbOptionShapeboxDiamond.Hide()
        pbOptionShapeboxLine.Hide()
        pbOptionShapeboxCircle.Hide()
        pbOptionShapeboxStar.Hide()
    End Sub
    Private Sub Run_ShapeboxOptionsShow()
        pbOptionShapeboxTriangle.Show()
        pbOptionShapeboxRectangle.Show()
        pbOptionShapeboxDiamond.Show()
        pbOptionShapeboxLine.Show()
        pbOptionShapeboxCircle.Show()
        pbOptionShapeboxStar.Show()
    End Sub
    Private Sub Run_BrushOptionsHide()
        pbOptionBrushSquare.Hide()
        pbOptionBrushCircle.Hide()
        pbOptionBrushChalkVert.Hide()
        pbOptionBrushChalkHori.Hide()
    End Sub
    Private Sub Run_BrushOptionsShow()
        pbOptionBrushSquare.Show()
        pbOptionBrushCircle.Show()
        pbOptionBrushChalkVert.Show()
        pbOptionBrushChalkHori.Show()
    End Sub
    Private Sub Run_SelectboxOptionsHide()
        pbOptionSelectboxFlipVert.Hide()
        pbOptionSelectboxFlipHori.Hide()
        pbOptionSelectboxRotate90c.Hide()
        pbOptionSelectboxSplitY.Hide()
        pbOptionSelectboxSplitX.Hide()
        pbOptionSelectboxSplitXY.Hide()
        pbOptionSelectboxSplitAll.Hide()
    End Sub
    Private Sub Run_SelectboxOptionsShow()
        pbOptionSelectboxFlipVert.Show()
        pbOptionSelectboxFlipHori.Show()
        pbOptionSelectboxRotate90c.Show()
        pbOptionSelectboxSplitY.Show()
        pbOptionSelectboxSplitX.Show()
        pbOptionSelectboxSplitXY.Show()
        pbOptionSelectboxSplitAll.Show()
    End Sub
    Private Sub Run_CopyBitmapToBitmap(ByRef bmp_src As Bitmap, ByRef bmp_dest As Bitmap)
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim gr_dest As Graphics = Graphics.FromImage(bmp_dest)
        ' The copy size is the smaller width and the smaller height of the two bitmaps. Both
        ' rectangles start at 0, 0, so this never scales or shifts the image.
        If bmp_src.Width < bmp_dest.Width Then
            x = bmp_src.Width
        Else
            x = bmp_dest.Width
        End If
        If bmp_src.Height < bmp_dest.Height Then
            y = bmp_src.Height
        Else
            y = bmp_dest.Height
        End If
        Dim rect_src As New Rectangle(0, 0, x, y)
        Dim rect_dest As New Rectangle(0, 0, x, y)
        gr_dest.DrawImage(bmp_src, rect_dest, rect_src, GraphicsUnit.Pixel)
        gr_dest.Dispose()
    End Sub
    ''' <summary>
    ''' This overload copies between the given rectangles. If they differ in size, DrawImage scales
    ''' the source to fit the destination.
    ''' </summary>
    Private Sub Run_CopyBitmapToBitmap(ByRef bmp_src As Bitmap, ByRef bmp_dest As Bitmap, ByVal rect_src As Rectangle, ByVal rect_dest As Rectangle)
        Dim g As Graphics = Graphics.FromImage(bmp_dest)
        g.DrawImage(bmp_src, rect_dest, rect_src, GraphicsUnit.Pixel)
        g.Dispose()
    End Sub
    Private Sub Run_CreateBlankCanvas()
        ' The project is reset before the dialog, so the old selection and undo history are gone
        ' even before the new size and colour are chosen.
        Run_ResetProject()
        NewProject.ShowDialog()
        ' The old canvas is disposed and replaced. The tools keep the old reference until
        ' Run_ToolSettings at the end hands them the new bitmap.
        bmp_canvas.Dispose()
        bmp_canvas = New Bitmap(new_size.X, new_size.Y)
        Dim g As Graphics = Graphics.FromImage(bmp_canvas)
        g.Clear(new_backcolor)
        g.Dispose()
        Run_CopyBitmapToBitmap(bmp_canvas, bmp_draw)
        pbDraw.Image = bmp_draw
        ' A scrollbar is enabled only when the canvas is larger than the view in that direction.
        ' Its range covers exactly the pixels that do not fit.
        Dim x_change As Integer = bmp_canvas.Width - bmp_draw.Width
        If x_change > 0 Then
            hsbCanvas.Enabled = True
            ' A scrollbar's highest reachable Value is Maximum - LargeChange + 1, so adding
            ' LargeChange - 1 lets Value reach x_change exactly. For example, with a 1024 wide
            ' canvas and a 640 wide view, x_change is 384. With LargeChange 10, Maximum is 393 and
            ' the top value is 384.
            hsbCanvas.Maximum = x_change + hsbCanvas.LargeChange - 1
        Else
            hsbCanvas.Enabled = False
        End If
        Dim y_change As Integer = bmp_canvas.Height - bmp_draw.Height
        If y_change > 0 Then
            vsbCanvas.Enabled = True
            vsbCanvas.Maximum = y_change + vsbCanvas.LargeChange - 1
        Else
            vsbCanvas.Enabled = False
        End If
        ' Both scroll positions are set back to the top-left, matching the zero draw_offset set by
        ' Run_ResetProject.
        vsbCanvas.Value = 0
        hsbCanvas.Value = 0
        vsbCanvas.Refresh()
        hsbCanvas.Refresh()
        Run_ToolSettings()
    End Sub
    Private Sub Run_ResetProject()
        Run_ToolClearProcedure()
        ' Undo history, saved state, file name, scroll offset and the drawn flag are all cleared.
        ' The next save therefore has no file to reuse, and FileNew or FileOpen will not ask to
        ' save until something is drawn again.
        ur_draw.Reset()
        isSaved = False
        savedFile = String.Empty
        draw_offset.X = 0
        draw_offset.Y = 0
        drawn = False
    End Sub
    Private Sub Run_ToolSwitchSelectbox()
        btn_toolSelectbox.ManualPress()
    End Sub
#End Region


#Region "Procedures"
    Private Sub FormClick()
        ' Any button click first closes the line-size picker and unpresses its button. That way
        ' the picker never stays open over another action.
        btn_linesize.Set_Pressed(False)
        Run_LinesizeHide()
    End Sub
    ''' <summary>
    ''' pnt2 is passed ByRef. Point is a structure, so this is what lets the caller's own field,
    ''' such as pnt_end, receive the copied coordinates.
    ''' </summary>
    Public Sub CopyPointToPoint(ByRef pnt1 As Point, ByRef pnt2 As Point)
        pnt2.X = pnt1.X
        pnt2.Y = pnt1.Y
    End Sub
    ''' <summary>
    ''' Keeps the stored colour and the colour button's swatch in step. Both the eyedropper and the
    ''' colour dialog go through here.
    ''' </summary>
    Private Sub Set_LeftColor(ByVal color As Color)
        currentLeftColor = color
        btn_leftColor.ChangeColor(color)
    End Sub
    Private Sub Set_RightColor(ByVal color As Color)
        currentRightColor = color
        btn_rightColor.ChangeColor(color)
    End Sub
    Private Function Ask_IsCursorWithinboundary()
        Dim val As Boolean = False
        ' The boundary is reset to NONE on every call, so a SELECTBOX value never outlives the
        ' pointer leaving the box.
        currentBoundary = GlobalClass.BOUNDARY.NONE
        If tool_selectbox.PointWithinBoundary(mouse.Get_cursor_position) Then
            val = True
            currentBoundary = GlobalClass.BOUNDARY.SELECTBOX
        End If
        Return val
    End Function
    Private Sub FileNew()
        Dim result As MsgBoxResult = MsgBoxResult.Cancel
        ' The save prompt appears only after something was drawn. Yes saves and then continues, No
        ' continues without saving, and Cancel leaves the current project untouched.
        If drawn = True Then
            result = MsgBox("Project currently unsaved, would you like to save your work?", MsgBoxStyle.YesNoCancel)
            Select Case result
                Case MsgBoxResult.Yes
                    FileSave()
                Case MsgBoxResult.Cancel
                    Return
            End Select
        End If
        Run_ResetProject()
        Run_CreateBlankCanvas()
    End Sub
    Private Sub FileOpen()
        Dim result As MsgBoxResult = MsgBoxResult.Cancel
        If drawn = True Then
            result = MsgBox("Project currently unsaved, would you like to save your work?", MsgBoxStyle.YesNoCancel)
            Select Case result
                Case MsgBoxResult.Yes
                    FileSave()
                Case MsgBoxResult.Cancel
                    Return
            End Select
        End If
        Run_ResetProject()
        ' The reset runs before LoadCanvas, so the old selection, undo history and offset are
        ' cleared before the loaded image arrives.
        LoadCanvas()
    End Sub
#End Region
End Class
