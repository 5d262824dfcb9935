' Form1 holds the state of the main drawing window: designer controls, public settings for a
' settings file path and version, and private drawing state made up of colours, mode, tool, shape,
' brush, line size, canvas bitmaps, custom buttons, tool objects, mirror and mouse helpers, and an
' undo/redo object. Field initializers run in declaration order when the form is constructed,
' before the constructor body calls InitializeComponent. The constructor does nothing else.
' Dispose releases the designer container and then always hands off to the base form.
Option Strict On

Imports System.Text
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pbOptionShapeboxLine As System.Windows.Forms.PictureBox
    Friend WithEvents pbOptionShapeboxStar As System.Windows.Forms.PictureBox
    Friend WithEvents pbOptionShapeboxCircle As System.Windows.Forms.PictureBox
    Friend WithEvents lblTool As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbToolEyedropper As System.Windows.Forms.PictureBox
    Friend WithEvents mnuHelpLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpRegister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpPrinodor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpUsersGuide As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' CurDir is read once, when the form is constructed, so this holds the working directory at
    ''' startup. Later changes to the current directory do not move it.
    ''' </summary>
    Public SympleArt_Fold As String = CurDir()
    Public SympleArt_File As String = "SympleArt.win"
    ''' <summary>
    ''' Built from the two fields above at construction time, which is why they must be declared
    ''' first. For example, a folder of C:\Apps gives C:\Apps\SympleArt.win. Assigning
    ''' SympleArt_Fold or SympleArt_File later does not update this value.
    ''' </summary>
    Public SympleArt_Full As String = SympleArt_Fold & "\" & SympleArt_File
    Public SympleArt_Demo As Boolean = True
    Public SympleArt_Valid As Boolean = False
    Public SympleArt_Vers As String = "1.00"
    ''' <summary>
    ''' Code page number passed to GetEncoding on the next line.
    ''' </summary>
    Public extendedascii As Integer = 28591
    ''' <summary>
    ''' The encoding object is created once from extendedascii during construction, so changing
    ''' extendedascii afterwards leaves this encoding unchanged.
    ''' </summary>
    Public encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(extendedascii)
    Public SympleArt_UserKey As String = ""
    Public SympleArt_Serial As String = ""
    Public SympleArt_Encrypt As String = "ENCRYPTION_KEY_PLACEHOLDER"

    Public new_size As Point
    Public new_backcolor As Color
    Public max_size As Point

    ''' <summary>
    ''' Separate from SympleArt_Demo above; nothing in this class ties the two flags together.
    ''' </summary>
    Public isDemo As Boolean

    Private isSaved As Boolean
    Private savedFile As String
    Private savedExt As GlobalClass.EXTENSION
    Private fileFilter As String
    Private fileFilterAll As String
    Private sbca As GlobalClass.SBCAvailable
    Private lastOpenedDirectory As String
    Private lastSavedDirectory As String

    Private currentLeftColor As Color
    Private leftCancel As Boolean
    Private currentRightColor As Color
    Private rightCancel As Boolean
    Private currentMode As GlobalClass.MMODE
    Private currentTool As GlobalClass.TOOL
    Private currentShapeboxShape As GlobalClass.SHAPE
    Private currentBrushType As GlobalClass.BRUSHTYPE
    Private currentLinesize As Integer
    Private currentOrientation As GlobalClass.ORIENTATION
    Private drawn As Boolean
    Private currentBoundary As GlobalClass.BOUNDARY
    Private transparent As Boolean
    Private simpleDraw As Boolean
    Private simpleDrawActive As Boolean

    ''' <summary>
    ''' Private drawing-state fields from here on start at their type defaults, that is Nothing,
    ''' False, zero or an empty Point, until other members of the class assign them.
    ''' </summary>
    Private canvas_size As Point
    Private draw_offset As Point

    Private pnt_end As Point

    Private bmp_canvas As Bitmap
    Private bmp_draw As Bitmap
    Private bmp_colors As Bitmap
    Private bmp_modes As Bitmap
    Private bmp_tools As Bitmap
    Private bmp_shapeboxes As Bitmap
    Private bmp_selectboxActions As Bitmap
    Private bmp_brushes As Bitmap
    Private bmp_linesizes As Bitmap
    Private bmp_linesizeSelections As Bitmap
    Private bmp_modeSelection As Bitmap
    Private bmp_toolSelection As Bitmap
    Private bmp_toolOptions As Bitmap

    Private btn_leftColor As ColorButton
    Private btn_rightColor As ColorButton
    Private btn_linesize As LinesizeButton
    Private btn_optionSelectboxFlipVert As Button
    Private btn_optionSelectboxFlipHori As Button
    Private btn_optionSelectboxRotate90c As Button
    Private btn_optionSelectboxSplitY As Button
    Private btn_optionSelectboxSplitX As Button
    Private btn_optionSelectboxSplitXY As Button
    Private btn_optionSelectboxSplitAll As Button
    Private btn_linesizeSelection1 As Button_Radio
    Private btn_linesizeSelection3 As Button_Radio
    Private btn_linesizeSelection5 As Button_Radio
    Private btn_linesizeSelection7 As Button_Radio
    Private btn_modeFree As Button_Radio
    Private btn_modeVert As Button_Radio
    Private btn_modeHori As Button_Radio
    Private btn_modeQuad As Button_Radio
    Private btn_toolPencil As Button_Radio
    Private btn_toolBrush As Button_Radio
    Private btn_toolSelectbox As Button_Radio
    Private btn_toolShapebox As Button_Radio
    Private btn_toolEyedropper As Button_Radio
    Private btn_optionShapeboxTriangle As Button_Radio
    Private btn_optionShapeboxRectangle As Button_Radio
    Private btn_optionShapeboxDiamond As Button_Radio
    Private btn_optionShapeboxLine As Button_Radio
    Private btn_optionShapeboxCircle As Button_Radio
    Private btn_optionShapeboxStar As Button_Radio
    Private btn_optionBrushSquare As Button_Radio
    Private btn_optionBrushCircle As Button_Radio
    Private btn_optionBrushChalkVert As Button_Radio
    Private btn_optionBrushChalkHori As Button_Radio

    Private tool_pencil As Pencil
    Private tool_brush As Brush
    Private tool_selectbox As Selectbox
    Private tool_shapebox As Shapebox
    Private tool_eyedropper As Eyedropper

    Private mirror As Mirror
    Private mouse As Mouse

    ''' <summary>
    ''' Starts as Nothing; the constructor here does not create it, so any use before assignment
    ''' fails.
    ''' </summary>
    Private ur_draw As UndoRedo

    ''' <summary>
    ''' All field initializers above have already run when InitializeComponent executes, so designer
    ''' code can rely on values such as SympleArt_Full and encoding.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' The container is released only on an explicit Dispose call, where disposing is True,
            ' and only if the designer actually created it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Always reached, so the form's own window and control resources are released
            ' regardless of the outcome above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
