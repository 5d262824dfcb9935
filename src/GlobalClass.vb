Public Class GlobalClass

    '----- Selection Box Available Commands -----
    'Obtained from Enumerable for Array
    Public Enum SELECTBOXCOMMAND As Integer
        ''' <summary>
        ''' Starts at 0 so the values can index an array directly.
        ''' </summary>
        FLIPVERT = 0
        FLIPHORI = 1
        ROTATE90C = 2
        ROTATE90 = 3
        SPLITY = 4
        SPLITX = 5
        SPLITXY = 6
        SPLITALL = 7
    End Enum

    '----- Boundary Type -----
    'Obtained from Enumerable
    Public Enum BOUNDARY As Integer
        NONE = 0
        SELECTBOX = 1
    End Enum

    '----- ACTION Mode Type -----
    'Obtained from Enumerable
    Public Enum ACTION As Integer
        NONE = 0
        SELECTING = 1
        MOVING = 2
    End Enum

    '----- SELECT BOX ACTION Mode -----
    'Obtained from Enumerable
    Public Enum SELECTBOXACTION As Integer
        NONE = 0
        SELECTING = 1
        MOVING = 2
    End Enum

    '----- X,Y value ----- 
    'Obtained from Enumerable for Array
    Public Enum AXIS As Integer ' Index X or Y
        ''' <summary>
        ''' Array index for the X and Y parts of a coordinate pair.
        ''' </summary>
        X = 0
        Y = 1
    End Enum

    '----- Orientation Type -----
    'Obtained from Enumerable 
    Public Enum ORIENTATION As Integer
        LEFT = 0
        RIGHT = 1
    End Enum

    '----- Position Type -----
    'Obtained from Enumerable for Array
    Public Enum POSITION As Integer
        ''' <summary>
        ''' Starts at 0 so the values index a four-element corner array.
        ''' </summary>
        TOPRIGHT = 0
        TOPLEFT = 1
        BOTTOMLEFT = 2
        BOTTOMRIGHT = 3
    End Enum

    Public Structure SBCAvailable
        Public cut, copy, paste, delete As Boolean
    End Structure

    ' CAN BE SAVED AS THEESE TYPES
    Public Enum EXTENSION As Integer
        ''' <summary>
        ''' Starts at 1 because these values are stored from and compared with
        ''' SaveFileDialog.FilterIndex, which is 1-based.
        ''' </summary>
        BMP = 1
        JPG = 2
        GIF = 3
        TIF = 4
        PNG = 5
    End Enum


#Region "MODE TYPES"

    '----- Symmetry Mode Numerical Type -----
    'Obtained from Enumerable for Array
    Public Enum MMODE As Integer                ' Need for loops
        ''' <summary>
        ''' Consecutive values from 0 so the modes can be walked in a loop or used as array indices.
        ''' </summary>
        FREE = 0
        VERT = 1
        HORI = 2
        QUAD = 3
    End Enum

    '----- Shape Type -----
    'Obtained from Enumerable for Array
    Public Enum SHAPE As Integer
        TRIANGLE = 0
        RECTANGLE = 1
        DIAMOND = 2
        LINE = 3
        CIRCLE = 4
        STAR = 5
    End Enum

    Public Enum BRUSHTYPE As Integer
        SQUARE = 0
        CIRCLE = 1
        CHALKHORI = 2
        CHALKVERT = 3
        SPRAYCAN = 4
    End Enum

    '----- Split Type -----
    'Obtained from Enumerable
    Public Enum SPLIT As Integer
        NONE = 0
        X = 1
        Y = 2
        XY = 3
        ALL = 4
    End Enum

#End Region

#Region "TOOL TYPES"
    'TOOLBOX ENUM
    Public Enum TOOL As Integer
        PENCIL = 0
        BRUSH = 1
        SELECTBOX = 2
        SHAPEBOX = 3
        EYEDROPPER = 4
    End Enum
#End Region


End Class
