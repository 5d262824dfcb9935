' Builds the form's picture-box buttons in one pass. It loads the image strips from the project
' resources into the bmp_ fields, creates every button object, groups each radio button with its
' siblings, and then calls Setup on each button. Setup gives a button several things: its command
' or value, a delegate to the form handler its group shares, the strip it draws from, its picture
' box, four cell corners in that strip, a Boolean flag and, for radio buttons, the collection of
' its siblings. The order of these four steps matters, because each later step reads fields that
' the earlier steps assign.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Setup call reads its bitmap field, and the Width or Height of its picture box, at the
    ''' moment of the call. The resulting Points are plain values, so the strips must be loaded and
    ''' the picture boxes sized before this runs. Resizing a picture box afterwards does not move
    ''' the cells a button was given.
    ''' </summary>
    Private Sub Load_SetupButtons()
        'Initialize Bitmaps of the buttons.
        bmp_colors = My.Resources.ColorBtns
        ' bmp_colors is read only in column 0, rows 0 and 2, by both colour buttons. bmp_modes is
        ' read in columns 0 to 3 and rows 0 to 2.
        bmp_modes = My.Resources.ModeBtns
        bmp_tools = My.Resources.ToolBtns
        bmp_shapeboxes = My.Resources.ShapeboxBtns
        bmp_selectboxActions = My.Resources.SelectboxBtns
        ' bmp_brushes is read in columns 0 to 3 and rows 0 to 2 by the four brush options.
        bmp_brushes = My.Resources.BrushBtns
        ' bmp_linesizes is read only in column 0, rows 0 to 2, by the single line size button.
        ' bmp_linesizeSelections is read in columns 0 to 3 and rows 0 to 3 by the four size
        ' choices.
        bmp_linesizes = My.Resources.LinesizeBtns
        bmp_linesizeSelections = My.Resources.LinesizeSelectionBtns

        'Initialize the button variables.
        btn_leftColor = New ColorButton
        ' Two separate ColorButton objects are needed even though they share a handler and cells,
        ' because each is set up with its own picture box, side and colour.
        btn_rightColor = New ColorButton
        ' btn_linesize is the only LinesizeButton. Its Setup below takes neither a leading value
        ' nor a sibling collection.
        btn_linesize = New LinesizeButton
        ' The seven selection actions are created as Button, a type with its own Setup method and
        ' nested Send delegate. They are never handed a sibling collection, so nothing here links
        ' them to each other.
        btn_optionSelectboxFlipVert = New Button
        btn_optionSelectboxFlipHori = New Button
        btn_optionSelectboxRotate90c = New Button
        btn_optionSelectboxSplitY = New Button
        btn_optionSelectboxSplitX = New Button
        btn_optionSelectboxSplitXY = New Button
        btn_optionSelectboxSplitAll = New Button
        ' All 23 Button_Radio objects are created here, before any collection below is filled. A
        ' Collection stores the reference it holds at Add time, so adding a field that was still
        ' Nothing would leave Nothing in the collection even after the field is assigned later.
        btn_linesizeSelection1 = New Button_Radio
        btn_linesizeSelection3 = New Button_Radio
        btn_linesizeSelection5 = New Button_Radio
        btn_linesizeSelection7 = New Button_Radio
        btn_modeFree = New Button_Radio
        btn_modeVert = New Button_Radio
        btn_modeHori = New Button_Radio
        btn_modeQuad = New Button_Radio
        btn_toolPencil = New Button_Radio
        btn_toolBrush = New Button_Radio
        btn_toolSelectbox = New Button_Radio
        btn_toolShapebox = New Button_Radio
        btn_toolEyedropper = New Button_Radio
        btn_optionShapeboxTriangle = New Button_Radio
        btn_optionShapeboxRectangle = New Button_Radio
        btn_optionShapeboxDiamond = New Button_Radio
        btn_optionShapeboxLine = New Button_Radio
        btn_optionShapeboxCircle = New Button_Radio
        btn_optionShapeboxStar = New Button_Radio
        btn_optionBrushSquare = New Button_Radio
        btn_optionBrushCircle = New Button_Radio
        btn_optionBrushChalkVert = New Button_Radio
        btn_optionBrushChalkHori = New Button_Radio

        '---Button_Radio requires the other buttons of its group that it depends on.---
        Dim btn357 As New Collection
        ' Each collection holds the other buttons of one group and never the button it is handed
        ' to. The groups are line sizes (4 buttons), modes (4), tools (5), shapes (6) and brushes
        ' (4). To add a button to a group, add it to the collection of every other member and give
        ' it a collection of all the rest. Each collection is named after the buttons it holds.
        btn357.Add(btn_linesizeSelection3)
        btn357.Add(btn_linesizeSelection5)
        btn357.Add(btn_linesizeSelection7)
        Dim btn157 As New Collection
        ' btn157 goes to btn_linesizeSelection3, the one size it leaves out. Items are added
        ' without keys, so one button can sit in several collections. For example,
        ' btn_linesizeSelection1 is in btn157, btn137 and btn135, three in all, which matches its
        ' three siblings.
        btn157.Add(btn_linesizeSelection1)
        btn157.Add(btn_linesizeSelection5)
        btn157.Add(btn_linesizeSelection7)
        Dim btn137 As New Collection
        btn137.Add(btn_linesizeSelection1)
        btn137.Add(btn_linesizeSelection3)
        btn137.Add(btn_linesizeSelection7)
        Dim btn135 As New Collection
        btn135.Add(btn_linesizeSelection1)
        btn135.Add(btn_linesizeSelection3)
        btn135.Add(btn_linesizeSelection5)
        Dim btnVertHoriQuad As New Collection
        ' The mode collections follow the same pattern with four buttons, so each holds three.
        ' btnVertHoriQuad goes to btn_modeFree, and btn_modeFree in turn appears in the other
        ' three mode collections.
        btnVertHoriQuad.Add(btn_modeVert)
        btnVertHoriQuad.Add(btn_modeHori)
        btnVertHoriQuad.Add(btn_modeQuad)
        Dim btnFreeHoriQuad As New Collection
        btnFreeHoriQuad.Add(btn_modeFree)
        btnFreeHoriQuad.Add(btn_modeHori)
        btnFreeHoriQuad.Add(btn_modeQuad)
        Dim btnFreeVertQuad As New Collection
        btnFreeVertQuad.Add(btn_modeFree)
        btnFreeVertQuad.Add(btn_modeVert)
        btnFreeVertQuad.Add(btn_modeQuad)
        Dim btnFreeVertHori As New Collection
        btnFreeVertHori.Add(btn_modeFree)
        btnFreeVertHori.Add(btn_modeVert)
        btnFreeVertHori.Add(btn_modeHori)
        Dim btnBrushSelectboxShapeboxEyedropper As New Collection
        ' The tool group has five buttons, so each of its five collections holds four, which makes
        ' twenty Add calls. This first one goes to the pencil. The shapebox tool is a member here
        ' like the others, although it draws from bmp_shapeboxes.
        btnBrushSelectboxShapeboxEyedropper.Add(btn_toolBrush)
        btnBrushSelectboxShapeboxEyedropper.Add(btn_toolSelectbox)
        btnBrushSelectboxShapeboxEyedropper.Add(btn_toolShapebox)
        btnBrushSelectboxShapeboxEyedropper.Add(btn_toolEyedropper)
        Dim btnPencilSelectboxShapeboxEyedropper As New Collection
        btnPencilSelectboxShapeboxEyedropper.Add(btn_toolPencil)
        btnPencilSelectboxShapeboxEyedropper.Add(btn_toolSelectbox)
        btnPencilSelectboxShapeboxEyedropper.Add(btn_toolShapebox)
        btnPencilSelectboxShapeboxEyedropper.Add(btn_toolEyedropper)
        Dim btnPencilBrushShapeboxEyedropper As New Collection
        btnPencilBrushShapeboxEyedropper.Add(btn_toolPencil)
        btnPencilBrushShapeboxEyedropper.Add(btn_toolBrush)
        btnPencilBrushShapeboxEyedropper.Add(btn_toolShapebox)
        btnPencilBrushShapeboxEyedropper.Add(btn_toolEyedropper)
        Dim btnPencilBrushSelectboxEyedropper As New Collection
        btnPencilBrushSelectboxEyedropper.Add(btn_toolPencil)
        btnPencilBrushSelectboxEyedropper.Add(btn_toolBrush)
        btnPencilBrushSelectboxEyedropper.Add(btn_toolSelectbox)
        btnPencilBrushSelectboxEyedropper.Add(btn_toolEyedropper)
        Dim btnPencilBrushSelectboxShapebox As New Collection
        btnPencilBrushSelectboxShapebox.Add(btn_toolPencil)
        btnPencilBrushSelectboxShapebox.Add(btn_toolBrush)
        btnPencilBrushSelectboxShapebox.Add(btn_toolSelectbox)
        btnPencilBrushSelectboxShapebox.Add(btn_toolShapebox)
        Dim rectDiamondLineCircleStar As New Collection
        ' Six shapes give six collections of five each, 30 Add calls in all.
        ' rectDiamondLineCircleStar leaves out only the triangle, so it goes to
        ' btn_optionShapeboxTriangle. The last one, trgRectDiamondLineCircle, goes to the star.
        rectDiamondLineCircleStar.Add(btn_optionShapeboxRectangle)
        rectDiamondLineCircleStar.Add(btn_optionShapeboxDiamond)
        rectDiamondLineCircleStar.Add(btn_optionShapeboxLine)
        rectDiamondLineCircleStar.Add(btn_optionShapeboxCircle)
        rectDiamondLineCircleStar.Add(btn_optionShapeboxStar)
        Dim trgDiamondLineCircleStar As New Collection
        trgDiamondLineCircleStar.Add(btn_optionShapeboxTriangle)
        trgDiamondLineCircleStar.Add(btn_optionShapeboxDiamond)
        trgDiamondLineCircleStar.Add(btn_optionShapeboxLine)
        trgDiamondLineCircleStar.Add(btn_optionShapeboxCircle)
        trgDiamondLineCircleStar.Add(btn_optionShapeboxStar)
        Dim trgRectLineCircleStar As New Collection
        trgRectLineCircleStar.Add(btn_optionShapeboxTriangle)
        trgRectLineCircleStar.Add(btn_optionShapeboxRectangle)
        trgRectLineCircleStar.Add(btn_optionShapeboxLine)
        trgRectLineCircleStar.Add(btn_optionShapeboxCircle)
        trgRectLineCircleStar.Add(btn_optionShapeboxStar)
        Dim trgRectDiamondCircleStar As New Collection
        trgRectDiamondCircleStar.Add(btn_optionShapeboxTriangle)
        trgRectDiamondCircleStar.Add(btn_optionShapeboxRectangle)
        trgRectDiamondCircleStar.Add(btn_optionShapeboxDiamond)
        trgRectDiamondCircleStar.Add(btn_optionShapeboxCircle)
        trgRectDiamondCircleStar.Add(btn_optionShapeboxStar)
        Dim trgRectDiamondLineStar As New Collection
        trgRectDiamondLineStar.Add(btn_optionShapeboxTriangle)
        trgRectDiamondLineStar.Add(btn_optionShapeboxRectangle)
        trgRectDiamondLineStar.Add(btn_optionShapeboxDiamond)
        trgRectDiamondLineStar.Add(btn_optionShapeboxLine)
        trgRectDiamondLineStar.Add(btn_optionShapeboxStar)
        Dim trgRectDiamondLineCircle As New Collection
        trgRectDiamondLineCircle.Add(btn_optionShapeboxTriangle)
        trgRectDiamondLineCircle.Add(btn_optionShapeboxRectangle)
        trgRectDiamondLineCircle.Add(btn_optionShapeboxDiamond)
        trgRectDiamondLineCircle.Add(btn_optionShapeboxLine)
        trgRectDiamondLineCircle.Add(btn_optionShapeboxCircle)
        Dim CircleVertHori As New Collection
        ' The brush group has four buttons with three per collection. CircleVertHori holds the
        ' circle and both chalk options and goes to the square brush, while SquareCircleVert goes
        ' to btn_optionBrushChalkHori.
        CircleVertHori.Add(btn_optionBrushCircle)
        CircleVertHori.Add(btn_optionBrushChalkVert)
        CircleVertHori.Add(btn_optionBrushChalkHori)
        Dim SquareVertHori As New Collection
        SquareVertHori.Add(btn_optionBrushSquare)
        SquareVertHori.Add(btn_optionBrushChalkVert)
        SquareVertHori.Add(btn_optionBrushChalkHori)
        Dim SquareCircleHori As New Collection
        SquareCircleHori.Add(btn_optionBrushSquare)
        SquareCircleHori.Add(btn_optionBrushCircle)
        SquareCircleHori.Add(btn_optionBrushChalkHori)
        Dim SquareCircleVert As New Collection
        SquareCircleVert.Add(btn_optionBrushSquare)
        SquareCircleVert.Add(btn_optionBrushCircle)
        SquareCircleVert.Add(btn_optionBrushChalkVert)

        'Send a Bitmap containing the button images to the button.
        btn_leftColor.Setup( _
            GlobalClass.ORIENTATION.LEFT, _
            New ColorButton.Send(AddressOf Run_ColorChangeEvent), _
            bmp_colors, _
            pbLeftColor, _
            New Point(0, 0), _
            New Point(0, pbLeftColor.Height * 2), _
            New Point(0, 0), _
            New Point(0, pbLeftColor.Height * 2), _
            False, _
            currentLeftColor)
        ' Each of the four points is the top-left corner of one cell in the strip. x is the column
        ' times the picture box width and y is the row times its height. For a 32 by 32 box,
        ' column 3 row 2 starts at (96, 64). The offsets come from each picture box's own size, so
        ' a picture box must stay the same size as the cells in its strip. The two colour buttons
        ' share Run_ColorChangeEvent and the same cells of bmp_colors. The first argument, LEFT
        ' or RIGHT, is what sets them apart, and the last argument carries that side's
        ' current colour.
        btn_rightColor.Setup( _
            GlobalClass.ORIENTATION.RIGHT, _
            New ColorButton.Send(AddressOf Run_ColorChangeEvent), _
            bmp_colors, _
            pbRightColor, _
            New Point(0, 0), _
            New Point(0, pbRightColor.Height * 2), _
            New Point(0, 0), _
            New Point(0, pbRightColor.Height * 2), _
            False, _
            currentRightColor)
        ' The line size button reads rows 0, 2, 1 and 1 for its four points, the same pattern as
        ' the selection actions. The colour buttons instead read rows 0, 2, 0 and 2, so their
        ' third and fourth points repeat the first two. This Setup call starts with the delegate
        ' rather than a value.
        btn_linesize.Setup( _
            New LinesizeButton.Send(AddressOf Run_LinesizeClickEvent), _
            bmp_linesizes, _
            pbLinesize, _
            New Point(0, 0), _
            New Point(0, pbLinesize.Height * 2), _
            New Point(0, pbLinesize.Height * 1), _
            New Point(0, pbLinesize.Height * 1), _
            False)
        ' The selection actions are plain buttons with no group collection. All seven share
        ' Run_SelectboxCommandEvent, so each one passes its own command as the first argument.
        ' Their cells take columns 0 to 6, so bmp_selectboxActions must be at least seven button
        ' widths wide.
        btn_optionSelectboxFlipVert.Setup( _
            GlobalClass.SELECTBOXCOMMAND.FLIPVERT, _
            New Button.Send(AddressOf Run_SelectboxCommandEvent), _
            bmp_selectboxActions, _
            pbOptionSelectboxFlipVert, _
            New Point(0, 0), _
            New Point(0, pbOptionSelectboxFlipVert.Height * 2), _
            New Point(0, pbOptionSelectboxFlipVert.Height * 1), _
            New Point(0, pbOptionSelectboxFlipVert.Height * 1), _
            False)
        ' FlipHori takes column 1. With 32 by 32 picture boxes, its four points are (32, 0), (32,
        ' 64), (32, 32) and (32, 32).
        btn_optionSelectboxFlipHori.Setup( _
            GlobalClass.SELECTBOXCOMMAND.FLIPHORI, _
            New Button.Send(AddressOf Run_SelectboxCommandEvent), _
            bmp_selectboxActions, _
            pbOptionSelectboxFlipHori, _
            New Point(pbOptionSelectboxFlipHori.Width * 1, 0), _
            New Point(pbOptionSelectboxFlipHori.Width * 1, pbOptionSelectboxFlipHori.Height * 2), _
            New Point(pbOptionSelectboxFlipHori.Width * 1, pbOptionSelectboxFlipHori.Height * 1), _
            New Point(pbOptionSelectboxFlipHori.Width * 1, pbOptionSelectboxFlipHori.Height * 1), _
            False)
        ' Rotate90c takes column 2. With a 24 pixel wide box, its x is 48 for all four points.
        btn_optionSelectboxRotate90c.Setup( _
            GlobalClass.SELECTBOXCOMMAND.ROTATE90C, _
            New Button.Send(AddressOf Run_SelectboxCommandEvent), _
            bmp_selectboxActions, _
            pbOptionSelectboxRotate90c, _
            New Point(pbOptionSelectboxRotate90c.Width * 2, 0), _
            New Point(pbOptionSelectboxRotate90c.Width * 2, pbOptionSelectboxRotate90c.Height * 2), _
            New Point(pbOptionSelectboxRotate90c.Width * 2, pbOptionSelectboxRotate90c.Height * 1), _
            New Point(pbOptionSelectboxRotate90c.Width * 2, pbOptionSelectboxRotate90c.Height * 1), _
            False)
        ' From here on the command's value is one more than the column. SPLITY (4) draws from
        ' column 3, and SPLITALL (7) draws from column 6. No action button passes ROTATE90 (3).
        btn_optionSelectboxSplitY.Setup( _
            GlobalClass.SELECTBOXCOMMAND.SPLITY, _
            New Button.Send(AddressOf Run_SelectboxCommandEvent), _
            bmp_selectboxActions, _
            pbOptionSelectboxSplitY, _
            New Point(pbOptionSelectboxSplitY.Width * 3, 0), _
            New Point(pbOptionSelectboxSplitY.Width * 3, pbOptionSelectboxSplitY.Height * 2), _
            New Point(pbOptionSelectboxSplitY.Width * 3, pbOptionSelectboxSplitY.Height * 1), _
            New Point(pbOptionSelectboxSplitY.Width * 3, pbOptionSelectboxSplitY.Height * 1), _
            False)
        ' SplitX takes column 4. Each action keeps the same x for all four of its points, so only
        ' the row differs between them.
        btn_optionSelectboxSplitX.Setup( _
            GlobalClass.SELECTBOXCOMMAND.SPLITX, _
            New Button.Send(AddressOf Run_SelectboxCommandEvent), _
            bmp_selectboxActions, _
            pbOptionSelectboxSplitX, _
            New Point(pbOptionSelectboxSplitX.Width * 4, 0), _
            New Point(pbOptionSelectboxSplitX.Width * 4, pbOptionSelectboxSplitX.Height * 2), _
            New Point(pbOptionSelectboxSplitX.Width * 4, pbOptionSelectboxSplitX.Height * 1), _
            New Point(pbOptionSelectboxSplitX.Width * 4, pbOptionSelectboxSplitX.Height * 1), _
            False)
        ' SplitXY takes column 5. With 32 by 32 boxes, its points are (160, 0), (160, 64), (160,
        ' 32) and (160, 32).
        btn_optionSelectboxSplitXY.Setup( _
            GlobalClass.SELECTBOXCOMMAND.SPLITXY, _
            New Button.Send(AddressOf Run_SelectboxCommandEvent), _
            bmp_selectboxActions, _
            pbOptionSelectboxSplitXY, _
            New Point(pbOptionSelectboxSplitXY.Width * 5, 0), _
            New Point(pbOptionSelectboxSplitXY.Width * 5, pbOptionSelectboxSplitXY.Height * 2), _
            New Point(pbOptionSelectboxSplitXY.Width * 5, pbOptionSelectboxSplitXY.Height * 1), _
            New Point(pbOptionSelectboxSplitXY.Width * 5, pbOptionSelectboxSplitXY.Height * 1), _
            False)
        ' SplitAll reads column 6, the rightmost cell used in bmp_selectboxActions. With 32 pixel
        ' cells the strip must be at least 7 × 32 = 224 pixels wide, and 3 × 32 = 96 high for rows
        ' 0 to 2.
        btn_optionSelectboxSplitAll.Setup( _
            GlobalClass.SELECTBOXCOMMAND.SPLITALL, _
            New Button.Send(AddressOf Run_SelectboxCommandEvent), _
            bmp_selectboxActions, _
            pbOptionSelectboxSplitAll, _
            New Point(pbOptionSelectboxSplitAll.Width * 6, 0), _
            New Point(pbOptionSelectboxSplitAll.Width * 6, pbOptionSelectboxSplitAll.Height * 2), _
            New Point(pbOptionSelectboxSplitAll.Width * 6, pbOptionSelectboxSplitAll.Height * 1), _
            New Point(pbOptionSelectboxSplitAll.Width * 6, pbOptionSelectboxSplitAll.Height * 1), _
            False)
        ' The line size choices pass the plain numbers 1, 3, 5 and 7 and sit in columns 0 to 3, so
        ' the column is (value - 1) / 2; size 7 gives (7 - 1) / 2 = 3. Their fourth point reads
        ' row 3, which no other group uses, so bmp_linesizeSelections needs four rows. Only size 1
        ' passes True, and exactly one button in every radio group does.
        btn_linesizeSelection1.Setup( _
            1, _
            New Button_Radio.Send(AddressOf Run_LinesizeChangeEvent), _
            bmp_linesizeSelections, _
            pbLinesizeSelection1, _
            New Point(0, 0), _
            New Point(0, pbLinesizeSelection1.Height * 2), _
            New Point(0, pbLinesizeSelection1.Height * 1), _
            New Point(0, pbLinesizeSelection1.Height * 3), _
            True, _
            btn357)
        ' With 32 by 32 boxes, size 3 reads x = 32 and rows 0, 2, 1 and 3, giving (32, 0), (32,
        ' 64), (32, 32) and (32, 96).
        btn_linesizeSelection3.Setup( _
            3, _
            New Button_Radio.Send(AddressOf Run_LinesizeChangeEvent), _
            bmp_linesizeSelections, _
            pbLinesizeSelection3, _
            New Point(pbLinesizeSelection3.Width * 1, 0), _
            New Point(pbLinesizeSelection3.Width * 1, pbLinesizeSelection3.Height * 2), _
            New Point(pbLinesizeSelection3.Width * 1, pbLinesizeSelection3.Height * 1), _
            New Point(pbLinesizeSelection3.Width * 1, pbLinesizeSelection3.Height * 3), _
            False, _
            btn157)
        ' Size 5 takes column 2 and gets btn137, the sizes 1, 3 and 7.
        btn_linesizeSelection5.Setup( _
            5, _
            New Button_Radio.Send(AddressOf Run_LinesizeChangeEvent), _
            bmp_linesizeSelections, _
            pbLinesizeSelection5, _
            New Point(pbLinesizeSelection5.Width * 2, 0), _
            New Point(pbLinesizeSelection5.Width * 2, pbLinesizeSelection5.Height * 2), _
            New Point(pbLinesizeSelection5.Width * 2, pbLinesizeSelection5.Height * 1), _
            New Point(pbLinesizeSelection5.Width * 2, pbLinesizeSelection5.Height * 3), _
            False, _
            btn137)
        ' Size 7 is the last line size choice set up. Its fourth point, with 32 by 32 boxes, is
        ' (96, 96), the bottom-right cell the group reads.
        btn_linesizeSelection7.Setup( _
            7, _
            New Button_Radio.Send(AddressOf Run_LinesizeChangeEvent), _
            bmp_linesizeSelections, _
            pbLinesizeSelection7, _
            New Point(pbLinesizeSelection7.Width * 3, 0), _
            New Point(pbLinesizeSelection7.Width * 3, pbLinesizeSelection7.Height * 2), _
            New Point(pbLinesizeSelection7.Width * 3, pbLinesizeSelection7.Height * 1), _
            New Point(pbLinesizeSelection7.Width * 3, pbLinesizeSelection7.Height * 3), _
            False, _
            btn135)
        ' In the mode group True goes to btn_modeQuad, the last button, not to this first one. The
        ' first argument's value equals the column, 0 to 3.
        btn_modeFree.Setup( _
            GlobalClass.MMODE.FREE, _
            New Button_Radio.Send(AddressOf Run_ModeChangeEvent), _
            bmp_modes, _
            pbModeFree, _
            New Point(0, 0), _
            New Point(0, pbModeFree.Height * 2), _
            New Point(0, pbModeFree.Height * 1), _
            New Point(0, pbModeFree.Height * 1), _
            False, _
            btnVertHoriQuad)
        ' AddressOf binds Run_ModeChangeEvent to Button_Radio.Send, so the handler's parameters
        ' must match that delegate. All four modes share it and differ only in the MMODE value
        ' passed first and in their column.
        btn_modeVert.Setup( _
            GlobalClass.MMODE.VERT, _
            New Button_Radio.Send(AddressOf Run_ModeChangeEvent), _
            bmp_modes, _
            pbModeVert, _
            New Point(pbModeVert.Width * 1, 0), _
            New Point(pbModeVert.Width * 1, pbModeVert.Height * 2), _
            New Point(pbModeVert.Width * 1, pbModeVert.Height * 1), _
            New Point(pbModeVert.Width * 1, pbModeVert.Height * 1), _
            False, _
            btnFreeHoriQuad)
        ' Hori takes column 2 and gets btnFreeVertQuad. With 32 pixel boxes, its x is 64 for all
        ' four points.
        btn_modeHori.Setup( _
            GlobalClass.MMODE.HORI, _
            New Button_Radio.Send(AddressOf Run_ModeChangeEvent), _
            bmp_modes, _
            pbModeHori, _
            New Point(pbModeHori.Width * 2, 0), _
            New Point(pbModeHori.Width * 2, pbModeHori.Height * 2), _
            New Point(pbModeHori.Width * 2, pbModeHori.Height * 1), _
            New Point(pbModeHori.Width * 2, pbModeHori.Height * 1), _
            False, _
            btnFreeVertQuad)
        ' btn_modeQuad is set up last in its group even though it is the one passing True. When
        ' this call runs, the other three modes have already been set up.
        btn_modeQuad.Setup( _
            GlobalClass.MMODE.QUAD, _
            New Button_Radio.Send(AddressOf Run_ModeChangeEvent), _
            bmp_modes, _
            pbModeQuad, _
            New Point(pbModeQuad.Width * 3, 0), _
            New Point(pbModeQuad.Width * 3, pbModeQuad.Height * 2), _
            New Point(pbModeQuad.Width * 3, pbModeQuad.Height * 1), _
            New Point(pbModeQuad.Width * 3, pbModeQuad.Height * 1), _
            True, _
            btnFreeVertHori)
        ' Pencil is column 0 of bmp_tools and the one tool passing True. When it is set up, the
        ' four tools in its collection have been constructed but none has been set up yet; their
        ' Setup calls come later in this method.
        btn_toolPencil.Setup( _
            GlobalClass.TOOL.PENCIL, _
            New Button_Radio.Send(AddressOf Run_ToolChangeEvent), _
            bmp_tools, _
            pbToolPencil, _
            New Point(0, 0), _
            New Point(0, pbToolPencil.Height * 2), _
            New Point(0, pbToolPencil.Height * 1), _
            New Point(0, pbToolPencil.Height * 1), _
            True, _
            btnBrushSelectboxShapeboxEyedropper)
        ' Brush takes column 1 of bmp_tools and gets the collection that holds the pencil,
        ' selectbox, shapebox and eyedropper tools.
        btn_toolBrush.Setup( _
            GlobalClass.TOOL.BRUSH, _
            New Button_Radio.Send(AddressOf Run_ToolChangeEvent), _
            bmp_tools, _
            pbToolBrush, _
            New Point(pbToolBrush.Width * 1, 0), _
            New Point(pbToolBrush.Width * 1, pbToolBrush.Height * 2), _
            New Point(pbToolBrush.Width * 1, pbToolBrush.Height * 1), _
            New Point(pbToolBrush.Width * 1, pbToolBrush.Height * 1), _
            False, _
            btnPencilSelectboxShapeboxEyedropper)
        ' Selectbox takes column 2 of bmp_tools, the last tool whose column follows its place in
        ' the group.
        btn_toolSelectbox.Setup( _
            GlobalClass.TOOL.SELECTBOX, _
            New Button_Radio.Send(AddressOf Run_ToolChangeEvent), _
            bmp_tools, _
            pbToolSelectbox, _
            New Point(pbToolSelectbox.Width * 2, 0), _
            New Point(pbToolSelectbox.Width * 2, pbToolSelectbox.Height * 2), _
            New Point(pbToolSelectbox.Width * 2, pbToolSelectbox.Height * 1), _
            New Point(pbToolSelectbox.Width * 2, pbToolSelectbox.Height * 1), _
            False, _
            btnPencilBrushShapeboxEyedropper)
        ' The shapebox tool draws from bmp_shapeboxes column 0, which are the same cells as the
        ' triangle option, not from bmp_tools. As a result the tool strip is used only for columns
        ' 0 to 3. The eyedropper passes EYEDROPPER (4) but draws from tools column 3.
        btn_toolShapebox.Setup( _
            GlobalClass.TOOL.SHAPEBOX, _
            New Button_Radio.Send(AddressOf Run_ToolChangeEvent), _
            bmp_shapeboxes, _
            pbToolShapebox, _
            New Point(0, 0), _
            New Point(0, pbToolShapebox.Height * 2), _
            New Point(0, pbToolShapebox.Height * 1), _
            New Point(0, pbToolShapebox.Height * 1), _
            False, _
            btnPencilBrushSelectboxEyedropper)
        ' Eyedropper is the last tool set up. Its collection btnPencilBrushSelectboxShapebox holds
        ' the other four tools, including the shapebox tool that reads a different strip.
        btn_toolEyedropper.Setup( _
            GlobalClass.TOOL.EYEDROPPER, _
            New Button_Radio.Send(AddressOf Run_ToolChangeEvent), _
            bmp_tools, _
            pbToolEyedropper, _
            New Point(pbToolEyedropper.Width * 3, 0), _
            New Point(pbToolEyedropper.Width * 3, pbToolEyedropper.Height * 2), _
            New Point(pbToolEyedropper.Width * 3, pbToolEyedropper.Height * 1), _
            New Point(pbToolEyedropper.Width * 3, pbToolEyedropper.Height * 1), _
            False, _
            btnPencilBrushSelectboxShapebox)

        ' The shape options take columns 0 to 5 of bmp_shapeboxes, and the first argument's value
        ' equals the column. The triangle is the one shape that passes True.
        btn_optionShapeboxTriangle.Setup( _
            GlobalClass.SHAPE.TRIANGLE, _
            New Button_Radio.Send(AddressOf Run_ShapeboxShapeChangeEvent), _
            bmp_shapeboxes, _
            pbOptionShapeboxTriangle, _
            New Point(0, 0), _
            New Point(0, pbOptionShapeboxTriangle.Height * 2), _
            New Point(0, pbOptionShapeboxTriangle.Height * 1), _
            New Point(0, pbOptionShapeboxTriangle.Height * 1), _
            True, _
            rectDiamondLineCircleStar)
        ' Rectangle takes column 1 of bmp_shapeboxes and gets trgDiamondLineCircleStar, the five
        ' other shapes.
        btn_optionShapeboxRectangle.Setup( _
            GlobalClass.SHAPE.RECTANGLE, _
            New Button_Radio.Send(AddressOf Run_ShapeboxShapeChangeEvent), _
            bmp_shapeboxes, _
            pbOptionShapeboxRectangle, _
            New Point(pbOptionShapeboxRectangle.Width * 1, 0), _
            New Point(pbOptionShapeboxRectangle.Width * 1, pbOptionShapeboxRectangle.Height * 2), _
            New Point(pbOptionShapeboxRectangle.Width * 1, pbToolShapebox.Height * 1), _
            New Point(pbOptionShapeboxRectangle.Width * 1, pbToolShapebox.Height * 1), _
            False, _
            trgDiamondLineCircleStar)
        ' Diamond takes column 2. With 32 pixel boxes, its x is 64 for all four points.
        btn_optionShapeboxDiamond.Setup( _
            GlobalClass.SHAPE.DIAMOND, _
            New Button_Radio.Send(AddressOf Run_ShapeboxShapeChangeEvent), _
            bmp_shapeboxes, _
            pbOptionShapeboxDiamond, _
            New Point(pbOptionShapeboxDiamond.Width * 2, 0), _
            New Point(pbOptionShapeboxDiamond.Width * 2, pbOptionShapeboxDiamond.Height * 2), _
            New Point(pbOptionShapeboxDiamond.Width * 2, pbOptionShapeboxDiamond.Height * 1), _
            New Point(pbOptionShapeboxDiamond.Width * 2, pbOptionShapeboxDiamond.Height * 1), _
            False, _
            trgRectLineCircleStar)
        ' Line takes column 3 and gets trgRectDiamondCircleStar.
        btn_optionShapeboxLine.Setup( _
            GlobalClass.SHAPE.LINE, _
            New Button_Radio.Send(AddressOf Run_ShapeboxShapeChangeEvent), _
            bmp_shapeboxes, _
            pbOptionShapeboxLine, _
            New Point(pbOptionShapeboxLine.Width * 3, 0), _
            New Point(pbOptionShapeboxLine.Width * 3, pbOptionShapeboxLine.Height * 2), _
            New Point(pbOptionShapeboxLine.Width * 3, pbOptionShapeboxLine.Height * 1), _
            New Point(pbOptionShapeboxLine.Width * 3, pbOptionShapeboxLine.Height * 1), _
            False, _
            trgRectDiamondCircleStar)
        ' Circle takes column 4. With 32 pixel boxes, its x is 128.
        btn_optionShapeboxCircle.Setup( _
            GlobalClass.SHAPE.CIRCLE, _
            New Button_Radio.Send(AddressOf Run_ShapeboxShapeChangeEvent), _
            bmp_shapeboxes, _
            pbOptionShapeboxCircle, _
            New Point(pbOptionShapeboxCircle.Width * 4, 0), _
            New Point(pbOptionShapeboxCircle.Width * 4, pbOptionShapeboxCircle.Height * 2), _
            New Point(pbOptionShapeboxCircle.Width * 4, pbOptionShapeboxCircle.Height * 1), _
            New Point(pbOptionShapeboxCircle.Width * 4, pbOptionShapeboxCircle.Height * 1), _
            False, _
            trgRectDiamondLineStar)
        ' Star reads column 5, the rightmost shape cell. With 32 pixel cells, bmp_shapeboxes must
        ' be at least 6 × 32 = 192 pixels wide.
        btn_optionShapeboxStar.Setup( _
            GlobalClass.SHAPE.STAR, _
            New Button_Radio.Send(AddressOf Run_ShapeboxShapeChangeEvent), _
            bmp_shapeboxes, _
            pbOptionShapeboxStar, _
            New Point(pbOptionShapeboxStar.Width * 5, 0), _
            New Point(pbOptionShapeboxStar.Width * 5, pbOptionShapeboxStar.Height * 2), _
            New Point(pbOptionShapeboxStar.Width * 5, pbOptionShapeboxStar.Height * 1), _
            New Point(pbOptionShapeboxStar.Width * 5, pbOptionShapeboxStar.Height * 1), _
            False, _
            trgRectDiamondLineCircle)
        ' The brush options share Run_BrushChangeEvent and read columns 0 to 3 of bmp_brushes in
        ' rows 0, 2, 1 and 1. The square brush is the one passing True.
        btn_optionBrushSquare.Setup( _
            GlobalClass.BRUSHTYPE.SQUARE, _
            New Button_Radio.Send(AddressOf Run_BrushChangeEvent), _
            bmp_brushes, _
            pbOptionBrushSquare, _
            New Point(0, 0), _
            New Point(0, pbOptionBrushSquare.Height * 2), _
            New Point(0, pbOptionBrushSquare.Height * 1), _
            New Point(0, pbOptionBrushSquare.Height * 1), _
            True, _
            CircleVertHori)
        ' The circle brush takes column 1 and gets SquareVertHori, the other three brushes.
        btn_optionBrushCircle.Setup( _
            GlobalClass.BRUSHTYPE.CIRCLE, _
            New Button_Radio.Send(AddressOf Run_BrushChangeEvent), _
            bmp_brushes, _
            pbOptionBrushCircle, _
            New Point(pbOptionBrushCircle.Width * 1, 0), _
            New Point(pbOptionBrushCircle.Width * 1, pbOptionBrushCircle.Height * 2), _
            New Point(pbOptionBrushCircle.Width * 1, pbOptionBrushCircle.Height * 1), _
            New Point(pbOptionBrushCircle.Width * 1, pbOptionBrushCircle.Height * 1), _
            False, _
            SquareVertHori)
        ' The CHALKVERT option takes column 2 and gets SquareCircleHori, the other three brushes.
        btn_optionBrushChalkVert.Setup( _
            GlobalClass.BRUSHTYPE.CHALKVERT, _
            New Button_Radio.Send(AddressOf Run_BrushChangeEvent), _
            bmp_brushes, _
            pbOptionBrushChalkHori, _
            New Point(pbOptionBrushChalkHori.Width * 2, 0), _
            New Point(pbOptionBrushChalkHori.Width * 2, pbOptionBrushChalkHori.Height * 2), _
            New Point(pbOptionBrushChalkHori.Width * 2, pbOptionBrushChalkHori.Height * 1), _
            New Point(pbOptionBrushChalkHori.Width * 2, pbOptionBrushChalkHori.Height * 1), _
            False, _
            SquareCircleHori)
        ' CHALKHORI takes column 3, the last brush cell read here, and gets SquareCircleVert. This
        ' is the final Setup call. After it, Setup has run exactly once for each of the 33
        ' buttons: 2 colour, 1 line size, 7 actions and 23 radio buttons.
        btn_optionBrushChalkHori.Setup( _
            GlobalClass.BRUSHTYPE.CHALKHORI, _
            New Button_Radio.Send(AddressOf Run_BrushChangeEvent), _
            bmp_brushes, _
            pbOptionBrushChalkVert, _
            New Point(pbOptionBrushChalkVert.Width * 3, 0), _
            New Point(pbOptionBrushChalkVert.Width * 3, pbOptionBrushChalkVert.Height * 2), _
            New Point(pbOptionBrushChalkVert.Width * 3, pbOptionBrushChalkVert.Height * 1), _
            New Point(pbOptionBrushChalkVert.Width * 3, pbOptionBrushChalkVert.Height * 1), _
            False, _
            SquareCircleVert)
    End Sub

End Class
