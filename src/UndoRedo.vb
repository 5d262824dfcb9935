''' <summary>
''' Records drawing edits as pairs of a before image and an after image, each with the point where
''' it goes on a canvas bitmap. AddToUndo and AddToRedo fill the two halves of the current pair, and
''' a finished pair moves onto urStack when the next pair starts. Undo first switches from the after
''' image to the before image, then moves the current pair onto upperStack and takes the previous
''' pair from urStack; Redo walks the other way. Each step paints onto the canvas and copies the
''' visible part into the picture box bitmap.
''' </summary>
Public Class UndoRedo
    '
    'Properties to track the undoable and redoable states:
    '
    Public Enum POSDIS
        ''' <summary>
        ''' UNDO means the current pair's before image is the one shown; REDO means its after image
        ''' is shown.
        ''' </summary>
        [UNDO]
        [REDO]
    End Enum
    Private pb_draw As PictureBox
    Private bmp_draw As Bitmap
    'Simply put, the position is the DIS that is currently active. 
    '   By changing this, you are changing the DIS that is 
    '   being tracked for undo/redo.
    'Properties that will track the ability or inability to 
    '   Undo/Redo right now with the current state of the 
    '   DIS and their respective stacks.
    Private bmp_canvas As Bitmap
    ''' <summary>
    ''' The pair being filled or shown; its halves are only valid where the empty flags below say
    ''' they exist.
    ''' </summary>
    Private currentDoubleIS As DoubleIS
    ''' <summary>
    ''' Older finished pairs, newest on top, reached by Undo.
    ''' </summary>
    Private urStack As Stack
    ''' <summary>
    ''' Pairs stepped past by Undo, last undone on top; Redo gives them back, and the next add after
    ''' an undo or redo drops them.
    ''' </summary>
    Private upperStack As Stack
    Private stackMax As Integer : ' stack will not need to exceed this point.
    Private emptyUndoDIS As Boolean ' True undo isn't possible. False undo is possible
    Private emptyRedoDIS As Boolean ' True redo isn't possible. False redo is possible
    Private needsCleared As Boolean ' after an undo/redo, the first AddToundo can be added will clear redo's (as it always did)
    Private positionDIS As POSDIS
    Private offset_draw As Point

    Public Sub New(ByRef pb As PictureBox, ByRef bmp As Bitmap)
        Me.pb_draw = pb
        Me.bmp_draw = bmp
        Me.urStack = New Stack
        Me.upperStack = New Stack
        Me.stackMax = 20
        Me.ClearDIS()
        ' Starting at REDO means the first Undo only switches to the current pair's before image
        ' and keeps the pair.
        Me.positionDIS = POSDIS.REDO
    End Sub

    ''' <summary>
    ''' DrawIS paints into the canvas given here, so call this before any Undo or Redo that draws;
    ''' offset is the top-left corner of the visible area inside the canvas.
    ''' </summary>
    Public Sub Settings(ByRef canvas As Bitmap, ByRef offset As Point)
        Me.bmp_canvas = canvas
        Me.offset_draw.X = offset.X
        Me.offset_draw.Y = offset.Y
    End Sub

    ''' <summary>
    ''' From REDO it takes two calls to pass one pair: the first shows its before image, and the
    ''' second brings back the previous pair while staying at UNDO, so that pair's before image is
    ''' drawn.
    ''' </summary>
    Public Sub Undo()
        Select Case Me.positionDIS

            Case POSDIS.UNDO
                Me.GoDownChain()

            Case POSDIS.REDO
                Me.SwitchToUndo()

        End Select

        Me.DrawIS()
        Me.needsCleared = True

    End Sub
    Public Sub Redo()
        Select Case Me.positionDIS

            Case POSDIS.UNDO
                Me.SwitchToRedo()

            Case POSDIS.REDO
                Me.GoUpChain()

        End Select

        Me.DrawIS()
        Me.needsCleared = True

    End Sub


    Private Sub SwitchToUndo()
        Me.positionDIS = POSDIS.UNDO
    End Sub
    Private Sub SwitchToRedo()
        Me.positionDIS = POSDIS.REDO
    End Sub
    ''' <summary>
    ''' When urStack is empty nothing moves, and the current before image is drawn again.
    ''' </summary>
    Private Sub GoDownChain()
        If Not Me.urStack.Count >= 1 Then

        Else
            Me.PushToUpChain()
            Me.PopFromDownChain()
        End If
    End Sub
    Private Sub GoUpChain()

        If Not Me.upperStack.Count >= 1 Then

        Else
            Me.PushToDownChain()
            Me.PopFromUpChain()
        End If
    End Sub
    Private Sub PushToUpChain()

        ' Only a finished pair is moved; the flags are then marked empty so the pop that follows
        ' can refill the current pair.
        If Me.emptyUndoDIS Or Me.emptyRedoDIS Then

        Else
            Me.upperStack.Push(Me.currentDoubleIS)
            Me.emptyUndoDIS = True
            Me.emptyRedoDIS = True
        End If

    End Sub
    Private Sub PushToDownChain()
        If Me.emptyUndoDIS Or Me.emptyRedoDIS Then

        Else
            Me.urStack.Push(Me.currentDoubleIS)
            Me.emptyUndoDIS = True
            Me.emptyRedoDIS = True
        End If
    End Sub
    Private Sub PopFromUpChain()
        If Not Me.upperStack.Count >= 1 Then

        Else
            Me.currentDoubleIS = Me.upperStack.Pop
            Me.emptyUndoDIS = False
            Me.emptyRedoDIS = False
        End If
    End Sub
    Private Sub PopFromDownChain()
        If Not Me.urStack.Count >= 1 Then

        Else
            Me.currentDoubleIS = Me.urStack.Pop
            Me.emptyUndoDIS = False
            Me.emptyRedoDIS = False
        End If
    End Sub

    Private Sub DrawIS()
        ' Nothing is drawn unless the current pair has both halves.
        If Me.emptyUndoDIS Or Me.emptyRedoDIS Then

        Else

            Dim g As Graphics = Graphics.FromImage(Me.bmp_canvas)

            Select Case Me.positionDIS

                Case POSDIS.UNDO
                    g.DrawImage(currentDoubleIS.FirstGetImage, currentDoubleIS.FirstGetSpot)

                Case POSDIS.REDO
                    g.DrawImage(currentDoubleIS.SecondGetImage, currentDoubleIS.SecondGetSpot)

            End Select

            g.Dispose()

            Me.CanvasToDraw()

        End If


    End Sub
    Private Sub CanvasToDraw()
        Dim g As Graphics = Graphics.FromImage(Me.bmp_draw)

        Dim src As Rectangle
        ' For example, offset (100, 50) with a 400 by 300 display copies canvas columns 100 to 499
        ' and rows 50 to 349.
        src = New Rectangle(Me.offset_draw.X, Me.offset_draw.Y, Me.bmp_draw.Width, Me.bmp_draw.Height)

        Dim dest As Rectangle
        dest = New Rectangle(0, 0, Me.bmp_draw.Width, Me.bmp_draw.Height)

        g.DrawImage(Me.bmp_canvas, dest, src, GraphicsUnit.Pixel)

        g.Dispose()

        Me.pb_draw.Image = Me.bmp_draw

    End Sub

    Public Sub AddToUndo(ByRef bmp As Bitmap, ByRef pnt As Point)

        ' After an undo or redo, this first drops the redo chain, and it can also pop a pair back
        ' off urStack, so the trim check below sees the new count.
        Me.ResetChain()

        ' we dont want the chain to get too long
        If Me.urStack.Count >= (Me.stackMax - 1) Then
            ' With 19 or more pairs (stackMax is 20), the oldest is dropped so the stack stays
            ' near stackMax.
            Me.BreakChain()
        End If

        ' for adding undos:
        If Me.emptyUndoDIS Then
            If Me.emptyRedoDIS Then
                Me.CreateUndoDIS(bmp, pnt)
            Else
                Me.AddUndoDIS(bmp, pnt)
            End If

        Else
            If Not Me.emptyRedoDIS Then
                Me.PushToDownChain()
                Me.CreateUndoDIS(bmp, pnt)
            End If

        End If

    End Sub
    Public Sub BreakChain()
        Dim Temp As Stack = New Stack
        ' Popping everything into Temp reverses the order, so the oldest pair is on top and is
        ' disposed; pushing back restores newest on top.
        For index As Integer = 1 To Me.urStack.Count
            Temp.Push(Me.urStack.Pop)
        Next
        Temp.Pop.Dispose()
        For index As Integer = 1 To Temp.Count
            Me.urStack.Push(Temp.Pop)
        Next
    End Sub

    Public Sub AddToRedo(ByRef bmp As Bitmap, ByRef pnt As Point)

        Me.ResetChain()


        ' for adding redos:
        If Me.emptyRedoDIS Then
            If Me.emptyUndoDIS Then
                Me.CreateRedoDIS(bmp, pnt)
            Else
                Me.AddRedoDIS(bmp, pnt)
            End If

        Else
            If Not Me.emptyUndoDIS Then
                Me.PushToDownChain()
                Me.CreateRedoDIS(bmp, pnt)
            End If

        End If


    End Sub

    Private Sub ResetChain()
        If Me.needsCleared Then

            Me.ClearUpperStack()
            Me.ClearCurrentDIS()
            Me.needsCleared = False

        End If
    End Sub
    Private Sub ClearUpperStack()

        For Each DIS As DoubleIS In Me.upperStack
            DIS.Dispose()
        Next

        Me.upperStack.Clear()

    End Sub
    Private Sub ClearUrStack()

        For Each DIS As DoubleIS In Me.urStack
            DIS.Dispose()
        Next

        Me.urStack.Clear()

    End Sub
    Private Sub ClearCurrentDIS()

        Select Case Me.positionDIS

            ' At UNDO the shown pair has been undone, so it is disposed and the previous pair
            ' becomes current, shown at REDO; at REDO the current pair stays.
            Case POSDIS.UNDO

                If Not Me.emptyUndoDIS Or Not Me.emptyRedoDIS Then
                    Me.currentDoubleIS.Dispose()
                    Me.emptyUndoDIS = True
                    Me.emptyRedoDIS = True
                End If

                Me.PopFromDownChain()
                Me.positionDIS = POSDIS.REDO

        End Select


    End Sub
    Private Sub ClearDIS()
        Me.emptyUndoDIS = True
        Me.emptyRedoDIS = True
    End Sub

    'creates a new DIS object with image, point
    Private Sub CreateUndoDIS(ByRef bmp As Bitmap, ByRef pnt As Point)
        Me.currentDoubleIS = New DoubleIS()
        Me.currentDoubleIS.CreateFirst(bmp, pnt)
        Me.emptyUndoDIS = False
    End Sub
    Private Sub CreateRedoDIS(ByRef bmp As Bitmap, ByRef pnt As Point)
        Me.currentDoubleIS = New DoubleIS()
        Me.currentDoubleIS.CreateSecond(bmp, pnt)
        Me.emptyRedoDIS = False
    End Sub

    'puts the image, point into the current (potentially the next current image depending upon position) DIS
    Private Sub AddUndoDIS(ByRef bmp As Bitmap, ByRef pnt As Point)
        If Not Me.emptyUndoDIS Then

        Else
            Me.currentDoubleIS.CreateFirst(bmp, pnt)
            Me.emptyUndoDIS = False
        End If
    End Sub
    Private Sub AddRedoDIS(ByRef bmp As Bitmap, ByRef pnt As Point)
        If Not Me.emptyRedoDIS Then

        Else
            Me.currentDoubleIS.CreateSecond(bmp, pnt)
            Me.emptyRedoDIS = False
        End If
    End Sub


    ''' <summary>
    ''' Example: three stacked pairs plus a half-filled current pair give 4; upperStack is not
    ''' counted.
    ''' </summary>
    Public Function GetCount()
        Dim count = 0
        If Not Me.emptyUndoDIS Or Not Me.emptyRedoDIS Then
            count += 1
        End If
        count += urStack.Count
        Return count
    End Function

    Public Sub Reset()
        ' to start a new chain && start with an empty UndoRedo.
        Me.ClearUpperStack()
        Me.ClearUrStack()
        ' Each half is disposed only if it was filled; positionDIS and needsCleared keep their
        ' values.
        If Not Me.emptyUndoDIS Then Me.currentDoubleIS.FirstDispose()
        If Not Me.emptyRedoDIS Then Me.currentDoubleIS.SecondDispose()
        Me.ClearDIS()
    End Sub
End Class
