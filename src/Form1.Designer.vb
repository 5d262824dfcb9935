Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.lblMode = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptionsSelectionTransparency = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptionsSimpleDraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpUsersGuide = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpPrinodor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.hsbCanvas = New System.Windows.Forms.HScrollBar()
        Me.vsbCanvas = New System.Windows.Forms.VScrollBar()
        Me.lblTool = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pbLinesizeSelection1 = New System.Windows.Forms.PictureBox()
        Me.pbLinesizeSelection3 = New System.Windows.Forms.PictureBox()
        Me.pbLinesizeSelection5 = New System.Windows.Forms.PictureBox()
        Me.pbLinesizeSelection7 = New System.Windows.Forms.PictureBox()
        Me.pbToolEyedropper = New System.Windows.Forms.PictureBox()
        Me.pbOptionShapeboxCircle = New System.Windows.Forms.PictureBox()
        Me.pbOptionShapeboxStar = New System.Windows.Forms.PictureBox()
        Me.pbOptionShapeboxLine = New System.Windows.Forms.PictureBox()
        Me.pbOptionSelectboxSplitAll = New System.Windows.Forms.PictureBox()
        Me.pbOptionSelectboxSplitXY = New System.Windows.Forms.PictureBox()
        Me.pbOptionSelectboxSplitY = New System.Windows.Forms.PictureBox()
        Me.pbOptionSelectboxSplitX = New System.Windows.Forms.PictureBox()
        Me.pbOptionSelectboxFlipHori = New System.Windows.Forms.PictureBox()
        Me.pbOptionSelectboxFlipVert = New System.Windows.Forms.PictureBox()
        Me.pbOptionSelectboxRotate90c = New System.Windows.Forms.PictureBox()
        Me.pbOptionBrushChalkVert = New System.Windows.Forms.PictureBox()
        Me.pbOptionBrushChalkHori = New System.Windows.Forms.PictureBox()
        Me.pbOptionBrushCircle = New System.Windows.Forms.PictureBox()
        Me.pbOptionBrushSquare = New System.Windows.Forms.PictureBox()
        Me.pbOptionShapeboxRectangle = New System.Windows.Forms.PictureBox()
        Me.pbOptionShapeboxDiamond = New System.Windows.Forms.PictureBox()
        Me.pbOptionShapeboxTriangle = New System.Windows.Forms.PictureBox()
        Me.pbToolShapebox = New System.Windows.Forms.PictureBox()
        Me.pbLinesize = New System.Windows.Forms.PictureBox()
        Me.pbToolSelectbox = New System.Windows.Forms.PictureBox()
        Me.pbRightColor = New System.Windows.Forms.PictureBox()
        Me.pbLeftColor = New System.Windows.Forms.PictureBox()
        Me.pbDraw = New System.Windows.Forms.PictureBox()
        Me.pbModeQuad = New System.Windows.Forms.PictureBox()
        Me.pbModeHori = New System.Windows.Forms.PictureBox()
        Me.pbModeVert = New System.Windows.Forms.PictureBox()
        Me.pbModeFree = New System.Windows.Forms.PictureBox()
        Me.pbToolBrush = New System.Windows.Forms.PictureBox()
        Me.pbToolPencil = New System.Windows.Forms.PictureBox()
        Me.pbModeSelection = New System.Windows.Forms.PictureBox()
        Me.pbToolSelection = New System.Windows.Forms.PictureBox()
        Me.pbToolOptions = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.pbLinesizeSelection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLinesizeSelection3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLinesizeSelection5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLinesizeSelection7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbToolEyedropper, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionShapeboxCircle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionShapeboxStar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionShapeboxLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionSelectboxSplitAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionSelectboxSplitXY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionSelectboxSplitY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionSelectboxSplitX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionSelectboxFlipHori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionSelectboxFlipVert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionSelectboxRotate90c, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionBrushChalkVert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionBrushChalkHori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionBrushCircle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionBrushSquare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionShapeboxRectangle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionShapeboxDiamond, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionShapeboxTriangle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbToolShapebox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLinesize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbToolSelectbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbRightColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLeftColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDraw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbModeQuad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbModeHori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbModeVert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbModeFree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbToolBrush, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbToolPencil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbModeSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbToolSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbToolOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(61, 116)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(146, 13)
        Me.lblMode.TabIndex = 6
        Me.lblMode.Text = "Mode Mirror Quad"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuOptions, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(794, 24)
        Me.MenuStrip1.TabIndex = 24
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.ToolStripSeparator1, Me.mnuFileSave, Me.mnuFileSaveAs, Me.ToolStripSeparator2, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Name = "mnuFileNew"
        Me.mnuFileNew.ShortcutKeyDisplayString = "Ctrl+N"
        Me.mnuFileNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuFileNew.Size = New System.Drawing.Size(146, 22)
        Me.mnuFileNew.Text = "New"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeyDisplayString = "Ctrl+O"
        Me.mnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Size = New System.Drawing.Size(146, 22)
        Me.mnuFileOpen.Text = "Open"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(143, 6)
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.ShortcutKeyDisplayString = "Ctrl+S"
        Me.mnuFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFileSave.Size = New System.Drawing.Size(146, 22)
        Me.mnuFileSave.Text = "Save"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Name = "mnuFileSaveAs"
        Me.mnuFileSaveAs.Size = New System.Drawing.Size(146, 22)
        Me.mnuFileSaveAs.Text = "Save As..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(143, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(146, 22)
        Me.mnuFileExit.Text = "Exit"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditUndo, Me.mnuEditRedo, Me.ToolStripSeparator4, Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste, Me.mnuEditDelete, Me.ToolStripSeparator3, Me.mnuEditSelectAll})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "Edit"
        '
        'mnuEditUndo
        '
        Me.mnuEditUndo.Name = "mnuEditUndo"
        Me.mnuEditUndo.ShortcutKeyDisplayString = "Ctrl+Z"
        Me.mnuEditUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuEditUndo.Size = New System.Drawing.Size(174, 22)
        Me.mnuEditUndo.Text = "Undo"
        '
        'mnuEditRedo
        '
        Me.mnuEditRedo.Name = "mnuEditRedo"
        Me.mnuEditRedo.ShortcutKeyDisplayString = "Ctrl+Shift+Z"
        Me.mnuEditRedo.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuEditRedo.Size = New System.Drawing.Size(174, 22)
        Me.mnuEditRedo.Text = "Redo"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(171, 6)
        '
        'mnuEditCut
        '
        Me.mnuEditCut.Name = "mnuEditCut"
        Me.mnuEditCut.ShortcutKeyDisplayString = "Ctrl+X"
        Me.mnuEditCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuEditCut.Size = New System.Drawing.Size(174, 22)
        Me.mnuEditCut.Text = "Cut"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Name = "mnuEditCopy"
        Me.mnuEditCopy.ShortcutKeyDisplayString = "Ctrl+C"
        Me.mnuEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuEditCopy.Size = New System.Drawing.Size(174, 22)
        Me.mnuEditCopy.Text = "Copy"
        '
        'mnuEditPaste
        '
        Me.mnuEditPaste.Name = "mnuEditPaste"
        Me.mnuEditPaste.ShortcutKeyDisplayString = "Ctrl+V"
        Me.mnuEditPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuEditPaste.Size = New System.Drawing.Size(174, 22)
        Me.mnuEditPaste.Text = "Paste"
        '
        'mnuEditDelete
        '
        Me.mnuEditDelete.Name = "mnuEditDelete"
        Me.mnuEditDelete.ShortcutKeyDisplayString = "Del"
        Me.mnuEditDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnuEditDelete.Size = New System.Drawing.Size(174, 22)
        Me.mnuEditDelete.Text = "Delete"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(171, 6)
        '
        'mnuEditSelectAll
        '
        Me.mnuEditSelectAll.Name = "mnuEditSelectAll"
        Me.mnuEditSelectAll.ShortcutKeyDisplayString = "Ctrl+A"
        Me.mnuEditSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuEditSelectAll.Size = New System.Drawing.Size(174, 22)
        Me.mnuEditSelectAll.Text = "Select All"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptionsSelectionTransparency, Me.ToolStripSeparator5, Me.mnuOptionsSimpleDraw})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'mnuOptionsSelectionTransparency
        '
        Me.mnuOptionsSelectionTransparency.CheckOnClick = True
        Me.mnuOptionsSelectionTransparency.Name = "mnuOptionsSelectionTransparency"
        Me.mnuOptionsSelectionTransparency.Size = New System.Drawing.Size(196, 22)
        Me.mnuOptionsSelectionTransparency.Text = "Selection Transparency"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(193, 6)
        '
        'mnuOptionsSimpleDraw
        '
        Me.mnuOptionsSimpleDraw.CheckOnClick = True
        Me.mnuOptionsSimpleDraw.Name = "mnuOptionsSimpleDraw"
        Me.mnuOptionsSimpleDraw.Size = New System.Drawing.Size(196, 22)
        Me.mnuOptionsSimpleDraw.Text = "Simple Draw"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpUsersGuide, Me.mnuHelpLicense, Me.mnuHelpRegister, Me.mnuHelpPrinodor, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "Help"
        '
        'mnuHelpUsersGuide
        '
        Me.mnuHelpUsersGuide.Name = "mnuHelpUsersGuide"
        Me.mnuHelpUsersGuide.Size = New System.Drawing.Size(152, 22)
        Me.mnuHelpUsersGuide.Text = "User's Guide"
        '
        'mnuHelpLicense
        '
        Me.mnuHelpLicense.Name = "mnuHelpLicense"
        Me.mnuHelpLicense.Size = New System.Drawing.Size(152, 22)
        Me.mnuHelpLicense.Text = "License"
        '
        'mnuHelpRegister
        '
        Me.mnuHelpRegister.Name = "mnuHelpRegister"
        Me.mnuHelpRegister.Size = New System.Drawing.Size(152, 22)
        Me.mnuHelpRegister.Text = "Register"
        '
        'mnuHelpPrinodor
        '
        Me.mnuHelpPrinodor.Name = "mnuHelpPrinodor"
        Me.mnuHelpPrinodor.Size = New System.Drawing.Size(152, 22)
        Me.mnuHelpPrinodor.Text = "Prinodor"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(152, 22)
        Me.mnuHelpAbout.Text = "About"
        '
        'hsbCanvas
        '
        Me.hsbCanvas.Enabled = False
        Me.hsbCanvas.LargeChange = 100
        Me.hsbCanvas.Location = New System.Drawing.Point(253, 540)
        Me.hsbCanvas.Name = "hsbCanvas"
        Me.hsbCanvas.Size = New System.Drawing.Size(512, 17)
        Me.hsbCanvas.TabIndex = 25
        '
        'vsbCanvas
        '
        Me.vsbCanvas.Enabled = False
        Me.vsbCanvas.LargeChange = 100
        Me.vsbCanvas.Location = New System.Drawing.Point(768, 27)
        Me.vsbCanvas.Name = "vsbCanvas"
        Me.vsbCanvas.Size = New System.Drawing.Size(17, 512)
        Me.vsbCanvas.TabIndex = 26
        '
        'lblTool
        '
        Me.lblTool.BackColor = System.Drawing.SystemColors.Control
        Me.lblTool.Location = New System.Drawing.Point(58, 279)
        Me.lblTool.Name = "lblTool"
        Me.lblTool.Size = New System.Drawing.Size(146, 13)
        Me.lblTool.TabIndex = 40
        Me.lblTool.Text = "Pencil"
        Me.lblTool.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Poor Richard", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 172)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 20)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Left"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Poor Richard", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(104, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 20)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Right"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Poor Richard", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(152, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 20)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "Width"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbLinesizeSelection1
        '
        Me.pbLinesizeSelection1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbLinesizeSelection1.Location = New System.Drawing.Point(66, 308)
        Me.pbLinesizeSelection1.Name = "pbLinesizeSelection1"
        Me.pbLinesizeSelection1.Size = New System.Drawing.Size(32, 32)
        Me.pbLinesizeSelection1.TabIndex = 12
        Me.pbLinesizeSelection1.TabStop = False
        '
        'pbLinesizeSelection3
        '
        Me.pbLinesizeSelection3.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbLinesizeSelection3.Location = New System.Drawing.Point(113, 308)
        Me.pbLinesizeSelection3.Name = "pbLinesizeSelection3"
        Me.pbLinesizeSelection3.Size = New System.Drawing.Size(32, 32)
        Me.pbLinesizeSelection3.TabIndex = 13
        Me.pbLinesizeSelection3.TabStop = False
        '
        'pbLinesizeSelection5
        '
        Me.pbLinesizeSelection5.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbLinesizeSelection5.Location = New System.Drawing.Point(160, 308)
        Me.pbLinesizeSelection5.Name = "pbLinesizeSelection5"
        Me.pbLinesizeSelection5.Size = New System.Drawing.Size(32, 32)
        Me.pbLinesizeSelection5.TabIndex = 14
        Me.pbLinesizeSelection5.TabStop = False
        '
        'pbLinesizeSelection7
        '
        Me.pbLinesizeSelection7.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbLinesizeSelection7.Location = New System.Drawing.Point(207, 308)
        Me.pbLinesizeSelection7.Name = "pbLinesizeSelection7"
        Me.pbLinesizeSelection7.Size = New System.Drawing.Size(32, 32)
        Me.pbLinesizeSelection7.TabIndex = 15
        Me.pbLinesizeSelection7.TabStop = False
        '
        'pbToolEyedropper
        '
        Me.pbToolEyedropper.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbToolEyedropper.Location = New System.Drawing.Point(207, 207)
        Me.pbToolEyedropper.Name = "pbToolEyedropper"
        Me.pbToolEyedropper.Size = New System.Drawing.Size(32, 32)
        Me.pbToolEyedropper.TabIndex = 44
        Me.pbToolEyedropper.TabStop = False
        '
        'pbOptionShapeboxCircle
        '
        Me.pbOptionShapeboxCircle.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionShapeboxCircle.Location = New System.Drawing.Point(175, 358)
        Me.pbOptionShapeboxCircle.Name = "pbOptionShapeboxCircle"
        Me.pbOptionShapeboxCircle.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionShapeboxCircle.TabIndex = 39
        Me.pbOptionShapeboxCircle.TabStop = False
        Me.pbOptionShapeboxCircle.Visible = False
        '
        'pbOptionShapeboxStar
        '
        Me.pbOptionShapeboxStar.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionShapeboxStar.Location = New System.Drawing.Point(213, 358)
        Me.pbOptionShapeboxStar.Name = "pbOptionShapeboxStar"
        Me.pbOptionShapeboxStar.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionShapeboxStar.TabIndex = 38
        Me.pbOptionShapeboxStar.TabStop = False
        Me.pbOptionShapeboxStar.Visible = False
        '
        'pbOptionShapeboxLine
        '
        Me.pbOptionShapeboxLine.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionShapeboxLine.Location = New System.Drawing.Point(137, 358)
        Me.pbOptionShapeboxLine.Name = "pbOptionShapeboxLine"
        Me.pbOptionShapeboxLine.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionShapeboxLine.TabIndex = 37
        Me.pbOptionShapeboxLine.TabStop = False
        Me.pbOptionShapeboxLine.Visible = False
        '
        'pbOptionSelectboxSplitAll
        '
        Me.pbOptionSelectboxSplitAll.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionSelectboxSplitAll.Location = New System.Drawing.Point(137, 505)
        Me.pbOptionSelectboxSplitAll.Name = "pbOptionSelectboxSplitAll"
        Me.pbOptionSelectboxSplitAll.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionSelectboxSplitAll.TabIndex = 33
        Me.pbOptionSelectboxSplitAll.TabStop = False
        Me.pbOptionSelectboxSplitAll.Visible = False
        '
        'pbOptionSelectboxSplitXY
        '
        Me.pbOptionSelectboxSplitXY.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionSelectboxSplitXY.Location = New System.Drawing.Point(99, 505)
        Me.pbOptionSelectboxSplitXY.Name = "pbOptionSelectboxSplitXY"
        Me.pbOptionSelectboxSplitXY.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionSelectboxSplitXY.TabIndex = 32
        Me.pbOptionSelectboxSplitXY.TabStop = False
        Me.pbOptionSelectboxSplitXY.Visible = False
        '
        'pbOptionSelectboxSplitY
        '
        Me.pbOptionSelectboxSplitY.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionSelectboxSplitY.Location = New System.Drawing.Point(23, 505)
        Me.pbOptionSelectboxSplitY.Name = "pbOptionSelectboxSplitY"
        Me.pbOptionSelectboxSplitY.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionSelectboxSplitY.TabIndex = 31
        Me.pbOptionSelectboxSplitY.TabStop = False
        Me.pbOptionSelectboxSplitY.Visible = False
        '
        'pbOptionSelectboxSplitX
        '
        Me.pbOptionSelectboxSplitX.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionSelectboxSplitX.Location = New System.Drawing.Point(61, 505)
        Me.pbOptionSelectboxSplitX.Name = "pbOptionSelectboxSplitX"
        Me.pbOptionSelectboxSplitX.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionSelectboxSplitX.TabIndex = 30
        Me.pbOptionSelectboxSplitX.TabStop = False
        Me.pbOptionSelectboxSplitX.Visible = False
        '
        'pbOptionSelectboxFlipHori
        '
        Me.pbOptionSelectboxFlipHori.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionSelectboxFlipHori.Location = New System.Drawing.Point(61, 460)
        Me.pbOptionSelectboxFlipHori.Name = "pbOptionSelectboxFlipHori"
        Me.pbOptionSelectboxFlipHori.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionSelectboxFlipHori.TabIndex = 29
        Me.pbOptionSelectboxFlipHori.TabStop = False
        '
        'pbOptionSelectboxFlipVert
        '
        Me.pbOptionSelectboxFlipVert.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionSelectboxFlipVert.Location = New System.Drawing.Point(23, 460)
        Me.pbOptionSelectboxFlipVert.Name = "pbOptionSelectboxFlipVert"
        Me.pbOptionSelectboxFlipVert.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionSelectboxFlipVert.TabIndex = 28
        Me.pbOptionSelectboxFlipVert.TabStop = False
        '
        'pbOptionSelectboxRotate90c
        '
        Me.pbOptionSelectboxRotate90c.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionSelectboxRotate90c.Location = New System.Drawing.Point(99, 460)
        Me.pbOptionSelectboxRotate90c.Name = "pbOptionSelectboxRotate90c"
        Me.pbOptionSelectboxRotate90c.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionSelectboxRotate90c.TabIndex = 27
        Me.pbOptionSelectboxRotate90c.TabStop = False
        '
        'pbOptionBrushChalkVert
        '
        Me.pbOptionBrushChalkVert.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionBrushChalkVert.Location = New System.Drawing.Point(99, 411)
        Me.pbOptionBrushChalkVert.Name = "pbOptionBrushChalkVert"
        Me.pbOptionBrushChalkVert.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionBrushChalkVert.TabIndex = 23
        Me.pbOptionBrushChalkVert.TabStop = False
        '
        'pbOptionBrushChalkHori
        '
        Me.pbOptionBrushChalkHori.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionBrushChalkHori.Location = New System.Drawing.Point(137, 411)
        Me.pbOptionBrushChalkHori.Name = "pbOptionBrushChalkHori"
        Me.pbOptionBrushChalkHori.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionBrushChalkHori.TabIndex = 22
        Me.pbOptionBrushChalkHori.TabStop = False
        '
        'pbOptionBrushCircle
        '
        Me.pbOptionBrushCircle.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionBrushCircle.Location = New System.Drawing.Point(61, 411)
        Me.pbOptionBrushCircle.Name = "pbOptionBrushCircle"
        Me.pbOptionBrushCircle.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionBrushCircle.TabIndex = 21
        Me.pbOptionBrushCircle.TabStop = False
        '
        'pbOptionBrushSquare
        '
        Me.pbOptionBrushSquare.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionBrushSquare.Location = New System.Drawing.Point(23, 411)
        Me.pbOptionBrushSquare.Name = "pbOptionBrushSquare"
        Me.pbOptionBrushSquare.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionBrushSquare.TabIndex = 20
        Me.pbOptionBrushSquare.TabStop = False
        '
        'pbOptionShapeboxRectangle
        '
        Me.pbOptionShapeboxRectangle.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionShapeboxRectangle.Location = New System.Drawing.Point(61, 358)
        Me.pbOptionShapeboxRectangle.Name = "pbOptionShapeboxRectangle"
        Me.pbOptionShapeboxRectangle.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionShapeboxRectangle.TabIndex = 19
        Me.pbOptionShapeboxRectangle.TabStop = False
        '
        'pbOptionShapeboxDiamond
        '
        Me.pbOptionShapeboxDiamond.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionShapeboxDiamond.Location = New System.Drawing.Point(99, 358)
        Me.pbOptionShapeboxDiamond.Name = "pbOptionShapeboxDiamond"
        Me.pbOptionShapeboxDiamond.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionShapeboxDiamond.TabIndex = 18
        Me.pbOptionShapeboxDiamond.TabStop = False
        '
        'pbOptionShapeboxTriangle
        '
        Me.pbOptionShapeboxTriangle.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbOptionShapeboxTriangle.Location = New System.Drawing.Point(23, 358)
        Me.pbOptionShapeboxTriangle.Name = "pbOptionShapeboxTriangle"
        Me.pbOptionShapeboxTriangle.Size = New System.Drawing.Size(32, 32)
        Me.pbOptionShapeboxTriangle.TabIndex = 17
        Me.pbOptionShapeboxTriangle.TabStop = False
        '
        'pbToolShapebox
        '
        Me.pbToolShapebox.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbToolShapebox.Location = New System.Drawing.Point(155, 207)
        Me.pbToolShapebox.Name = "pbToolShapebox"
        Me.pbToolShapebox.Size = New System.Drawing.Size(32, 32)
        Me.pbToolShapebox.TabIndex = 16
        Me.pbToolShapebox.TabStop = False
        '
        'pbLinesize
        '
        Me.pbLinesize.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbLinesize.Location = New System.Drawing.Point(160, 144)
        Me.pbLinesize.Name = "pbLinesize"
        Me.pbLinesize.Size = New System.Drawing.Size(32, 32)
        Me.pbLinesize.TabIndex = 11
        Me.pbLinesize.TabStop = False
        '
        'pbToolSelectbox
        '
        Me.pbToolSelectbox.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbToolSelectbox.Location = New System.Drawing.Point(108, 207)
        Me.pbToolSelectbox.Name = "pbToolSelectbox"
        Me.pbToolSelectbox.Size = New System.Drawing.Size(32, 32)
        Me.pbToolSelectbox.TabIndex = 10
        Me.pbToolSelectbox.TabStop = False
        '
        'pbRightColor
        '
        Me.pbRightColor.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbRightColor.Location = New System.Drawing.Point(114, 144)
        Me.pbRightColor.Name = "pbRightColor"
        Me.pbRightColor.Size = New System.Drawing.Size(32, 32)
        Me.pbRightColor.TabIndex = 9
        Me.pbRightColor.TabStop = False
        '
        'pbLeftColor
        '
        Me.pbLeftColor.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbLeftColor.Location = New System.Drawing.Point(66, 144)
        Me.pbLeftColor.Name = "pbLeftColor"
        Me.pbLeftColor.Size = New System.Drawing.Size(32, 32)
        Me.pbLeftColor.TabIndex = 8
        Me.pbLeftColor.TabStop = False
        '
        'pbDraw
        '
        Me.pbDraw.BackColor = System.Drawing.Color.White
        Me.pbDraw.Location = New System.Drawing.Point(253, 25)
        Me.pbDraw.Name = "pbDraw"
        Me.pbDraw.Size = New System.Drawing.Size(512, 512)
        Me.pbDraw.TabIndex = 7
        Me.pbDraw.TabStop = False
        '
        'pbModeQuad
        '
        Me.pbModeQuad.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbModeQuad.Location = New System.Drawing.Point(187, 68)
        Me.pbModeQuad.Name = "pbModeQuad"
        Me.pbModeQuad.Size = New System.Drawing.Size(32, 32)
        Me.pbModeQuad.TabIndex = 5
        Me.pbModeQuad.TabStop = False
        '
        'pbModeHori
        '
        Me.pbModeHori.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbModeHori.Location = New System.Drawing.Point(137, 68)
        Me.pbModeHori.Name = "pbModeHori"
        Me.pbModeHori.Size = New System.Drawing.Size(32, 32)
        Me.pbModeHori.TabIndex = 4
        Me.pbModeHori.TabStop = False
        '
        'pbModeVert
        '
        Me.pbModeVert.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbModeVert.Location = New System.Drawing.Point(99, 68)
        Me.pbModeVert.Name = "pbModeVert"
        Me.pbModeVert.Size = New System.Drawing.Size(32, 32)
        Me.pbModeVert.TabIndex = 3
        Me.pbModeVert.TabStop = False
        '
        'pbModeFree
        '
        Me.pbModeFree.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbModeFree.Location = New System.Drawing.Point(56, 68)
        Me.pbModeFree.Name = "pbModeFree"
        Me.pbModeFree.Size = New System.Drawing.Size(32, 32)
        Me.pbModeFree.TabIndex = 2
        Me.pbModeFree.TabStop = False
        '
        'pbToolBrush
        '
        Me.pbToolBrush.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbToolBrush.Location = New System.Drawing.Point(61, 207)
        Me.pbToolBrush.Name = "pbToolBrush"
        Me.pbToolBrush.Size = New System.Drawing.Size(32, 32)
        Me.pbToolBrush.TabIndex = 1
        Me.pbToolBrush.TabStop = False
        '
        'pbToolPencil
        '
        Me.pbToolPencil.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pbToolPencil.Location = New System.Drawing.Point(14, 207)
        Me.pbToolPencil.Name = "pbToolPencil"
        Me.pbToolPencil.Size = New System.Drawing.Size(32, 32)
        Me.pbToolPencil.TabIndex = 0
        Me.pbToolPencil.TabStop = False
        '
        'pbModeSelection
        '
        Me.pbModeSelection.BackColor = System.Drawing.SystemColors.Control
        Me.pbModeSelection.Location = New System.Drawing.Point(9, 39)
        Me.pbModeSelection.Name = "pbModeSelection"
        Me.pbModeSelection.Size = New System.Drawing.Size(236, 99)
        Me.pbModeSelection.TabIndex = 34
        Me.pbModeSelection.TabStop = False
        '
        'pbToolSelection
        '
        Me.pbToolSelection.BackColor = System.Drawing.SystemColors.Control
        Me.pbToolSelection.Location = New System.Drawing.Point(9, 193)
        Me.pbToolSelection.Name = "pbToolSelection"
        Me.pbToolSelection.Size = New System.Drawing.Size(236, 153)
        Me.pbToolSelection.TabIndex = 35
        Me.pbToolSelection.TabStop = False
        '
        'pbToolOptions
        '
        Me.pbToolOptions.BackColor = System.Drawing.SystemColors.Control
        Me.pbToolOptions.Location = New System.Drawing.Point(9, 357)
        Me.pbToolOptions.Name = "pbToolOptions"
        Me.pbToolOptions.Size = New System.Drawing.Size(236, 130)
        Me.pbToolOptions.TabIndex = 36
        Me.pbToolOptions.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 572)
        Me.Controls.Add(Me.pbLinesizeSelection1)
        Me.Controls.Add(Me.pbLinesizeSelection3)
        Me.Controls.Add(Me.pbLinesizeSelection5)
        Me.Controls.Add(Me.pbLinesizeSelection7)
        Me.Controls.Add(Me.pbToolEyedropper)
        Me.Controls.Add(Me.lblTool)
        Me.Controls.Add(Me.pbOptionShapeboxCircle)
        Me.Controls.Add(Me.pbOptionShapeboxStar)
        Me.Controls.Add(Me.pbOptionShapeboxLine)
        Me.Controls.Add(Me.pbOptionSelectboxSplitAll)
        Me.Controls.Add(Me.pbOptionSelectboxSplitXY)
        Me.Controls.Add(Me.pbOptionSelectboxSplitY)
        Me.Controls.Add(Me.pbOptionSelectboxSplitX)
        Me.Controls.Add(Me.pbOptionSelectboxFlipHori)
        Me.Controls.Add(Me.pbOptionSelectboxFlipVert)
        Me.Controls.Add(Me.pbOptionSelectboxRotate90c)
        Me.Controls.Add(Me.vsbCanvas)
        Me.Controls.Add(Me.hsbCanvas)
        Me.Controls.Add(Me.pbOptionBrushChalkVert)
        Me.Controls.Add(Me.pbOptionBrushChalkHori)
        Me.Controls.Add(Me.pbOptionBrushCircle)
        Me.Controls.Add(Me.pbOptionBrushSquare)
        Me.Controls.Add(Me.pbOptionShapeboxRectangle)
        Me.Controls.Add(Me.pbOptionShapeboxDiamond)
        Me.Controls.Add(Me.pbOptionShapeboxTriangle)
        Me.Controls.Add(Me.pbToolShapebox)
        Me.Controls.Add(Me.pbLinesize)
        Me.Controls.Add(Me.pbToolSelectbox)
        Me.Controls.Add(Me.pbRightColor)
        Me.Controls.Add(Me.pbLeftColor)
        Me.Controls.Add(Me.pbDraw)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.pbModeQuad)
        Me.Controls.Add(Me.pbModeHori)
        Me.Controls.Add(Me.pbModeVert)
        Me.Controls.Add(Me.pbModeFree)
        Me.Controls.Add(Me.pbToolBrush)
        Me.Controls.Add(Me.pbToolPencil)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pbModeSelection)
        Me.Controls.Add(Me.pbToolSelection)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pbToolOptions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Symple Art v1.0"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.pbLinesizeSelection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLinesizeSelection3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLinesizeSelection5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLinesizeSelection7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbToolEyedropper, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionShapeboxCircle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionShapeboxStar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionShapeboxLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionSelectboxSplitAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionSelectboxSplitXY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionSelectboxSplitY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionSelectboxSplitX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionSelectboxFlipHori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionSelectboxFlipVert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionSelectboxRotate90c, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionBrushChalkVert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionBrushChalkHori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionBrushCircle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionBrushSquare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionShapeboxRectangle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionShapeboxDiamond, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionShapeboxTriangle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbToolShapebox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLinesize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbToolSelectbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbRightColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLeftColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDraw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbModeQuad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbModeHori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbModeVert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbModeFree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbToolBrush, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbToolPencil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbModeSelection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbToolSelection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbToolOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
