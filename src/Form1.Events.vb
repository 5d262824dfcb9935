Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.Globalization

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'See Form1.vb for shared global-variables

    '--------------------------------------------------------------------------------

    Public Shared Sub Main()

        ' Main only fixes the culture of the thread that calls it, and passing False ignores the
        ' user's own regional overrides, so numbers and text are formatted as plain en-US. Threads
        ' created later do not take this culture on .NET 4.0; each one would need its own setting.
        System.Threading.Thread.CurrentThread.CurrentCulture = New  _
        System.Globalization.CultureInfo("en-US", False)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New  _
        System.Globalization.CultureInfo("en-US", False)

        SplashScreen1.Show()
        Application.Run(My.Forms.Form1)

    End Sub

    '--------------------------------------------------------------------------------

    'Here we join some Event procedure handlers back to existing Sub procedures 
    'already present in the Form1.Designer.vb and other files which were split from 
    'this current file.  That is, here we link our programmed WithEvents events to our 
    'Sub procedures located in other part files.

    Private Sub Event_Form1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click

        FormClick()

    End Sub

    ''' <summary>
    ''' A click on the drawing box itself runs the same FormClick as a click on the bare form.
    ''' </summary>
    Private Sub Event_pbDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbDraw.Click

        FormClick()

    End Sub

    ''' <summary>
    ''' Cursor and offset positions are stored first, before any tool procedure runs, because those
    ''' procedures read the stored values rather than e.Location. Only the left and right buttons
    ''' are dispatched; a middle-button press does nothing beyond storing the positions.
    ''' </summary>
    Private Sub Event_pbDraw_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbDraw.MouseDown

        '3/22/2012-------------
        'Each time the mouse first enters the Picture Box Draw area we need to first run 
        'the procedures to record the current cursor-position and any possible offset 
        'positionings for allowing the user to move the canvas behind the draw space
        '----------------------

        mouse.Set_cursor_position()
        mouse.Set_offset_position()

        '9/18/2013 --------------------------------------
        'Form1.vb Main Form Module
        'This Sub-procedure is a preliminary Mouse-down function which will export the
        'neccessary commands to the proper Form.Draw module.  The Form.VB module appears
        'to be the most apporpriate place to store our preliminary event procedures 
        'which will store the type of mouse-button pressed and the mouse cursor 
        'coordinates when the click event occured and then activates the draw_#.vb "Mouse
        'Down" function which is a subsequent part of our BitmapEditor project.

        'Mono lists every button held in e.Button, so only the one Mouse does not hold yet is
        'dispatched; on Windows e.Button is that single button already.
        Dim mouseButton As MouseButtons = e.Button
        If mouse.Get_left_down Then mouseButton = mouseButton And Not System.Windows.Forms.MouseButtons.Left
        If mouse.Get_right_down Then mouseButton = mouseButton And Not System.Windows.Forms.MouseButtons.Right

        'LeftMouseButton Click---------------------------------------------------
        If mouseButton = System.Windows.Forms.MouseButtons.Left Then
            ' In demo mode only the pencil may draw. Any other tool shows the demo message in
            ' place of starting a stroke, and the right button below follows the same rule. Both
            ' sides of And are always evaluated.
            If isDemo And currentTool <> GlobalClass.TOOL.PENCIL Then
                Run_DemoMessage()
            Else
                'SIMPLE DRAW IN EFFECT IF CHECKED
                If simpleDraw = True Then
                    ' When simple draw is on it takes over from the tool-specific procedures
                    ' entirely, whichever tool is selected.
                    Run_SimpleDrawLeftMouseBtnClickProcedure()
                Else
                    'All other standard tool left-mouse-down mode procedures are run in 
                    'this middle procedure and the appropriate .MouseDown tool commands 
                    'are then ran (and exported later) from the left-mouse-btn-click
                    'procedure
                    Run_LeftMouseBtnClickProcedure()

                End If

            End If

            'RightMouseButton Click-------------------------------------
        ElseIf mouseButton = System.Windows.Forms.MouseButtons.Right Then
            If isDemo And currentTool <> GlobalClass.TOOL.PENCIL Then
                Run_DemoMessage()
            Else
                'SIMPLE DRAW IN EFFECT IF CHECKED
                If simpleDraw = True Then
                    Run_SimpleDrawRightMouseBtnClickProcedure()
                Else
                    'All other standard tool right-mouse-down mode procedures are run in 
                    'this middle procedure and the appropriate .MouseDown tool commands 
                    'are then ran (and exported later) from the right-mouse-btn-click
                    Run_RightMouseBtnClickProcedure()

                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' There is no demo check here, unlike MouseDown, so the release procedures run for every tool
    ''' in demo mode. Positions are refreshed first so a release reads where the button came up, not
    ''' where the last move was.
    ''' </summary>
    Private Sub Event_pbDraw_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbDraw.MouseUp

        'Each time the mouse first enters the Picture Box Draw area we need to first run 
        'the procedures to record the current cursor-position and any possible offset 
        'positionings for allowing the user to move the canvas behind the draw space
        '----------------------
        mouse.Set_cursor_position()
        mouse.Set_offset_position()

        '9/19/2013 ----------------------------------------
        'Form1.vb
        '
        'This main Form1.vb module will detect and run the procedures for determining 
        'which button is clicked for the MouseUp event, the same as the separate 
        'draw_#.vb MouseDown procedures (which should run before these procedures.)  
        'Instead, this main form1.vb module will now find the specific type of mouse
        'button clicked (left or right or middle).  Then it will check for "simpleDraw"
        'to be TRUE or FALSE and determine which sub of the drawing procedures to run
        'based on that sub-condition.  This is important because if you always want
        'this 'AUTO SIMPLE DRAWING' enabled, we will need to first fix the core storage
        'for the fill-shape

        'SETUP PRELIMINARY PROCEEDURES FOR MOUSE_UP EVENT
        'This Event procedure will find out which type of mouse button was clicked and 
        'go to to the next two levels of deciding actions to be processed for the 
        'mouse-UP event.
        'The button released is the one in e.Button that is no longer held (Mono lists them all).
        Dim mouseButton As MouseButtons = e.Button And Not Control.MouseButtons
        'LeftMouseButton Up
        If mouseButton = System.Windows.Forms.MouseButtons.Left Then
            'SIMPLE DRAW IN EFFECT IF CHECKED
            If simpleDraw = True Then
                Run_SimpleDrawLeftMouseBtnReleaseProcedure()
            Else
                'All other standard tool left-mouse-down mode procedures are run in 
                'this middle procedure and the appropriate .MouseUp tool commands are 
                'then ran in the left-mouse-btn-release procedure.
                Run_LeftMouseBtnReleaseProcedure()

            End If
            'RightMouseButton Up-------------------------------
        ElseIf mouseButton = System.Windows.Forms.MouseButtons.Right Then
            'SIMPLE DRAW IN EFFECT IF CHECKED
            If simpleDraw = True Then
                Run_SimpleDrawRightMouseBtnReleaseProcedure()
            Else
                'All other standard tool right-mouse-down mode procedures are run in 
                'this middle procedure and the appropriate .MouseUp tool commands are 
                'then ran in the right-mouse-btn-release procedure.
                Run_RightMouseBtnReleaseProcedure()

            End If
        End If

    End Sub
    ''' <summary>
    ''' The value passed to Set_cursor_position is read before Set_offset_position is called, so it
    ''' is the offset left by the previous mouse event. Swapping these two lines would hand over the
    ''' current offset instead.
    ''' </summary>
    Private Sub Event_pbDraw_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbDraw.MouseMove

        'Each time the mouse first enters the Picture Box Draw area we need to first run 
        'the procedures to record the current cursor-position and any possible offset 
        'positionings for allowing the user to move the canvas behind the draw space
        '----------------------
        mouse.Set_cursor_position(mouse.Get_offset_position)
        mouse.Set_offset_position()


        'Set the cursor change is the mouse enters and exits the selection box
        'NOTE: this m_pbDraw MouseEvent add-handler procedure has now been removed from
        'the VB Designer and instead placed here and activated by this current module.  
        'What is the difference between this usage and the "old" way that Designer did 
        'these event-handler call-library additions?  Well actually, not that much: 
        'in the "old" way we had to change the names of our sub-procedures and manually
        'insert all of the required "ByVal _As System.EventArgs Handles etc...". 
        'Now, all we had to do was to use the Visual Basic Designer mouse to click our
        'desired object and then usethe drop-down menu in the upper right hand corner of 
        'this editing page.  We would then eventually find the right WithEvents item to
        'choose the specific 'event' we wanted and then VB designer would insert the 
        'appropriate line in TWO places: the Function itself AND this header part!  Now 
        'that is FLEXIBLE.  The 'Handles' command is easier for inserting from the 
        'Visual Basic Designer than having to always remember the calling syntax and 
        'changing function names in the three required places!!!


        'Run each of the other commands if the condition that either the LeftMouse or
        'RightMouse Buttons are being used for 'dragging' operations...  OK, run this
        'boundary check procedure as well!

        'BOUNDARY CHECK ----------------stopped!
        'In order to prevent the drawing tools from entering the mouseDown function 
        'of 'Draw_pencil'
        'regardless of whether the user was clicking inside or outside of the  
        'pbBoundary, 'we needed to program a 'Boundary Check' which would let us check for
        'the exact coordinates of the mouse BEFORE it gets passed to a mouseDown Event.
        ' BUT, if the mouse cursor is presently OUTSIDE of the pbBoundary we need to make 
        'sure that the mouse-click does NOT start a mouseDOWN at an imaginary 
        ' outside-point 
        'located at the pbBoundary edge at the same coordinate as the outside cursor 
        'position.  i.e., there is a such a point, p2, at that coordinate, but we don't
        'want the mouseDOWN event to start the mouseMove event at this imaginary point!
        'Rather, it should start the "Draw" mouseDown event at the beginning of where the
        'mouse ENTERS the space of the Picture box "pbDraw" area.  So, understand that a
        'point Mouse_Cursored_Position 100 pixels outside the Picture-box region as seen
        'on the screen, Mouse_Offset_Position is most likely an imaginary (ficticious)
        'point which is located where the mouse-cursor position WOULD be if the mouse
        'pointer was physically in the region as it runs alongside the Mouse_Boundary.x
        Run_BoundaryProcedure()

        '9/19/2013 ----------------------------------------
        'Form1.vb
        '
        'This main Form1.vb module will detect and run the procedures for determining 
        'which button is clicked for the MouseMove event, the same as the separate 
        'draw_#.vb MouseDown and MouseMove procedures (which should run before these 
        'procedures.)  
        'Instead, this main form1.vb module will now find the specific type of mouse
        'button clicked (left or right or middle).  Then it will check for "simpleDraw"
        'to be TRUE or FALSE and determine which sub of the drawing procedures to run
        'based on that sub-condition.  This is important because if you always want
        'this 'AUTO SIMPLE DRAWING' enabled, we will need to first fix the core storage
        'for the fill-shape or drawn objects


        'CHECK SIMPLE DRAW OPTION FLAG FIRST THEN RUN
        'The following code will check for two conditions to see if the SimpleDraw mode
        'is used or not and has the cursor been moved with the left, right or middle 
        'mouse-buttons pressed down and then draw action initialized here when the mouse
        'move is detected
        If simpleDraw = True Then
            ' In simple draw mode the drag procedure runs on every move, with or without a button
            ' held, and decides for itself whether to act.
            Run_SimpleDrawMouseDragProcedure()
        Else
            'CHECK LEFT MOUSE BUTTON FOR DRAGGING
            If mouse.Get_left_down() Then
                ' ElseIf gives the left button priority: if both buttons are held, only the left
                ' drag runs.
                Run_LeftMouseBtnDragProcedure()
                'CHECK RIGHT MOUSE BUTTON FOR DRAGGING
            ElseIf mouse.Get_right_down() Then
                Run_RightMouseBtnDragProcedure()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Simple draw is switched off both on entering and on leaving the box, so a simple-draw stroke
    ''' never carries across the edge of the drawing area.
    ''' </summary>
    Private Sub Event_pbDraw_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbDraw.MouseEnter


        Run_TurnSimpleDrawActiveOff()

    End Sub
    Private Sub Event_pbDraw_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbDraw.MouseLeave

        'When the mouse leaves the pbDraw Picture Box default to the arrow cursor
        Run_TurnSimpleDrawActiveOff()
        Run_SwitchCursorToDefault()

    End Sub
    ''' <summary>
    ''' The overlay is cleared before the canvas moves so tool marks drawn at the old scroll
    ''' position are not left on the new view.
    ''' </summary>
    Private Sub Event_hsbCanvas_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hsbCanvas.Scroll

        'Clear Tool Overlay then move the canvas and refresh the International And draw Bitmaps
        Run_ToolClearProcedure()


        ' During Scroll the bar's own Value may still hold the old position, so the new one is
        ' taken from e.NewValue. The other axis comes from the other bar. For example, scrolling
        ' to 120 while the vertical bar is at 40 copies the window starting at (120, 40) of
        ' bmp_canvas, the size of bmp_draw, onto bmp_draw at (0, 0).
        Run_CopyBitmapToBitmap(bmp_canvas, bmp_draw, New Rectangle(e.NewValue, _
        vsbCanvas.Value, bmp_draw.Width, bmp_draw.Height), New Rectangle(0, 0, _
        bmp_draw.Width, bmp_draw.Height))

        'Set Horizontal-Scroll Draw Offset
        draw_offset.X = e.NewValue


        'Draw changes to both the draw and International Bitmaps
        pbDraw.Image = bmp_draw

    End Sub
    ''' <summary>
    ''' This mirrors the horizontal handler: the new Y comes from e.NewValue and the X from
    ''' hsbCanvas.Value, and draw_offset.Y is stored after the copy.
    ''' </summary>
    Private Sub Event_vsbCanvas_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vsbCanvas.Scroll


        'Clear Tool Overlay then move the canvas And refresh the International And draw 
        'Bitmaps
        Run_ToolClearProcedure()


        Run_CopyBitmapToBitmap(bmp_canvas, bmp_draw, New Rectangle(hsbCanvas.Value, _
        e.NewValue, bmp_draw.Width, bmp_draw.Height), New Rectangle(0, 0, _
        bmp_draw.Width, bmp_draw.Height))

        'Set vertical_Scroll draw offset
        draw_offset.Y = e.NewValue

        'Draw changes to both the draw And International Bitmaps
        pbDraw.Image = bmp_draw


    End Sub
    ''' <summary>
    ''' Any top-level menu item click also runs FormClick, the same as clicking the form.
    ''' </summary>
    Private Sub Event_MenuStrip_Clicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked
        'Remove focus from picturebox tool buttons as well

        FormClick()

    End Sub
    Private Sub Event_mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click

        'Run new file procedure
        FileNew()

    End Sub
    ''' <summary>
    ''' Only opening a file is blocked in demo mode here; New, Save, Save As and Exit go through.
    ''' </summary>
    Private Sub Event_mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click

        If isDemo = True Then
            Run_DemoMessage()
        Else
            'Run open file procedure
            FileOpen()
        End If

    End Sub
    Private Sub Event_mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click

        'Issue Save command
        FileSave()

    End Sub
    Private Sub Event_mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click

        'Issue Save as command
        FileSaveAs()

    End Sub
    Private Sub Event_mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click

        'Issue Exit command
        FileExit()

    End Sub
    ''' <summary>
    ''' The overlay is cleared first so the restored image is not covered by stale tool marks.
    ''' </summary>
    Private Sub Event_mnuEditUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditUndo.Click

        'Clear Tool Overlay then run Undo Routine
        Run_ToolClearProcedure()

        ' Settings is handed the current canvas and scroll offset on every call, because scrolling
        ' can change draw_offset between one undo and the next.
        ur_draw.Settings(bmp_canvas, draw_offset)
        ur_draw.Undo()

    End Sub
    Private Sub Event_mnuEditRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRedo.Click

        'Run Redo Routine
        ur_draw.Settings(bmp_canvas, draw_offset)
        ur_draw.Redo()

    End Sub
    Private Sub Event_mnuEditCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCut.Click

        ' Cut, Copy and Delete act only while the selection box is the current tool; with any
        ' other tool the menu item does nothing.
        If currentTool = GlobalClass.TOOL.SELECTBOX Then

            'Run the settings without running the selectbox active procedure and then
            'process an adjustment to the palette texture icon graphic
            Run_SelectboxSettings()


            'Run Cut Process
            tool_selectbox.CutSelectionToClipboard()


            'Refresh Selector Boundaries
            Run_BoundaryProcedure()
        End If

    End Sub
    Private Sub Event_mnuEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCopy.Click

        If currentTool = GlobalClass.TOOL.SELECTBOX Then

            'Run the settings without running the selectbox active procedure and then
            'process an adjustment to the palette texture icon graphic
            Run_SelectboxSettings()

            'Run Copy Process
            tool_selectbox.CopySelectionToClipboard()

        End If

    End Sub
    Private Sub Event_mnuEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditPaste.Click


        ' Paste, unlike Cut and Copy, does not require the selection tool. It switches to it, but
        ' only when the clipboard holds an image; otherwise the current tool is left as it was.
        If Clipboard.ContainsImage = True Then

            'Switch to Selectbox Tool
            Run_ToolSwitchSelectbox()

            'If the SelectBox tool is already set, run the settings without running the 
            'selectbox active procedure and then process an adjustment to the palette 
            'texture icon graphic
            Run_SelectboxSettings()


            'Run Paste Process
            tool_selectbox.PasteSelectionFromClipboard()

        End If

    End Sub
    Private Sub Event_mnuEditDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditDelete.Click

        If currentTool = GlobalClass.TOOL.SELECTBOX Then

            'Run the settings without running the selectbox active procedure and then
            'process an adjustment to the palette texture icon graphic
            Run_SelectboxSettings()

            'Issue Delete command
            tool_selectbox.DeleteSelection()

            'Refresh Selector Boundaries
            Run_BoundaryProcedure()
        End If

    End Sub
    ''' <summary>
    ''' Select All always switches to the selection tool, whatever tool was active.
    ''' </summary>
    Private Sub Event_mnuEditSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditSelectAll.Click

        'Set Tool to Selectbox
        Run_ToolSwitchSelectbox()

        'Run the settings without running the selectbox active procedure and then
        'process an adjustment to the palette texture icon graphic
        Run_SelectboxSettings()


        'Select all canvas if entire bitmap is copied to draw_bitmap
        tool_selectbox.SelectAll()

    End Sub
    Private Sub Event_mnuOptionsSelectionTransparency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsSelectionTransparency.Click
        ' This copies the item's Checked state as it stands when Click is raised. If the item
        ' toggles itself on click, that is already the new state.
        transparent = mnuOptionsSelectionTransparency.Checked


    End Sub
    Private Sub Event_mnuOptionsSimpleDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsSimpleDraw.Click

        simpleDraw = mnuOptionsSimpleDraw.Checked

        ' Turning simple draw off also clears simpleDrawActive, so a half-started simple stroke
        ' does not survive. Turning it on leaves simpleDrawActive as it was.
        If simpleDraw = False Then
            'Cancel any active membership in the "Simple Draw" mode
            simpleDrawActive = False
        End If
    End Sub

    Private Sub Event_mnuHelpUsersGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpUsersGuide.Click

        'bring up the offline Users help manual pdf file
        Try
            ' A bare file name is resolved against the current working directory, which is not
            ' always the program's folder, and it opens in whatever viewer is registered for PDF.
            ' Any failure, including no registered viewer, shows the same message.
            Process.Start("SympleArt_UsersGuide.pdf")
        Catch ex As Exception
            MsgBox("Unable to find the User's Guide")
        End Try


    End Sub
    Private Sub mnuHelpLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpLicense.Click

        'GET LICENSE INFO
        Dim ShowLicense As Boolean = True
        ' ShowLicense is never set to False in this method, so the box is always shown. The text
        ' is chosen by SympleArt_Demo, which is a separate flag from the isDemo checked in the
        ' mouse and file handlers.
        Dim msg As String = String.Empty
        Dim LicenseTitle As String = String.Empty
        Dim LicenseLine1 As String = String.Empty
        Dim LicenseLine2 As String = String.Empty
        Dim LicenseLine3 As String = String.Empty
        Dim LicenseLine4 As String = String.Empty
        Dim LicenseLine5 As String = String.Empty
        Dim LicenseLine6 As String = String.Empty
        Dim LicenseLine7 As String = String.Empty
        Dim ProgramName As String = "Symple Art"
        Dim ProgramVersion As String = "1.0"

        'PROGRAM NAME & VERSION/LICENSE AGREEMENT----------
        If SympleArt_Demo = False Then
            'Commercial License - Single User
            LicenseTitle = "SINGLE USER LICENSE AGREEMENT"
            LicenseLine1 = "This product is licensed to the original purchaser only; "
            LicenseLine2 = "it may not be copied, sold, transferred, published, shared, "
            LicenseLine3 = "distributed, modified or reverse engineered for any reason."
            LicenseLine4 = "Credits in works would be appreciated but are not required."

            ' The full license uses only the first four lines; the last three stay empty.
            msg = LicenseTitle & vbCrLf & vbCrLf & LicenseLine1 & vbCrLf & LicenseLine2 & vbCrLf & LicenseLine3 & vbCrLf & LicenseLine4

        Else
            If SympleArt_Demo = True Then
                'Demonstration License - Unlimited Users

                LicenseTitle = "DEMONSTRATION VERSION"
                LicenseLine1 = "This product is licensed for demonstration purposes only!"
                LicenseLine2 = "It may not be altered, reverse engineered or tampered with"
                LicenseLine3 = "for any reason whatsoever, and is not to be used to create"
                LicenseLine4 = "works of any kind.  However, the complete Demo package"
                LicenseLine5 = "consisting of this app, quick reference and sample images"
                LicenseLine6 = "in zipped format may be copied, shared, and distributed"
                LicenseLine7 = "at no cost whatsoever (free) to other persons/organizations."

                ' The demo text joins all seven lines, each separated by a single line break, with
                ' a blank line after the title.
                msg = LicenseTitle & vbCrLf & vbCrLf & LicenseLine1 & vbCrLf & LicenseLine2 & vbCrLf & LicenseLine3 & vbCrLf & LicenseLine4 & vbCrLf & LicenseLine5 & vbCrLf & LicenseLine6 & vbCrLf & LicenseLine7
            End If
        End If

        'SHOW MESSAGE
        If ShowLicense = True Then
            ' The style values are separate flags, so adding them combines them; OkOnly is zero
            ' and adds nothing.
            MsgBox(msg, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, "LICENSE --- " & ProgramName & " v" & ProgramVersion)
        End If

    End Sub
    Private Sub Event_mnuHelpRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpRegister.Click


        'GET REGISTER INFO
        Dim LineBreak As String = "---------------------------------------------------------"
        Dim LicenseLine1 As String
        Dim LicenseLine2 As String
        Dim LicenseLine3 As String
        Dim LicenseLine4 As String
        Dim LicenseLine5 As String
        Dim LicenseLine6 As String
        Dim LicenseLine7 As String
        Dim LicenseLine8 As String
        Dim LicenseLine9 As String
        Dim LicenseLine10 As String
        Dim msg As String
        Dim ProgramName As String = "Symple Art"
        Dim ProgramVersion As String = "1.0"

        'PROGRAM NAME & VERSION/LICENSE AGREEMENT----------
        LicenseLine1 = "Register your copy of Symple Art to receive email notices"
        LicenseLine2 = "for special offers, update releases and other news."
        LicenseLine3 = "Send an email titled in the following format to register:"
        LicenseLine4 = "          TO: support4sympleart @ prinodor.example"
        LicenseLine5 = "SUBJECT: Symple Art Registration Data"
        LicenseLine6 = "Include the following information in the message body:"
        LicenseLine7 = "APPLICATION:  " & ProgramName & " " & ProgramVersion
        ' The product key is inserted as it stands, so the message shows whatever
        ' SympleArt_UserKey holds at the moment the menu is clicked.
        LicenseLine8 = "PRODUCT KEY:  " & SympleArt_UserKey
        LicenseLine9 = "FULL NAME:  Your Complete Given/Legal Name"
        LicenseLine10 = "EMAIL:   Your Email Address (Turn Off Spam filter for Prinodor)"

        msg = LicenseLine1 & vbCrLf & LicenseLine2 & vbCrLf & LineBreak & vbCrLf & vbCrLf & LicenseLine3 & vbCrLf & vbCrLf & LicenseLine4 & vbCrLf & LicenseLine5 & vbCrLf & vbCrLf & LineBreak & vbCrLf & vbCrLf & LicenseLine6 & vbCrLf & vbCrLf & LicenseLine7 & vbCrLf & vbCrLf & LicenseLine8 & vbCrLf & vbCrLf & LicenseLine9 & vbCrLf & vbCrLf & LicenseLine10

        'SHOW MESSAGE
        MsgBox(msg, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, "REGISTER --- " & ProgramName & " v" & ProgramVersion)
    End Sub
    Private Sub Event_mnuHelpPrinodor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpPrinodor.Click


        'Access the company webpage
        Process.Start("http://www.prinodor.example")

    End Sub
    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        'About Form


        Dim msg() As String = {"Symple Art was developed to enable artists to quickly", _
                            Environment.NewLine, "and easily create symmetrical patterns without the", _
                            Environment.NewLine, "need for repetitive copying and pasting to get the", _
                            Environment.NewLine, "desired effect. Symple Art files can be used with", _
                            Environment.NewLine, "Photoshop, The GIMP and other graphics applications", _
                            Environment.NewLine, "compatible with BMP, JPG, GIF, TIF and PNG formats."}

        Dim DemoSuffix As String = ""
        If SympleArt_Demo = True Then DemoSuffix = "DEMO"

        ' String.Concat joins the array with no separator, so the only line breaks are the
        ' Environment.NewLine entries placed between the text pieces.
        MsgBox(String.Concat(msg), MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, "ABOUT --- Symple Art v1.0 " & DemoSuffix)


    End Sub
    Private Sub Event_Form1_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'This event handler closes the program
        'After the X button is clicked

        'Figure the message result
        Dim msg As MsgBoxResult = MsgBoxResult.Cancel

        ' The prompt appears only while drawn is True; otherwise e.Cancel is left untouched and
        ' the form closes without asking.
        If drawn = True Then

            ' The DialogResult is cast to MsgBoxResult. This works because Yes, No and Cancel have
            ' the same numeric values in both enumerations. Closing the box with its own X or with
            ' Esc returns Cancel, which keeps the program open.
            msg = CType(MessageBox.Show("Project currently unsaved, would you like to save your work?", "Exiting", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question), MsgBoxResult)

            Select Case msg

                'IF YES SAVE WORK AND THEN CLOSE PROGRAM
                Case MsgBoxResult.Yes
                    FileSave()
                    e.Cancel = False

                    'IF NO DO NOT SAVE BUT CLOSE PROGRAM
                Case MsgBoxResult.No
                    e.Cancel = False

                    'IF CANCEL DO NOT CLOSE PROGRAM
                Case MsgBoxResult.Cancel
                    e.Cancel = True

            End Select
        End If

    End Sub
    Private Sub Event_pbModeSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbModeSelection.Click

        'Remove focus from picturebox mode buttons
        FormClick()

    End Sub
    Private Sub Event_pbToolSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbToolSelection.Click

        'Remove focus from picturebox tool buttons
        FormClick()

    End Sub
    Private Sub Event_pbToolOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbToolOptions.Click

        'Remove focus from picturebox tool options
        FormClick()

    End Sub
    ''' <summary>
    ''' This places the palette controls at fixed pixel positions. Each box's X is a base plus (box
    ''' width + 15) times its column, so all boxes in one row must share a width. For example, with
    ''' 32-pixel boxes the second mode box lands at 40 + (32 + 15) × 1 = 87.
    ''' </summary>
    Private Sub Load_SetupPictureBoxes()
        'Setup Picturebox Positions
        Dim fourColumnPbLeftMost As Integer = 40
        Dim threeColumnPbLeftMost As Integer = 65
        Dim modePbTopMost As Integer = 68
        Dim colorPbTopMost As Integer = 144
        Dim toolPbTopMost As Integer = 225
        Dim optionBrushPbTopMost As Integer = 406
        Dim optionShapeboxPbTopMost As Integer = 389

        Dim pbWidthDiff As Integer = 15

        Dim optionVerticalSpacer As Integer = 10
        Dim optionHorizontalSpacer As Integer = 10

        'Setup form widgets and controls
        lblMode.Size = New Point((pbModeFree.Width * 4) + (pbWidthDiff * 3), 13)
        ' Rows based on fourColumnPbLeftMost (40) start 25 pixels further left than rows based on
        ' threeColumnPbLeftMost (65).
        lblMode.Location = New Point(fourColumnPbLeftMost, modePbTopMost + pbModeFree.Height + optionVerticalSpacer)
        lblTool.Size = New Point((pbToolPencil.Width * 3) + (pbWidthDiff * 2), 13)
        ' The tool label sits below both tool rows: the top, plus two box heights, plus two
        ' 10-pixel gaps.
        lblTool.Location = New Point(threeColumnPbLeftMost, toolPbTopMost + pbToolPencil.Height + optionHorizontalSpacer + pbToolPencil.Height + optionVerticalSpacer)

        'Set picturebox left-most, top-most boundaries
        pbModeFree.Location = New Point(fourColumnPbLeftMost, modePbTopMost)
        pbModeVert.Location = New Point((fourColumnPbLeftMost + ((pbModeVert.Width + pbWidthDiff) * 1)), modePbTopMost)
        pbModeHori.Location = New Point((fourColumnPbLeftMost + ((pbModeHori.Width + pbWidthDiff) * 2)), modePbTopMost)
        pbModeQuad.Location = New Point((fourColumnPbLeftMost + ((pbModeQuad.Width + pbWidthDiff) * 3)), modePbTopMost)


        pbLeftColor.Location = New Point(threeColumnPbLeftMost, colorPbTopMost)
        pbRightColor.Location = New Point(threeColumnPbLeftMost + ((pbRightColor.Width + pbWidthDiff) * 1), colorPbTopMost)
        pbLinesize.Location = New Point(threeColumnPbLeftMost + ((pbRightColor.Width + pbWidthDiff) * 2), colorPbTopMost)

        ' The pencil and brush take columns 1 and 2 from the 40 base, leaving column 0 of the top
        ' tool row empty. Their width comes from pbToolBrush alone.
        pbToolPencil.Location = New Point(fourColumnPbLeftMost + ((pbToolBrush.Width + pbWidthDiff) * 1), toolPbTopMost)
        pbToolBrush.Location = New Point(fourColumnPbLeftMost + ((pbToolBrush.Width + pbWidthDiff) * 2), toolPbTopMost)
        pbToolSelectbox.Location = New Point(threeColumnPbLeftMost, toolPbTopMost + pbToolSelectbox.Height + optionVerticalSpacer)
        pbToolShapebox.Location = New Point(threeColumnPbLeftMost + ((pbToolShapebox.Width + pbWidthDiff) * 1), toolPbTopMost + pbToolShapebox.Height + optionVerticalSpacer)
        pbToolEyedropper.Location = New Point(threeColumnPbLeftMost + ((pbToolShapebox.Width + pbWidthDiff) * 2), toolPbTopMost + pbToolEyedropper.Height + optionVerticalSpacer)

        'LINESIZE PICTUREBOXES
        pbLinesizeSelection1.Location = New Point(pbLinesize.Location.X, pbLinesize.Location.Y + (pbLinesize.Height * 1))
        ' The line-size choices stack straight down under pbLinesize with no gap, one box height
        ' apart. They read pbLinesize.Location, so pbLinesize has to be placed first, as it is
        ' above.
        pbLinesizeSelection3.Location = New Point(pbLinesize.Location.X, pbLinesize.Location.Y + (pbLinesize.Height * 2))
        pbLinesizeSelection5.Location = New Point(pbLinesize.Location.X, pbLinesize.Location.Y + (pbLinesize.Height * 3))
        pbLinesizeSelection7.Location = New Point(pbLinesize.Location.X, pbLinesize.Location.Y + (pbLinesize.Height * 4))

        'Initially make them invisible as well
        Run_LinesizeHide()


        'TOOL OPTIONS
        'ShapeBox Options-------------------------------------------
        pbOptionShapeboxTriangle.Location = New Point(threeColumnPbLeftMost, optionShapeboxPbTopMost)
        pbOptionShapeboxRectangle.Location = New Point(threeColumnPbLeftMost + ((pbOptionShapeboxRectangle.Width + pbWidthDiff) * 1), optionShapeboxPbTopMost)
        pbOptionShapeboxDiamond.Location = New Point(threeColumnPbLeftMost + ((pbOptionShapeboxDiamond.Width + pbWidthDiff) * 2), optionShapeboxPbTopMost)
        ' The second shape row is pushed down by one box height plus optionHorizontalSpacer, which
        ' serves here as a vertical gap of 10.
        pbOptionShapeboxLine.Location = New Point(threeColumnPbLeftMost, optionShapeboxPbTopMost + (pbOptionShapeboxLine.Height + optionHorizontalSpacer))
        pbOptionShapeboxCircle.Location = New Point(threeColumnPbLeftMost + ((pbOptionShapeboxRectangle.Width + pbWidthDiff) * 1), optionShapeboxPbTopMost + (pbOptionShapeboxLine.Height + optionHorizontalSpacer))
        pbOptionShapeboxStar.Location = New Point(threeColumnPbLeftMost + ((pbOptionShapeboxDiamond.Width + pbWidthDiff) * 2), optionShapeboxPbTopMost + (pbOptionShapeboxLine.Height + optionHorizontalSpacer))

        'Initially hide all tool options except what's required
        Run_ShapeboxOptionsHide()


        'BrushOptions
        pbOptionBrushSquare.Location = New Point(fourColumnPbLeftMost, optionBrushPbTopMost)
        ' The brush options use the same four-column spacing from the 40 base as the mode row, at
        ' their own fixed top of 406.
        pbOptionBrushCircle.Location = New Point(fourColumnPbLeftMost + ((pbOptionBrushCircle.Width + pbWidthDiff) * 1), optionBrushPbTopMost)
        pbOptionBrushChalkVert.Location = New Point(fourColumnPbLeftMost + ((pbOptionBrushChalkVert.Width + pbWidthDiff) * 2), optionBrushPbTopMost)
        pbOptionBrushChalkHori.Location = New Point(fourColumnPbLeftMost + ((pbOptionBrushChalkHori.Width + pbWidthDiff) * 3), optionBrushPbTopMost)

        'Initially hide all tool options except what's required
        Run_BrushOptionsHide()


        'Selectbox Options
        pbOptionSelectboxFlipVert.Location = New Point(threeColumnPbLeftMost, optionShapeboxPbTopMost)
        ' The selection options share top 389 with the shape options and start at the same X, so
        ' the two groups overlap on screen. Only hiding one group keeps the other readable.
        pbOptionSelectboxFlipHori.Location = New Point(threeColumnPbLeftMost + ((pbOptionSelectboxFlipHori.Width + pbWidthDiff) * 1), optionShapeboxPbTopMost)
        pbOptionSelectboxRotate90c.Location = New Point(threeColumnPbLeftMost + ((pbOptionSelectboxRotate90c.Width + pbWidthDiff) * 2), optionShapeboxPbTopMost)

        ' The second selection row has four columns from the 40 base, one more than the first row,
        ' which starts at 65.
        pbOptionSelectboxSplitY.Location = New Point(fourColumnPbLeftMost, optionShapeboxPbTopMost + (pbOptionSelectboxSplitY.Height + optionHorizontalSpacer))
        pbOptionSelectboxSplitX.Location = New Point(fourColumnPbLeftMost + ((pbOptionSelectboxSplitX.Width + pbWidthDiff) * 1), optionShapeboxPbTopMost + (pbOptionSelectboxSplitX.Height + optionHorizontalSpacer))
        pbOptionSelectboxSplitXY.Location = New Point(fourColumnPbLeftMost + ((pbOptionSelectboxSplitXY.Width + pbWidthDiff) * 2), optionShapeboxPbTopMost + (pbOptionSelectboxSplitXY.Height + optionHorizontalSpacer))
        pbOptionSelectboxSplitAll.Location = New Point(fourColumnPbLeftMost + ((pbOptionSelectboxSplitAll.Width + pbWidthDiff) * 3), optionShapeboxPbTopMost + (pbOptionSelectboxSplitAll.Height + optionHorizontalSpacer))

        'Initially Hide all selectbox options
        Run_SelectboxOptionsHide()

    End Sub


End Class
