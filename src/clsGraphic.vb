' Turns an encoded text string into a Bitmap, drawing each stored cell as a zoom-by-zoom block of
' pixels. getBitmapFromString reads grph_Type, grph_Width, grph_Height and grph_Data, and
' grph_Type picks the decoder. Type 1 gives one on/off bit per cell from hex digits, type 2 a
' green level per cell from hex pairs, and type 3 a palette colour per cell from hex pairs. Types
' 1 and 3 first strip the control-character framing and 'W' headers from the data, and type 1
' calls DecToBin to expand each hex digit into four bits. Decoding errors are caught, so a partly
' drawn bitmap is returned instead of an exception.
Imports System.Drawing
Imports System.Windows.Forms

Public Class clsGraphic
    Public grph_FileNumber As Integer
    Public grph_Index As Integer
    ''' <summary>
    ''' Picks the decoder in getBitmapFromString; any value other than 1, 2 or 3 makes it return
    ''' Nothing.
    ''' </summary>
    Public grph_Type As Integer
    ''' <summary>
    ''' Width and height count cells, so the bitmap is these values times zoom in pixels.
    ''' </summary>
    Public grph_Width As Integer
    Public grph_Height As Integer
    Public grph_FileName As String
    ''' <summary>
    ''' Encoded cells, which may be wrapped in Chr(1) to Chr(4) framing; types 1 and 3 strip that
    ''' framing and type 2 reads the string as it is.
    ''' </summary>
    Public grph_Data As String
    Public Function getBitmapFromString(ByVal zoom As Integer, ByVal bkColor As Color, ByVal frColor As Color) As Bitmap
        Select Case Me.grph_Type
            Case 1
                Dim bitMatrix As Bitmap
                Dim i As Integer
                Dim j As Integer
                Dim strBit As String
                ' Characters from a Chr(1) or Chr(3) through the next Chr(2) or Chr(4) are
                ' dropped. The flag is set before the test and cleared after it, so both
                ' delimiters are dropped as well.
                Dim inFraming As Boolean = False

                Dim headerCharsLeft As Integer = 0
                Dim k As Integer = 0
                For k = 0 To Me.grph_Data.Length - 1
                    If Me.grph_Data(k) = Chr(1) Or Me.grph_Data(k) = Chr(3) Then
                        inFraming = True
                    End If
                    ' A 'W' skips itself and the next eight characters, because the counter is set
                    ' to 9 and then decremented in this same pass.
                    If Me.grph_Data(k) = "W" Then
                        headerCharsLeft = 9

                    End If
                    If headerCharsLeft = 0 Then
                        If Not inFraming Then
                            ' Each kept hex digit becomes four bits, most significant first; 'A'
                            ' gives 1010.
                            strBit = strBit & DecToBin(CInt("&H" & grph_Data(k)), 4)
                        End If
                    Else
                        headerCharsLeft = headerCharsLeft - 1
                    End If
                    If Me.grph_Data(k) = Chr(2) Or Me.grph_Data(k) = Chr(4) Then
                        inFraming = False
                    End If
                Next
                Dim b As Integer
                Try
                    bitMatrix = New Bitmap(Me.grph_Width * zoom, Me.grph_Height * zoom)

                    b = 0
                    Dim gridGap As Short = 0
                    ' With zoom above 1, the last row and column of each cell are never painted
                    ' and stay transparent, so a grid shows between the cells.
                    If zoom > 1 Then gridGap = 1

                    ' Padding happens only at zoom 1, adding zeros until the string is one longer
                    ' than the pixel count: a 4x2 image with data 'F' grows from 4 to 9
                    ' characters. At a higher zoom, a short string makes strBit(b) throw, and the
                    ' outer Catch returns what was drawn so far. Empty data leaves strBit as
                    ' Nothing, which throws here and returns a blank bitmap.
                    If strBit.Length < (bitMatrix.Height * bitMatrix.Width) And zoom = 1 Then

                        For r As Integer = strBit.Length To (bitMatrix.Height * bitMatrix.Width)

                            strBit = strBit & "0"
                        Next

                    End If
                    Dim cellY, cellX As Integer
                    ' b counts cells in row-major order, so cell (x, y) uses bit y*grph_Width+x.
                    For cellY = 0 To bitMatrix.Height - 1 Step zoom
                        For cellX = 0 To bitMatrix.Width - 1 Step zoom

                            If strBit(b) = "1" Then
                                For j = 0 To zoom - 1 - gridGap
                                    For i = 0 To zoom - 1 - gridGap
                                        ' A failure on one pixel is ignored so the remaining
                                        ' pixels are still drawn.
                                        Try
                                            bitMatrix.SetPixel(cellX + i, cellY + j, frColor)
                                        Catch ex As Exception
                                        End Try
                                    Next

                                Next
                            Else
                                For j = 0 To zoom - 1 - gridGap
                                    For i = 0 To zoom - 1 - gridGap
                                        Try
                                            bitMatrix.SetPixel(cellX + i, cellY + j, bkColor)
                                        Catch ex As Exception
                                        End Try
                                    Next
                                Next
                            End If


                            b = b + 1
                        Next
                    Next

                    Return bitMatrix
                Catch ex As Exception
                    Return bitMatrix
                End Try
            ' Type 2 reads the data with no framing removed, taking two hex characters per cell as
            ' the green level; '80' gives opaque RGB (0,128,0).
            Case 2
                Dim bitMatrix As Bitmap
                Dim b As String = Me.grph_Data

                Dim i As Integer
                Dim j As Integer
                Dim k As Integer
                Dim c As Short
                Try
                    bitMatrix = New Bitmap(Me.grph_Width * zoom, Me.grph_Height * zoom)
                    i = 0
                    Dim gridGap As Short = 0
                    If zoom > 1 Then gridGap = 1

                    ' Padding happens only at zoom 1, adding zeros until the length passes the
                    ' pixel count.
                    If b.Length < (bitMatrix.Height * bitMatrix.Width * 2) And zoom = 1 Then
                        For c = b.Length To (bitMatrix.Height * bitMatrix.Width)
                            b = b & "0"
                        Next
                    End If
                    For j = 0 To bitMatrix.Height - 1 Step zoom
                        For k = 0 To bitMatrix.Width - 1 Step zoom

                            For dy As Integer = 0 To zoom - 1 - gridGap
                                For dx As Integer = 0 To zoom - 1 - gridGap
                                    Try
                                        ' A bad or missing hex pair throws here and leaves this
                                        ' pixel transparent.
                                        Dim x As Integer = CInt("&H" & b(i) & b(i + 1))
                                        Dim pixColor As Color = Color.FromArgb(0, x, 0)
                                        bitMatrix.SetPixel(k + dx, j + dy, pixColor)
                                    Catch ex As Exception
                                    End Try
                                Next
                            Next
                            i = i + 2


                        Next
                    Next
                    Return bitMatrix
                Catch ex As Exception
                    Return bitMatrix
                End Try
            ' Type 3 strips framing like type 1 but keeps the raw characters. It reads two hex
            ' characters per cell as an index into frmMain.clrObjAr and uses that element's
            ' BackColor, so '0A' selects element 10.
            Case 3
                Dim bitMatrix As Bitmap
                Dim i As Integer
                Dim j As Integer
                Dim strBit As String
                Dim inFraming As Boolean = False

                Dim headerCharsLeft As Integer = 0
                Dim k As Integer = 0
                For k = 0 To Me.grph_Data.Length - 1
                    If Me.grph_Data(k) = Chr(1) Or Me.grph_Data(k) = Chr(3) Then
                        inFraming = True
                    End If
                    If Me.grph_Data(k) = "W" Then
                        headerCharsLeft = 9

                    End If
                    If headerCharsLeft = 0 Then
                        If Not inFraming Then
                            strBit = strBit & Me.grph_Data(k)

                        End If
                    Else
                        headerCharsLeft = headerCharsLeft - 1
                    End If
                    If Me.grph_Data(k) = Chr(2) Or Me.grph_Data(k) = Chr(4) Then
                        inFraming = False
                    End If
                Next
                Dim b As Integer
                Try
                    bitMatrix = New Bitmap(Me.grph_Width * zoom, Me.grph_Height * zoom)

                    b = 0
                    Dim gridGap As Short = 0
                    If zoom > 1 Then gridGap = 1

                    If strBit.Length < (bitMatrix.Height * bitMatrix.Width * 2) And zoom = 1 Then

                        For r As Integer = strBit.Length To (bitMatrix.Height * bitMatrix.Width * 2)

                            strBit = strBit & "0"
                        Next

                    End If
                    Dim cellY, cellX As Integer
                    For cellY = 0 To bitMatrix.Height - 1 Step zoom
                        For cellX = 0 To bitMatrix.Width - 1 Step zoom


                            For j = 0 To zoom - 1 - gridGap
                                For i = 0 To zoom - 1 - gridGap

                                    Try
                                        Dim x As Integer = CInt("&H" & strBit(b) & strBit(b + 1))

                                        Dim bt As ToolStripButton

                                        ' An index outside the array, or an element that is not a
                                        ' ToolStripButton, throws, and the pixel stays
                                        ' transparent.
                                        bt = frmMain.clrObjAr(x)
                                        Dim pixColor As Color = bt.BackColor
                                        bitMatrix.SetPixel(cellX + i, cellY + j, pixColor)
                                    Catch ex As Exception
                                    End Try

                                Next
                            Next


                            ' The index moves two characters per cell, not per pixel, because
                            ' every pixel in a cell shares one colour.
                            b = b + 2

                        Next
                    Next
                    Return bitMatrix
                Catch ex As Exception
                    Return bitMatrix
                End Try

            ' Type 4 draws nothing and the function falls through to return Nothing, so callers
            ' must handle a null bitmap.
            Case 4

        End Select

    End Function
    ''' <summary>
    ''' Converts a non-negative value into a binary string with at least NoOfBits digits, adding
    ''' eight digits at a time until the value fits. For example, 10 with 4 bits gives 1010, and 300
    ''' with 8 bits gives a 16-digit string.
    ''' </summary>
    Public Function DecToBin(ByVal DeciValue As Long, Optional ByVal NoOfBits As Integer = 8) As String


        Do While DeciValue > 2 ^ NoOfBits - 1
            NoOfBits = NoOfBits + 8
        Loop
        ' Initialize string to hold the converted binary text.
        DecToBin = Nothing
        Dim Ctr As Integer = 0
        For Ctr = 0 To NoOfBits - 1
            ' Isolates bit Ctr as 0 or 1 and puts it in front of the result, so the string is
            ' built starting from the least significant bit.
            DecToBin = ((DeciValue And (2 ^ Ctr)) / (2 ^ Ctr)) & DecToBin
        Next
        Return DecToBin
    End Function
    Public Sub New()
        MyBase.New()

    End Sub
End Class
