' (A)							(A1)
' #1  2  3  4   # _  ~  ~  _ 4  3  2   
' qr|p|        |                    ->     qr|p|        |
' ~ |p|	      | #                  ->      |p| #      | ~			C1 = (#-1)-p.x-#    C2 = 2-C1
' qr|p|        |                    ->     qr|p|        | 
' #1  2  3  4   # _  ~  ~  _ 4  3  2    
'


' (B)                  (B1)
' _	~	~	_			_	~	~	_	
' #3  2  1	# 4 		#	    4   1	2	3
' qr| |		| |         |         |             ! = 3 - 2 = 1
' ~ | | 	    | | 	->   ~	    | |	    | ~   ' = 2 + 1 = 3
' qr| |		| |		->	qr  | |	    | |
' #1  2	3	4	#	    1	2	3	4	# 
'						

' (C)	#1  2  3  4   (C1)
' _	~	~	_ #_	~	~	~	#_
' #3  2  1	# 4		4   1	|	3
' qr| |		| |		qr| 	|       3
' ~ | | 	    | | 	~   	|       2
' qr| |		| |		qr	| 		
' #1  2	3	4	#	1	2	3	#4

Public Class Mirror

    ''' <summary>
    ''' Captured once in New; later resizes of the picture box are not seen by the mirror methods.
    ''' </summary>
    Private width As Integer
    Private height As Integer

    Public Sub New(ByVal pb As PictureBox) 'Set property dimensions to the picture box size

        width = pb.Width
        height = pb.Height

    End Sub


    Public Function GetMirrorX(ByVal pnt As Point)

        Dim pntMirror As New Point

        ' Reflects across the vertical centre line; the -1 keeps results within 0 to width-1, so
        ' width 500 maps X 0 to 499 and X 10 to 489.
        pntMirror.X = width - pnt.X - 1
        pntMirror.Y = pnt.Y

        Return pntMirror

    End Function

    Public Function GetMirrorX(ByVal line As Line)

        Dim lineMirror As New Line

        ' Both ends of the line, off and pos, are reflected the same way as a point.
        lineMirror.off.X = Me.width - line.off.X - 1
        lineMirror.off.Y = line.off.Y
        lineMirror.pos.X = Me.width - line.pos.X - 1
        lineMirror.pos.Y = line.pos.Y

        Return lineMirror

    End Function


    Public Function GetMirrorY(ByVal pnt As Point)

        Dim pntMirror As New Point

        pntMirror.X = pnt.X
        ' Same reflection on the vertical axis: height 400 maps Y 0 to 399.
        pntMirror.Y = height - pnt.Y - 1

        Return pntMirror

    End Function

    Public Function GetMirrorY(ByVal line As Line)

        Dim lineMirror As New Line
        lineMirror.off.X = line.off.X
        lineMirror.off.Y = Me.height - line.off.Y - 1
        lineMirror.pos.X = line.pos.X
        lineMirror.pos.Y = Me.height - line.pos.Y - 1

        Return lineMirror

    End Function

    Public Function GetMirrorXY(ByVal pnt As Point)

        Dim pntMirror As New Point

        ' Reflects both axes, the same as applying GetMirrorX and then GetMirrorY.
        pntMirror.X = Me.width - pnt.X - 1
        pntMirror.Y = Me.height - pnt.Y - 1

        Return pntMirror

    End Function

    Public Function GetMirrorXY(ByVal line As Line)

        Dim lineMirror As New Line

        lineMirror.off.X = Me.width - line.off.X - 1
        lineMirror.off.Y = Me.height - line.off.Y - 1
        lineMirror.pos.X = Me.width - line.pos.X - 1
        lineMirror.pos.Y = Me.height - line.pos.Y - 1

        Return lineMirror

    End Function


End Class
