''' <summary>
''' Loads an animation file into zoomed frame bitmaps and encodes a stored frame back into hex text.
''' The path constructor reads the whole file as hex digits and parses a little-endian header and a
''' frame table. It turns each frame's pixel bytes into a bitmap, laid out either as a five-panel
''' cross or as a two-panel layout, and appends it to FRAMES. getBitmapInHex goes the other way for
''' one frame: it writes one bit, eight green bits or an eight-bit ColorArray index per pixel,
''' chosen by the frame's graphic type. Both directions share framesSize, so it must match the frame
''' bitmaps before encoding.
''' </summary>
<Serializable()> Public Class clsAnimationFile
    Public Description As String
    Public framesSize As Size
    Public framesCount As Integer
    Public frameRate As Integer
    ''' <summary>
    ''' Holds clsFrame objects: the constructor appends one per frame-table entry in file order, and
    ''' getBitmapInHex indexes it by frame number.
    ''' </summary>
    Public FRAMES As New ArrayList
    Public ZoomFactor As Integer
    Public ColorList As Integer
    ''' <summary>
    ''' Palette of clsCustomColor entries; type-3 encoding writes each pixel as its position in this
    ''' list.
    ''' </summary>
    Public ColorArray As New ArrayList
    Private tst As Integer
    Public CRC As Integer
    ''' <summary>
    ''' Reads framesSize.Height × framesSize.Width pixels row by row from the top-left, builds a
    ''' string of "0"/"1" characters, then packs it into hex. frameNumber must be a valid FRAMES
    ''' index and the bitmap at least framesSize, since GetPixel throws for coordinates outside the
    ''' image.
    ''' </summary>
    Public Function getBitmapInHex(ByVal frameNumber As Integer) As String
        'get the selected frame
        Dim curBmpBits As String = ""
        Dim xBmp, yBmp As Integer

        Dim usedColors As New ArrayList
        Dim colorNamesList As New ArrayList
        Dim bmpHexData As String

        Dim curFrame As clsFrame = FRAMES(frameNumber)
        Dim curFrameBitmap As Bitmap = curFrame.frameImage
        For yBmp = 0 To framesSize.Height - 1
            For xBmp = 0 To framesSize.Width - 1
                ' Type 4 adds no bits, and neither does any type outside 1 to 3, so such a frame
                ' returns an empty string.
                Select Case curFrame.graphicType
                    Case 4
                    Case 1
                        ' The pixel text is rebuilt with alpha forced to 255, so only RGB decides:
                        ' R=G=B=0 gives "0" at any alpha, and any other pixel gives "1".
                        Dim pixelText As String = curFrameBitmap.GetPixel(xBmp, yBmp).ToString
                        Dim colorValue As String = "Color [A=255, R=0, G=0, B=0]"
                        Dim r As Int16 = pixelText.Substring(pixelText.IndexOf("R=") + 2, pixelText.IndexOf(",", pixelText.IndexOf("R=") + 2) - (pixelText.IndexOf("R=") + 2))
                        Dim g As Int16 = pixelText.Substring(pixelText.IndexOf("G=") + 2, pixelText.IndexOf(",", pixelText.IndexOf("G=") + 2) - (pixelText.IndexOf("G=") + 2))
                        Dim b As Int16 = pixelText.Substring(pixelText.IndexOf("B=") + 2, pixelText.IndexOf("]", pixelText.IndexOf("B=") + 2) - (pixelText.IndexOf("B=") + 2))
                        pixelText = "Color [A=255, R=" & r & ", G=" & g & ", B=" & b & "]"
                        If pixelText = colorValue Then curBmpBits += "0" Else curBmpBits += "1"
                        curFrame.graphicType = 1
                    Case 2
                        ' Only the green channel counts, and each pixel adds exactly eight bits:
                        ' G=200 gives "11001000".
                        Dim PixelColor As Color = curFrameBitmap.GetPixel(xBmp, yBmp)
                        'convert the G component into a byte
                        curBmpBits = curBmpBits & DecToBin(PixelColor.G, 8)
                        curFrame.graphicType = 2
                    Case 3
                        Dim clrHex As Integer
                        clrHex = 0
                        Dim colorListIndex As Integer
                        Dim pixelHex As String
                        Dim pixelColor As Color = curFrameBitmap.GetPixel(xBmp, yBmp)
                        ' usedColors and colorNamesList share indexes, so convertToNearestColor
                        ' runs once per distinct pixel color within this call.
                        colorListIndex = usedColors.IndexOf(pixelColor)
                        If colorListIndex >= 0 Then
                            pixelHex = colorNamesList(colorListIndex)
                        Else
                            usedColors.Add(pixelColor)
                            ' clrHex is 0, so only an exact RGB match ends the search early;
                            ' otherwise the closest palette entry is used.
                            pixelHex = convertToNearestColor(pixelColor, clrHex)
                            colorNamesList.Add(pixelHex)
                        End If
                        Dim j As Integer
                        ' Finds the palette position of the chosen name, and the first entry with
                        ' that name wins. If none matches, the loop ends with j equal to
                        ' ColorArray.Count, and that value is written as the index.
                        For j = 0 To ColorArray.Count - 1
                            Dim paletteColor As clsCustomColor = ColorArray(j)
                            If pixelHex = paletteColor.getCustomColorName Then
                                Exit For
                            End If
                        Next
                        ' Indexes up to 255 take eight bits; DecToBin widens larger ones to 16.
                        curBmpBits = curBmpBits & DecToBin(j, 8)
                        curFrame.graphicType = 3
                End Select
            Next
        Next

        bmpHexData = ""
        ' Each character of curBmpBits is one bit, so four bits make one hex digit, most
        ' significant first. For example, "1011" gives 8+0+2+1 = 11, written "B".
        For ii = 0 To curBmpBits.Length - 1 Step 4
            ' When fewer than four bits remain, reading past the end throws and the nested
            ' handlers retry with fewer bits, so the missing low bits count as zero. Example: a
            ' tail "10" fails at ii+2 twice, then gives 1×8 + 0×4 = 8, written "8".
            Try
                bmpHexData = bmpHexData & Hex(CInt("&H" & curBmpBits(ii).ToString) * 8 + CInt("&H" & curBmpBits(ii + 1).ToString) * 4 + CInt("&H" & curBmpBits(ii + 2).ToString) * 2 + CInt("&H" & curBmpBits(ii + 3).ToString))
            Catch ex As Exception
                Try
                    bmpHexData = bmpHexData & Hex(CInt("&H" & curBmpBits(ii).ToString) * 8 + CInt("&H" & curBmpBits(ii + 1).ToString) * 4 + CInt("&H" & curBmpBits(ii + 2).ToString) * 2)
                Catch ex2 As Exception
                    Try
                        bmpHexData = bmpHexData & Hex(CInt("&H" & curBmpBits(ii).ToString) * 8 + CInt("&H" & curBmpBits(ii + 1).ToString) * 4)
                    Catch ex3 As Exception
                        Try
                            bmpHexData = bmpHexData & Hex(CInt("&H" & curBmpBits(ii).ToString) * 8)
                        Catch ex4 As Exception
                            If curFrame.graphicType = 1 Then bmpHexData = bmpHexData & "0"
                        End Try
                    End Try
                End Try
            End Try
        Next

        ' Pads to whole bytes: 12 bits give three digits such as "ABC", which becomes "ABC0".
        If Not IsEven(bmpHexData.Length) Then
            bmpHexData = bmpHexData & "0"
        End If
        getBitmapInHex = bmpHexData
    End Function
    ''' <summary>
    ''' Compares clr with each palette color by squared RGB distance. The first entry at or below
    ''' threshold is taken at once; otherwise the strictly smallest distance wins, so ties keep the
    ''' earlier entry. Example: clr (10,20,30) against (0,0,0) gives 1400 and against (16,16,16)
    ''' gives 36+16+196 = 248, so the second name is returned. An empty palette returns Nothing.
    ''' </summary>
    Private Function convertToNearestColor(ByVal clr As Color, ByVal threshold As Integer) As String
        Dim tmpColor As Color
        Dim bb, gg, rr As Integer
        Dim diffR, diffG, diffB As Integer
        Dim minDiff As Integer = Integer.MaxValue
        Dim currentDiff As Integer = 0
        Dim colorName As String
        For i = 0 To ColorArray.Count - 1
            Try
                tmpColor = ColorArray(i).getCustomColor
                rr = tmpColor.R
                gg = tmpColor.G
                bb = tmpColor.B
                diffR = clr.R
                diffG = clr.G
                diffB = clr.B
                currentDiff = ((diffR - rr) * (diffR - rr)) + ((diffG - gg) * (diffG - gg)) + ((diffB - bb) * (diffB - bb))
                If currentDiff <= threshold Then
                    colorName = ColorArray(i).getCustomColorName
                    Exit For
                Else
                    If minDiff > currentDiff Then
                        minDiff = currentDiff
                        colorName = ColorArray(i).getCustomColorName
                    End If
                End If
            Catch ex As Exception
                Exit For
            End Try
        Next
        convertToNearestColor = colorName

    End Function
    ''' <summary>
    ''' Returns DeciValue as "0"/"1" text, most significant bit first. NoOfBits grows by 8 until the
    ''' value fits: 300 exceeds 255, so it uses 16 bits and gives "0000000100101100".
    ''' </summary>
    Public Function DecToBin(ByVal DeciValue As Long, Optional NoOfBits As Integer = 8) As String
        Dim counter As Int32
        While Not DeciValue <= (2 ^ NoOfBits) - 1
            NoOfBits += 8
        End While
        For counter = 0 To NoOfBits - 1
            ' Each step isolates bit counter as 0 or 1 and prepends it, so the text is built from
            ' the least significant bit upward.
            DecToBin = ((DeciValue And 2 ^ counter) / 2 ^ counter) & DecToBin
        Next
        Return DecToBin
    End Function

    Private Function IsEven(ByVal number As Integer) As Boolean

        Return (number Mod 2 = 0)

    End Function

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Parses an 8-byte header of four little-endian 16-bit values (width, height, frame rate,
    ''' frame count), then 8-byte frame-table entries. Each entry holds a 4-byte little-endian data
    ''' offset, a type byte and a 2-byte time. A zero offset or the end of the data ends the table.
    ''' Of the header, only width and height are kept in fields.
    ''' </summary>
    Public Sub New(ByVal filePath As String, Optional ByVal NormalAnimation As Boolean = False)

        Dim fileFrameRate As Integer
        Dim fileStringValue As String

        Dim byteArray() As Byte = My.Computer.FileSystem.ReadAllBytes(filePath)

        'first convert this file to string
        Dim tmpStringValue As String = ""
        ' Every byte becomes exactly two uppercase hex digits, so byte n of the file starts at
        ' character 2n of tmpStringValue.
        For i = 0 To byteArray.Length - 1
            tmpStringValue = tmpStringValue & convHex(Hex(byteArray(i)), 2)
        Next
        fileStringValue = tmpStringValue

        Dim fileFramesCount As Integer
        Dim frameStart As Integer
        Dim Tmpindex As Integer = 0
        'For Analysis Information
        framesSize.Width = "&H" + reverseLittleEndianHexString(fileStringValue.Substring(0, 4), 4)
        framesSize.Height = "&H" + reverseLittleEndianHexString(fileStringValue.Substring(4, 4), 4)
        fileFrameRate = "&H" + reverseLittleEndianHexString(fileStringValue.Substring(8, 4), 4)
        fileFramesCount = "&H" + reverseLittleEndianHexString(fileStringValue.Substring(12, 4), 4) ' Frames Count in this animation file
        ' Drops the 16 header characters, so fileStringValue now begins at the first frame-table
        ' entry.
        fileStringValue = fileStringValue.Remove(0, 16)
        While fileStringValue.Length > 0
            ' The offset counts bytes from the start of the file, not from the table.
            frameStart = CInt("&H" + reverseLittleEndianHexString(fileStringValue.Substring(0, 8), 8))
            If frameStart = 0 Then Exit While
            Dim pFrame As New clsFrame
            'which frame index in the scene
            pFrame.frameIndex = Tmpindex
            pFrame.graphicType = fileStringValue.Substring(8, 2)
            ' Stored time times 15: bytes 04 00 give 4 and a frameTime of 60.
            pFrame.frameTime = 15 * CInt("&H" + reverseLittleEndianHexString(fileStringValue.Substring(10, 4), 4))
            Dim frameGraphic As New clsGraphic
            frameGraphic.grph_Type = pFrame.graphicType
            frameGraphic.grph_Width = framesSize.Width
            frameGraphic.grph_Height = framesSize.Height
            ' Uses tmpStringValue, which still holds the whole file, because frameStart counts
            ' from the file start, and doubling turns bytes into hex characters. It reads one byte
            ' per pixel: a 16×16 frame at offset 100 takes characters 200 to 711.
            frameGraphic.grph_Data = tmpStringValue.Substring(frameStart * 2, framesSize.Width * framesSize.Height * 2)
            Dim enableDisableFeatures = "48_G_BelteFen"
            Dim zM As Int16
            ' enableDisableFeatures is fixed, so zM is always 4.
            Select Case enableDisableFeatures
                Case "36_BG"
                    zM = 5
                Case "48_G"
                    zM = 4
                Case "48_G_Advance"
                    zM = 4
                Case "36_G"
                    zM = 5
                Case "48_G_Dravotra"
                    zM = 4
                Case "48_G_BelteFen"
                    zM = 4
            End Select
            ' NormalAnimation picks the two-panel layout; otherwise the five-panel cross is built.
            ' With zoom 4 both give a 192×192 bitmap.
            If NormalAnimation Then
                pFrame.frameImage = SaveAsSmallAnimation(frameGraphic.getBitmapFromString(zM, Color.Black, Color.Green), zM)
            Else
                pFrame.frameImage = SaveAsCrossFile(frameGraphic.getBitmapFromString(zM, Color.Black, Color.Green), zM)
            End If
            frameGraphic.grph_Width = 48
            frameGraphic.grph_Height = 48
            FRAMES.Add(pFrame)

            ' Advances to the next 8-byte table entry.
            fileStringValue = fileStringValue.Remove(0, 16)
        End While
    End Sub
    ''' <summary>
    ''' Rearranges a strip of five 16×16-cell panels into a cross on a 48×48-cell canvas. Panels one
    ''' to three form the middle band, panel four the top arm and panel five the bottom arm. Each
    ''' pixel's green value becomes the brightness in whichever channel the mask cell marks, checked
    ''' red, then green, then blue; cells with none at 255 stay transparent. frame must be at least
    ''' 80 cells wide and 16 high.
    ''' </summary>
    Private Function SaveAsCrossFile(ByVal frame As Bitmap, ByVal zoom As Integer) As Bitmap
        Dim CrossBitmap As New Bitmap(48 * zoom, 48 * zoom)
        Dim mask As Bitmap
        Dim X As Integer
        Dim Y As Integer
        Dim w As Integer
        Select Case "48_G_BelteFen"
            Case "36_BG"
                mask = My.Resources._36_BG_Mask
            Case "48_G"
                mask = My.Resources._48_G_Mask
            Case "48_G_Advance"
                mask = My.Resources._48_G_Mask
            Case "36_G"
                mask = My.Resources._36_G_Mask
            Case "48_G_Dravotra"
                mask = My.Resources._48_G_Mask
            Case "48_G_BelteFen"
                mask = My.Resources._48_G_Mask
        End Select

        w = 16
        Dim brightness As Integer
        brightness = 0
        For Y = 0 To w * zoom - 1
            For X = 0 To w * 3 * zoom - 1
                ' Pixel to cell coordinates: with zoom 4, pixel (13, 6) falls in mask cell (3, 1).
                Dim xX As Integer = Math.Floor(X / zoom)
                Dim yy As Integer = Math.Floor(Y / zoom)
                brightness = frame.GetPixel(X, Y).G
                ' Mask cell (255,0,0) with frame green 200 gives Color(255,200,0,0); a white mask
                ' cell also takes this red branch because red is checked first.
                If mask.GetPixel(xX, yy).R = 255 Then
                    CrossBitmap.SetPixel(X, Y + (w * zoom), Color.FromArgb(255, brightness, 0, 0))
                ElseIf mask.GetPixel(xX, yy).G = 255 Then
                    CrossBitmap.SetPixel(X, Y + (w * zoom), Color.FromArgb(255, 0, brightness, 0))
                ElseIf mask.GetPixel(xX, yy).B = 255 Then
                    CrossBitmap.SetPixel(X, Y + (w * zoom), Color.FromArgb(255, 0, 0, brightness))
                End If

            Next
        Next
        For Y = 0 To (w * zoom) - 1
            For X = 0 To (w * zoom) - 1
                Dim xX As Integer = Math.Floor(X / zoom)
                Dim yy As Integer = Math.Floor(Y / zoom)
                ' The fourth panel, starting 48 cells in, goes to the top arm at columns 16 to 31
                ' cells.
                brightness = frame.GetPixel(X + (w * 3 * zoom), Y).G
                If mask.GetPixel(xX + (w * 3), yy).R = 255 Then
                    CrossBitmap.SetPixel(X + (w * zoom), Y, Color.FromArgb(255, CInt(frame.GetPixel(X + (w * 3 * zoom), Y).G), 0, 0))
                ElseIf mask.GetPixel(xX + (w * 3), yy).G = 255 Then
                    CrossBitmap.SetPixel(X + (w * zoom), Y, Color.FromArgb(255, 0, CInt(frame.GetPixel(X + (w * 3 * zoom), Y).G), 0))
                ElseIf mask.GetPixel(xX + (w * 3), yy).B = 255 Then
                    CrossBitmap.SetPixel(X + (w * zoom), Y, Color.FromArgb(255, 0, 0, CInt(frame.GetPixel(X + (w * 3 * zoom), Y).G)))
                End If

            Next
        Next
        For Y = 0 To (w * zoom) - 1
            For X = 0 To (w * zoom) - 1
                Dim xX As Integer = Math.Floor(X / zoom)
                Dim yy As Integer = Math.Floor(Y / zoom)
                ' The fifth panel, starting 64 cells in, supplies the values drawn into the bottom
                ' arm at rows 32 to 47 cells.
                brightness = frame.GetPixel(X, Y).G
                If mask.GetPixel(xX + (w * 4), yy).R = 255 Then
                    CrossBitmap.SetPixel(X + (w * zoom), Y + (w * 2 * zoom), Color.FromArgb(255, CInt(frame.GetPixel(X + (w * 4 * zoom), Y).G), 0, 0))
                ElseIf mask.GetPixel(xX + (w * 4), yy).G = 255 Then
                    CrossBitmap.SetPixel(X + (w * zoom), Y + (w * 2 * zoom), Color.FromArgb(255, 0, CInt(frame.GetPixel(X + (w * 4 * zoom), Y).G), 0))
                ElseIf mask.GetPixel(xX + (w * 4), yy).B = 255 Then
                    CrossBitmap.SetPixel(X + (w * zoom), Y + (w * 2 * zoom), Color.FromArgb(255, 0, 0, CInt(frame.GetPixel(X + (w * 4 * zoom), Y).G)))
                End If

            Next
        Next
        ' Each read of a resource gives a new mask bitmap, so this one is released here.
        mask.Dispose()
        SaveAsCrossFile = CrossBitmap
    End Function
    ''' <summary>
    ''' Copies the first 16×16-cell panel into both the top and bottom arms of a 48×48-cell canvas,
    ''' and the middle row stays transparent. Only the 48_G_BelteFen branch runs.
    ''' </summary>
    Private Function SaveAsSmallAnimation(ByVal frame As Bitmap, ByVal zoom As Integer) As Bitmap
        Dim smallAnimationMR As New Bitmap(48 * zoom, 48 * zoom)
        Dim w As Integer
        w = 16
        Select Case "48_G_BelteFen"
            Case "36_BG"
                For Y = 0 To ((w - 2) * zoom) - 1
                    For X = 0 To ((w - 4) * zoom) - 1
                        smallAnimationMR.SetPixel((X + (10)) + (w * zoom), Y + 10, frame.GetPixel(X, Y))
                        smallAnimationMR.SetPixel((X + (10)) + (w * zoom), Y + ((w * 2) * zoom), frame.GetPixel(X, Y))
                    Next
                Next
            Case "48_G"
                For Y = 0 To (w * zoom) - 1
                    For X = 0 To (w * zoom) - 1
                        smallAnimationMR.SetPixel(X + (w * zoom), Y, frame.GetPixel(X, Y))
                        smallAnimationMR.SetPixel(X + (w * zoom), Y + ((w * 2) * zoom), frame.GetPixel(X, Y))
                    Next
                Next
            Case "48_G_Advance"
                For Y = 0 To (w * zoom) - 1
                    For X = 0 To (w * zoom) - 1
                        smallAnimationMR.SetPixel(X + (w * zoom), Y, frame.GetPixel(X, Y))
                        smallAnimationMR.SetPixel(X + (w * zoom), Y + ((w * 2) * zoom), frame.GetPixel(X, Y))
                    Next
                Next
            Case "36_G"
                For Y = 0 To (w * zoom) - 1
                    For X = 0 To (w * zoom) - 1
                        smallAnimationMR.SetPixel(X + (w * zoom), Y, frame.GetPixel(X, Y))
                        smallAnimationMR.SetPixel(X + (w * zoom), Y + ((w * 2) * zoom), frame.GetPixel(X, Y))
                    Next
                Next
            Case "48_G_Dravotra"
                For Y = 0 To (w * zoom) - 1
                    For X = 0 To (w * zoom) - 1
                        smallAnimationMR.SetPixel(X + (w * zoom), Y, frame.GetPixel(X, Y))
                        smallAnimationMR.SetPixel(X + (w * zoom), Y + ((w * 2) * zoom), frame.GetPixel(X, Y))
                    Next
                Next
            Case "48_G_BelteFen"
                ' With zoom 4, the 64×64-pixel square at the frame's top-left is copied to x
                ' 64–127, at y 0–63 and again at y 128–191.
                For Y = 0 To (w * zoom) - 1
                    For X = 0 To (w * zoom) - 1
                        smallAnimationMR.SetPixel(X + (w * zoom), Y, frame.GetPixel(X, Y))
                        smallAnimationMR.SetPixel(X + (w * zoom), Y + ((w * 2) * zoom), frame.GetPixel(X, Y))
                    Next
                Next
        End Select
        SaveAsSmallAnimation = smallAnimationMR
    End Function
#Region "Tools"
    ''' <summary>
    ''' Left-pads val with zeros to dig characters; longer strings come back unchanged. Hex(10) is
    ''' "A", padded to "0A".
    ''' </summary>
    Public Function convHex(ByVal val As String, ByVal dig As Integer) As String
        Try
            While val.Length < dig
                val = "0" & val
            End While
            convHex = val
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Pads val to hexDigits, then reads two-digit pairs from the end, reversing the byte order:
    ''' "3412" becomes "1234". val must be no longer than hexDigits, or the substring start goes
    ''' negative.
    ''' </summary>
    Private Function reverseLittleEndianHexString(ByVal val As String, ByVal hexDigits As Integer) As String
        While val.Length < hexDigits
            val = "0" & val
        End While
        Dim i As Integer = 0
        Dim loopValue As Integer = hexDigits
        Dim finalString As String = ""
        While i < (val.Length / 2)
            finalString += val.Substring(loopValue - 2, 2)
            i += 1
            loopValue -= 2
        End While
        reverseLittleEndianHexString = finalString
    End Function
#End Region
End Class
