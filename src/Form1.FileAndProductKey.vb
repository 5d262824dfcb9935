' Writes the canvas bitmap to disk, loads an image file into the canvas and resets the scroll
' range, and reads, stores and checks the product key. Saving goes through FileSave, which writes
' straight to savedFile in the savedExt format once isSaved is set and otherwise hands off to
' FileSaveAs, whose dialog fills those fields. LoadCanvas relies on LoadImage to swap in a new
' bmp_canvas of at least 512 by 512 pixels, then refills bmp_draw from it and rescales both scroll
' bars. GetDirectory supplies the folder each dialog opens in next. The key reaches
' SympleArt_UserKey from LoadFile_ProductKey or Get_User_ProductKey, SaveFile_ProductKey writes it
' back, and Validate_ProductKey sets SympleArt_Valid and SympleArt_Serial from it.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '`````````````````````````````````````` PRODUCT KEY MADE SIMPLE `````````````````````````````````````````````

#Region "Product Key validation"

    '-------------------------------------------------
    ' Product Key Variables
    '-------------------------------------------------

#End Region

#Region "[Sub+Function] File Menu"

    '-------------------------------------------------
    ' FILE SAVE
    '-------------------------------------------------
    Private Sub FileSave()
        Select Case isSaved       'True if saved, then save directly
            Case True
                ' savedExt holds the SaveFileDialog FilterIndex recorded by FileSaveAs, so its
                ' value from 1 to 5 picks the same format the user chose when the file was first
                ' named.
                Select Case savedExt
                    Case GlobalClass.EXTENSION.BMP
                        bmp_canvas.Save(savedFile, Imaging.ImageFormat.Bmp)
                    Case GlobalClass.EXTENSION.JPG
                        bmp_canvas.Save(savedFile, Imaging.ImageFormat.Jpeg)
                    Case GlobalClass.EXTENSION.GIF
                        bmp_canvas.Save(savedFile, Imaging.ImageFormat.Gif)
                    Case GlobalClass.EXTENSION.TIF
                        bmp_canvas.Save(savedFile, Imaging.ImageFormat.Tiff)
                    Case GlobalClass.EXTENSION.PNG
                        bmp_canvas.Save(savedFile, Imaging.ImageFormat.Png)
                End Select
                ' Reset once the bitmap is written, the same way FileSaveAs does after its first
                ' write.
                drawn = False
            Case False      'Meaning file has not been saved. Create new file.
                ' With no file name yet, the dialog path both picks the name and format and does
                ' the write.
                FileSaveAs()
        End Select
    End Sub

    '-------------------------------------------------
    ' FILE SAVE AS
    '-------------------------------------------------
    Private Sub FileSaveAs()
        Dim SaveDialog = New SaveFileDialog
        SaveDialog.Filter = fileFilter
        ' FilterIndex is 1-based, and the EXTENSION values 1 to 5 are used as indexes into
        ' fileFilter, so its entries must stay in BMP, JPG, GIF, TIF, PNG order; PNG, the fifth,
        ' is preselected.
        SaveDialog.FilterIndex = GlobalClass.EXTENSION.PNG
        SaveDialog.InitialDirectory = lastSavedDirectory

        ' vbOK and DialogResult.OK share the value 1; Cancel returns without touching savedFile,
        ' savedExt, isSaved or drawn.
        If (SaveDialog.ShowDialog() = vbOK) Then
            savedFile = SaveDialog.FileName                      'Records the file name
            savedExt = SaveDialog.FilterIndex                     'Save extension index used to save the file
            GetDirectory(SaveDialog.FileName, lastSavedDirectory) 'Change lastsaveddirectory to the latest one
            Select Case savedExt
                Case GlobalClass.EXTENSION.BMP
                    bmp_canvas.Save(savedFile, Imaging.ImageFormat.Bmp)
                Case GlobalClass.EXTENSION.JPG
                    bmp_canvas.Save(savedFile, Imaging.ImageFormat.Jpeg)
                Case GlobalClass.EXTENSION.GIF
                    bmp_canvas.Save(savedFile, Imaging.ImageFormat.Gif)
                Case GlobalClass.EXTENSION.TIF
                    bmp_canvas.Save(savedFile, Imaging.ImageFormat.Tiff)
                Case GlobalClass.EXTENSION.PNG
                    bmp_canvas.Save(savedFile, Imaging.ImageFormat.Png)
            End Select
            ' From here on, FileSave writes straight to savedFile without showing the dialog
            ' again.
            isSaved = True
            drawn = False
        End If
    End Sub

    '-------------------------------------------------
    ' FILE EXIT
    '-------------------------------------------------
    Private Sub FileExit()
        Me.Close()  'Exit to quit the application
    End Sub

#End Region

#Region "[Sub+Function] Load Canvas"

    '-------------------------------------------------
    ' LOAD CANVAS
    '-------------------------------------------------
    Private Sub LoadCanvas()
        Dim max As Integer
        ' LoadImage gets bmp_canvas by reference and may replace it with a new bitmap; on cancel
        ' or a load error it returns False, and the canvas, view and scroll bars stay as they
        ' were.
        If (LoadImage(bmp_canvas) = False) Then  'If load image is false
            Exit Sub
        End If

        Dim gfx_draw As Graphics
        gfx_draw = Graphics.FromImage(bmp_draw)
        ' Blanks the view bitmap before Run_CopyBitmapToBitmap is handed the new canvas and the
        ' view bitmap.
        gfx_draw.Clear(Color.White)
        gfx_draw.Dispose()

        Run_CopyBitmapToBitmap(bmp_canvas, bmp_draw)


        pbDraw.Image = bmp_draw

        ' max is how far the canvas extends past the visible bitmap horizontally; zero or less
        ' means it fits and the bar is disabled.
        max = bmp_canvas.Width - bmp_draw.Width

        If max > 0 Then
            hsbCanvas.Enabled = True
            ' A scroll bar's Value can only reach Maximum - LargeChange + 1, so adding LargeChange
            ' - 1 makes max the top value: a canvas 800 wide, a view 512 wide and LargeChange 10
            ' give Maximum 297 and a top Value of 288.
            hsbCanvas.Maximum = max + hsbCanvas.LargeChange - 1
        Else
            hsbCanvas.Enabled = False
        End If


        ' Same rule for the vertical bar, using the height difference.
        max = bmp_canvas.Height - bmp_draw.Height

        If max > 0 Then
            vsbCanvas.Enabled = True
            vsbCanvas.Maximum = max + vsbCanvas.LargeChange - 1
        Else
            vsbCanvas.Enabled = False
        End If

        ' Both bars restart at 0 for the new image, including a disabled bar.
        vsbCanvas.Value = 0
        hsbCanvas.Value = 0
        vsbCanvas.Refresh()
        hsbCanvas.Refresh()

        ' Runs last, after the canvas, view and scroll bars have their new state.
        Run_ToolSettings()

    End Sub

    '-------------------------------------------------
    ' LOAD IMAGE
    '-------------------------------------------------
    Private Function LoadImage(ByRef bmp As Bitmap) As Boolean

        Dim wdt As Integer = 0
        Dim tempBmp As Bitmap
        Dim gfx As Graphics
        Dim hgt As Integer = 0
        Dim openFileDialog As OpenFileDialog = New OpenFileDialog()
        Dim open As Boolean = False

        openFileDialog.Filter = fileFilterAll
        openFileDialog.InitialDirectory = lastOpenedDirectory

        ' Only an OK from the dialog can make the function return True; Cancel leaves bmp as it
        ' was and returns False.
        If openFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            open = True
            ' The folder is remembered before the file is read, so it is kept even when the load
            ' below fails.
            GetDirectory(openFileDialog.FileName, lastOpenedDirectory)

            Try
                ' Load the image from the chosen file
                tempBmp = New Bitmap(openFileDialog.FileName)
                ' Dispose of Canvas image, once the file has loaded, so a failed load keeps it
                bmp.Dispose()

                wdt = tempBmp.Width
                hgt = tempBmp.Height

                ' Either side under 512 is raised to 512: a 300 by 700 image gives a 512 by 700
                ' canvas cleared to new_backcolor, which is then passed with the image to
                ' Run_CopyBitmapToBitmap.
                If wdt < 512 Then wdt = 512
                If hgt < 512 Then hgt = 512

                ' Assigning the ByRef parameter replaces the caller's variable, which is how
                ' LoadCanvas receives its new bmp_canvas.
                bmp = New Bitmap(wdt, hgt)
                gfx = Graphics.FromImage(bmp)
                gfx.Clear(new_backcolor)
                Run_CopyBitmapToBitmap(tempBmp, bmp)
                gfx.Dispose()
                tempBmp.Dispose()

            Catch ex As Exception
                ' Any exception while reading or building the bitmap is shown to the user and
                ' turns the result into False.
                MsgBox(ex.Message)
                open = False
            End Try

        End If
        Return open
    End Function

    '-------------------------------------------------
    ' GET DIRECTORY
    '-------------------------------------------------
    Private Sub GetDirectory(ByVal path As String, ByRef dir As String)

        Dim character As String = String.Empty
        Dim iLoop As Integer = 0

        ' Walks backwards from the last character; each pass reads one character and then steps
        ' left, so the loop stops one position left of the first '/' or '\' found from the end, or
        ' after reading index 0.
        iLoop = path.Length - 1

        While (iLoop >= 0 And character <> "/" And character <> "\")
            character = path.Substring(iLoop, 1)
            iLoop -= 1
        End While

        ' Stepping forward one puts iLoop on the separator itself, so the result leaves it out:
        ' "C:\img\a.png" stops with iLoop 5, which becomes 6, and dir is "C:\img".
        iLoop += 1

        ' With no separator, or with one only at index 0, iLoop ends at 0 and dir becomes an empty
        ' string.
        dir = path.Substring(0, iLoop)

    End Sub

#End Region

#Region "[Sub+Function] Product Key"

    '-------------------------------------------------
    ' Button Function
    ' Load Product Key from File
    '-------------------------------------------------
    Private Sub LoadFile_ProductKey()
        ' Only the first line of the file is read; an empty file leaves SympleArt_UserKey as
        ' Nothing.
        Dim objReader As New IO.StreamReader(SympleArt_Full, System.Text.Encoding.ASCII)
        SympleArt_UserKey = objReader.ReadLine
        objReader.Close()
    End Sub

    '-------------------------------------------------
    ' Button Function
    ' Get User Product Key
    '-------------------------------------------------
    Private Sub Get_User_ProductKey()
        ' InputBox returns an empty string on Cancel, and the default text if OK is pressed
        ' unchanged; neither matches the 30 or 34 character layouts that Validate_ProductKey
        ' reads.
        SympleArt_UserKey = InputBox("Enter Product Key Issued by Seller" & vbCr & _
                                     "(with or without the dash '-' marks)" & vbCr & vbCr & _
                                     "Your product key does not contain the letter 'O'," & vbCr & _
                                     "only the number Zero '0' is used in Product Key.", _
                                     "SympleArt - Product Key Validation", _
                                     "Enter Product Key Here", _
                                     -1, -1)
    End Sub

    '-------------------------------------------------
    ' Button Function
    ' Save Product Key into File
    '-------------------------------------------------
    Private Sub SaveFile_ProductKey()
        Dim bool_append As Boolean = False      ' False deletes original information in file and rewrite new content
        ' Append False truncates the file, so it holds just this key and a line break, which
        ' ReadLine in LoadFile_ProductKey strips when the key is read back.
        Dim objWriter As New IO.StreamWriter(SympleArt_Full, bool_append, System.Text.Encoding.ASCII)
        objWriter.WriteLine(SympleArt_UserKey)
        objWriter.Close()
    End Sub

    '-------------------------------------------------
    ' Button Function
    ' Validating Product Key
    '-------------------------------------------------
    Private Sub Validate_ProductKey()

        Dim valbytes, xfer_num As Integer      'Used to convert character to numerical
        Dim ws, ws_words, ws_temp1, ws_temp2 As String  'Collect those going to be processed
        ws_words = ""
        ws_temp1 = ""
        ws_temp2 = ""
        ws = ""
        Dim length, printuse As Integer
        Dim string2 As String
        Dim string1, stringcrypt As String

        '--------------------------------------------
        ' Flag variables
        '--------------------------------------------
        Dim flag_keyformat_go As Boolean = True

        'Collect numerical sequence
        Dim cntr, temp, index As Integer

        '================================================================================================================
        '   SERIAL NUMBER ALGORITHM
        '================================================================================================================
        '------------------------------------------------
        ' Solve Serial #
        '------------------------------------------------
        If flag_keyformat_go = (Len(SympleArt_UserKey) = 34) Then
            ' Length is the only format check: flag_keyformat_go is True, so this branch runs
            ' exactly when the key has 34 characters. Mid is 1-based, and seven single characters
            ' become the serial.
            ws_temp1 = Mid(SympleArt_UserKey, 4, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 8, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 11, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 18, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 22, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 25, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 32, 1)
            SympleArt_Serial = ws_temp1

            ' The ten two-character pieces form the 20-character value compared with checksum2 at
            ' the end; positions read by neither list are ignored.
            ws_words = Mid(SympleArt_UserKey, 2, 2)
            ws_words += Mid(SympleArt_UserKey, 5, 2)
            ws_words += Mid(SympleArt_UserKey, 9, 2)
            ws_words += Mid(SympleArt_UserKey, 12, 2)
            ws_words += Mid(SympleArt_UserKey, 16, 2)
            ws_words += Mid(SympleArt_UserKey, 19, 2)
            ws_words += Mid(SympleArt_UserKey, 23, 2)
            ws_words += Mid(SympleArt_UserKey, 26, 2)
            ws_words += Mid(SympleArt_UserKey, 30, 2)
            ws_words += Mid(SympleArt_UserKey, 33, 2)

        ElseIf flag_keyformat_go = (Len(SympleArt_UserKey) = 30) Then
            ' A 30-character layout with the same seven serial characters and ten pairs, at
            ' positions closer together. Any other length runs neither branch: ws_words stays
            ' empty, so it never equals the 20-character checksum2, and SympleArt_Serial keeps its
            ' earlier value.
            ws_temp1 = Mid(SympleArt_UserKey, 4, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 7, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 10, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 16, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 19, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 22, 1)
            ws_temp1 += Mid(SympleArt_UserKey, 28, 1)
            SympleArt_Serial = ws_temp1

            ws_words = Mid(SympleArt_UserKey, 2, 2)
            ws_words += Mid(SympleArt_UserKey, 5, 2)
            ws_words += Mid(SympleArt_UserKey, 8, 2)
            ws_words += Mid(SympleArt_UserKey, 11, 2)
            ws_words += Mid(SympleArt_UserKey, 14, 2)
            ws_words += Mid(SympleArt_UserKey, 17, 2)
            ws_words += Mid(SympleArt_UserKey, 20, 2)
            ws_words += Mid(SympleArt_UserKey, 23, 2)
            ws_words += Mid(SympleArt_UserKey, 26, 2)
            ws_words += Mid(SympleArt_UserKey, 29, 2)
        End If

        '===============================================================================================
        '    METHOD TO CONVERT PRODUCT KEY
        '================================================================================================
        string1 = SympleArt_Encrypt + SympleArt_Serial

        '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        ' CONVERTANT String 2
        '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%

        'Collection Routine  (String2)
        string2 = ""                          ' Alpha-Numerical Collector
        ' Characters 0-9, A-N and P-Z (the letter O is left out)

        Dim advisory As String = ""
        Dim checksum1, checksum2 As String
        checksum1 = ""
        checksum2 = ""

        ' string2 gets 35 characters in order, so '0' is position 1 and 'Z' is position 35 when
        ' indexed with Mid below.
        For cntr = 48 To 57
            string2 += Chr(cntr)
        Next

        For temp = 65 To 78
            string2 += Chr(temp)
        Next
        For temp = 80 To 90
            string2 += Chr(temp)
        Next
        advisory = string1
        printuse = 20
        ' Each pass appends a copy of advisory with every character code raised by one, doubling
        ' the length until it reaches at least 20: "AB" becomes "ABBC", then "ABBCBCCD", then 16
        ' and finally 32 characters.
        Do While Len(advisory) < printuse
            If Len(advisory) <= printuse Then
                stringcrypt = ""
                For valbytes = 1 To Len(advisory)
                    stringcrypt = stringcrypt + Chr(Asc(Mid(advisory, valbytes, 1)) + 1)
                Next
                advisory = advisory + stringcrypt
            End If
        Loop

        ' Adds one '~' when the length is a multiple of 5 up to 100; the new length is no longer a
        ' multiple, so at most one is added, and a length of 20 becomes 21.
        For temp = 5 To 100 Step 5
            If Len(advisory) = temp Then advisory += "~"
        Next temp

        'Extended Code Advisory
        checksum1 = ""
        ' checksum1 starts as 20 characters of code 1 and is rebuilt by the mixing loop below.
        For temp = 0 To 19
            checksum1 = checksum1 + ChrW(1)
        Next temp
        index = 1

        ' Thirty passes over advisory: each character's code minus 32 is added, mod 256, to the
        ' checksum1 character at position index, and the string is rebuilt with only that position
        ' changed.
        For cntr = 1 To 30
            For valbytes = 1 To Len(advisory)
                xfer_num = Asc(Mid(advisory, valbytes, 1))
                xfer_num = xfer_num - 32
                ws = ""

                For temp = 1 To 20
                    length = Asc(Mid(checksum1, temp, 1))
                    If temp = index Then
                        ws = ws + Chr((length + xfer_num) Mod 256)
                    Else
                        ws = ws + Chr(length)
                    End If
                Next temp
                checksum1 = ws
                index = index + 1
                ' index advances once per character and wraps back to 1 on reaching 20, so it
                ' cycles over positions 1 to 19.
                If index = 20 Then index = 1
            Next valbytes
        Next cntr

        '---------------------------------------
        ' Solve conversion code
        '---------------------------------------
        checksum2 = ""
        index = 1
        ' Each of the 20 codes is reduced mod 35 to pick a character from string2: code 72 leaves
        ' 2, which is '1'.
        For valbytes = 1 To 20
            '------------------------------------
            ' mod value
            temp = (Asc(Mid(checksum1, valbytes, 1))) Mod Len(string2)
            If temp = 0 Then                                            ' Position zero is not valid for Mid
                ' Multiples of 35 therefore give '0', the same as a remainder of 1.
                temp = 1
            End If
            checksum2 = checksum2 & Mid(string2, temp, 1)
            index = index + 1
        Next valbytes

        '------------------------------------
        ' Validate + Register
        '------------------------------------
        If ws_words = checksum2 Then
            ' The comparison is exact and case-sensitive, so the key's pairs must use uppercase
            ' letters and no 'O' to match characters drawn from string2.
            SympleArt_Valid = True          'Flag for Valid
        Else
            SympleArt_Valid = False            'Flag for idle
        End If
    End Sub
#End Region

End Class
