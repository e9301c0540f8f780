''' <summary>
''' Turns one stored display item into a bracketed command string through buildMMDL. When animIndex
''' is zero, it builds a text item. Both lines pass through replaceTimeDateTemp, a flag character is
''' chosen for each line, FontIndex picks the layout, and a positive TemplateIndex appends four
''' animation references. Any other animIndex yields only a timed reference to that animation. The
''' public fields are the only state, so they must be set before buildMMDL is called, and the
''' attribute lets the whole object go through .NET serialization.
''' </summary>
<Serializable()> Public Class clsSelectedAnim
    Public Description As String
    ''' <summary>
    ''' Emitted after "pt" multiplied by 10, so a value of 5 becomes "[pt50o0]".
    ''' </summary>
    Public duration As Integer
    ''' <summary>
    ''' Zero selects the text layout; any other value is emitted as the "[a…]" number and the text,
    ''' font and template fields are ignored.
    ''' </summary>
    Public animIndex As Integer
    ''' <summary>
    ''' Only 0, 1 and 2 produce text; any other value leaves the text part of the output empty.
    ''' </summary>
    Public FontIndex As Integer
    ''' <summary>
    ''' Values above zero have 100 added before being emitted, so 3 becomes "[a103]"; zero or a
    ''' negative value adds nothing.
    ''' </summary>
    Public TemplateIndex As Integer
    ''' <summary>
    ''' May contain #TIME#, #DATE# and #TEMP#, which are swapped for percent codes before output.
    ''' </summary>
    Public line1Data As String
    Public line2Data As String
    ''' <summary>
    ''' When True, "4" instead of "3" is placed before the line text.
    ''' </summary>
    Public line1Flashing As Boolean
    Public line2Flashing As Boolean
    ''' <summary>
    ''' Read only by the 36_BG branch of FontIndex 2, where it inserts "[g2]" after the header.
    ''' </summary>
    Public BlueFrame As Boolean

    ''' <summary>
    ''' Leaves every field at its default: Nothing for strings, 0 for numbers and False for flags.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds the command from the fields without changing them. The result starts as "" and is set
    ''' only by the branch that matches, so unmatched cases return "" or just the template part.
    ''' </summary>
    Public Function buildMMDL() As String

        Dim outMMDL As String
        outMMDL = ""

        ' Text mode; any other value skips to the single-animation command in the Else part.
        If animIndex = 0 Then
            Dim line1Str As String
            Dim line2Str As String

            line1Str = ""
            line2Str = ""

            ' The flag character sits directly before the line text inside its f51 block, so
            ' "Hello" without flashing becomes "…,1,3Hello]".
            Dim line1Fl As Char
            Dim line2Fl As Char

            line1Fl = "3"c
            line2Fl = "3"c

            Try
                line1Str = replaceTimeDateTemp(Me.line1Data)
                line2Str = replaceTimeDateTemp(Me.line2Data)
            Catch ex As Exception

            End Try


            ' Each line's flag is set independently; both default to "3".
            If line1Flashing Then
                line1Fl = "4"c
            End If

            If line2Flashing Then
                line2Fl = "4"c
            End If

            Select Case FontIndex
                Case 0
                    ' The selector is a fixed string, so only the Case matching "48_G_BelteFen"
                    ' runs. The other branches must be kept in step by hand.
                    Select Case "48_G_BelteFen"
                        Case "36_BG"
                        Case "48_G"
                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo0]" _
                                & "[xy,1,1,48,8][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                & "[xy,1,10,48,7][f51,99,48,3,2," & line2Fl & line2Str & "]" _
                                & "[xy,81,1,48,8][f51,99,48,3,3," & line1Fl & line1Str & "]" _
                                & "[xy,81,10,48,7][f51,99,48,3,4," & line2Fl & line2Str & "]"

                        Case "48_G_Advance"

                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo0]" _
                                & "[xy,1,1,48,8][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                & "[xy,1,10,48,7][f51,99,48,3,2," & line2Fl & line2Str & "]" _
                                & "[xy,81,1,48,8][f51,99,48,3,3," & line1Fl & line1Str & "]" _
                                & "[xy,81,10,48,7][f51,99,48,3,4," & line2Fl & line2Str & "]"

                        Case "36_G"

                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo0]" _
                                & "[xy,1,1,36,12][f51,99,36,3,1," & line1Fl & line1Str & "]" _
                                & "[xy,61,1,36,12][f51,99,36,3,2," & line1Fl & line1Str & "]"
                        Case "48_G_Dravotra"
                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo0]" _
                                   & "[xy,1,1,48,8][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                   & "[xy,1,10,48,7][f51,99,48,3,2," & line2Fl & line2Str & "]" _
                                   & "[xy,81,1,48,8][f51,99,48,3,3," & line1Fl & line1Str & "]" _
                                   & "[xy,81,10,48,7][f51,99,48,3,4," & line2Fl & line2Str & "]"
                        Case "48_G_BelteFen"
                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo0]" _
                                   & "[xy,1,1,48,8][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                   & "[xy,1,10,48,7][f51,99,48,3,2," & line2Fl & line2Str & "]" _
                                   & "[xy,81,1,48,8][f51,99,48,3,3," & line1Fl & line1Str & "]" _
                                   & "[xy,81,10,48,7][f51,99,48,3,4," & line2Fl & line2Str & "]"
                    End Select

                Case 1
                    Select Case "48_G_BelteFen"
                        Case "36_BG"
                        Case "48_G"
                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo1]" _
                                & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                        Case "48_G_Advance"
                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo1]" _
                           & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                           & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                        Case "36_G"
                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo1]" _
                             & "[xy,1,1,36,12][f51,99,36,3,1," & line1Fl & line1Str & "]" _
                             & "[xy,61,1,36,12][f51,99,36,3,2," & line1Fl & line1Str & "]"
                        Case "48_G_Dravotra"
                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo1]" _
                             & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                             & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                        Case "48_G_BelteFen"
                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo1]" _
                          & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                          & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                    End Select

                ' Uses the same single-line layout as FontIndex 1, but the font tag depends on the
                ' text.
                Case 2
                    Select Case "48_G_BelteFen"
                        Case "36_BG"
                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp2][jl2][cf255]"
                            If BlueFrame Then
                                outMMDL = outMMDL & "[g2]"
                            End If

                            outMMDL = outMMDL & "[fo0][xy,3,3,32,8][f51,99,32,3,1," & line1Fl & line1Str & "]" _
                                       & "[xy,63,3,32,8][f51,99,32,3,2," & line1Fl & line1Str & "]"
                        Case "48_G"
                            If line1Str = "%D/%N/%Y" Then
                                line1Str = "%D.%N.%y"

                                outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo3]" _
                                    & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                    & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                            Else
                                outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo2]" _
                                    & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                    & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                            End If
                        Case "48_G_Advance"
                            If line1Str = "%D/%N/%Y" Then
                                line1Str = "%D.%N.%y"

                                outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo3]" _
                                    & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                    & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                            Else
                                outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo2]" _
                                    & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                    & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                            End If
                        Case "36_G"

                            outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo2]" _
                                & "[xy,1,1,36,12][f51,99,36,3,1," & line1Fl & line1Str & "]" _
                                & "[xy,61,1,36,12][f51,99,36,3,2," & line1Fl & line1Str & "]"
                        Case "48_G_Dravotra"
                            If line1Str = "%D/%N/%Y" Then
                                line1Str = "%D.%N.%y"

                                outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo3]" _
                                    & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                    & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                            Else
                                outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo2]" _
                                    & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                    & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                            End If
                        Case "48_G_BelteFen"
                            ' Matches only when line1Data was exactly "#DATE#". The date codes are
                            ' then rewritten to "%D.%N.%y" and [fo3] is used in place of [fo2].
                            If line1Str = "%D/%N/%Y" Then
                                line1Str = "%D.%N.%y"

                                outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo3]" _
                                    & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                    & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                            Else
                                ' Any other line-1 text, including a date with other words around
                                ' it, takes this [fo2] form unchanged.
                                outMMDL = "[et2][pt" & duration * 10 & "o0][jp3][jl3][cf255][fo2]" _
                                    & "[xy,1,1,48,16][f51,99,48,3,1," & line1Fl & line1Str & "]" _
                                    & "[xy,81,1,48,16][f51,99,48,3,2," & line1Fl & line1Str & "]"
                            End If
                    End Select
            End Select
            ' Runs after the font block, so the template tags always follow the text. This only
            ' happens in text mode.
            If TemplateIndex > 0 Then

                Select Case "48_G_BelteFen"
                    Case "36_BG"
                        outMMDL = outMMDL & "[xy,39,3,8,10][jp2][jl2][a" & TemplateIndex + 100 & "][xy,51,1,8,10][a" & TemplateIndex + 100 & "]" _
                                          & "[xy,99,3,8,10][jp2][jl2][a" & TemplateIndex + 100 & "][xy,111,1,8,10][a" & TemplateIndex + 100 & "]"

                    Case "48_G"
                        outMMDL = outMMDL & "[xy,49,1,16,16][jp2][jl2][a" & TemplateIndex + 100 & "][xy,65,1,16,16][a" & TemplateIndex + 100 & "]" _
                                          & "[xy,129,1,16,16][jp2][jl2][a" & TemplateIndex + 100 & "][xy,145,1,16,16][a" & TemplateIndex + 100 & "]"

                    Case "48_G_Advance"
                        outMMDL = outMMDL & "[xy,49,1,16,16][jp2][jl2][a" & TemplateIndex + 100 & "][xy,65,1,16,16][a" & TemplateIndex + 100 & "]" _
                                         & "[xy,129,1,16,16][jp2][jl2][a" & TemplateIndex + 100 & "][xy,145,1,16,16][a" & TemplateIndex + 100 & "]"
                    Case "36_G"
                        outMMDL = outMMDL & "[xy,37,1,12,12][jp2][jl2][a" & TemplateIndex + 100 & "][xy,49,1,12,12][a" & TemplateIndex + 100 & "]" _
                                          & "[xy,97,1,12,12][jp2][jl2][a" & TemplateIndex + 100 & "][xy,109,1,12,12][a" & TemplateIndex + 100 & "]"
                    Case "48_G_Dravotra"
                        outMMDL = outMMDL & "[xy,49,1,16,16][jp2][jl2][a" & TemplateIndex + 100 & "][xy,65,1,16,16][a" & TemplateIndex + 100 & "]" _
                                          & "[xy,129,1,16,16][jp2][jl2][a" & TemplateIndex + 100 & "][xy,145,1,16,16][a" & TemplateIndex + 100 & "]"
                    Case "48_G_BelteFen"
                        ' For TemplateIndex 2 this appends four "[a102]" references, each in its
                        ' own xy block, with [jp2][jl2] set before the first of each pair.
                        outMMDL = outMMDL & "[xy,49,1,16,16][jp2][jl2][a" & TemplateIndex + 100 & "][xy,65,1,16,16][a" & TemplateIndex + 100 & "]" _
                                          & "[xy,129,1,16,16][jp2][jl2][a" & TemplateIndex + 100 & "][xy,145,1,16,16][a" & TemplateIndex + 100 & "]"
                End Select
            End If
        Else

            ' Animation mode emits no [et2] header, no text and no template. For animIndex 7 and
            ' duration 3, the active branch gives "[pt30o0][xy,1,1,160,16][jp2][jl2][a7]".
            Select Case "48_G_BelteFen"
                Case "36_BG"
                    outMMDL = "[pt" & duration * 10 & "o0]" _
                    & "[xy,1,1,120,12][jp2][jl2][a" & animIndex & "]"
                Case "48_G"
                    outMMDL = "[pt" & duration * 10 & "o0]" _
                    & "[xy,1,1,160,16][jp2][jl2][a" & animIndex & "]"

                Case "48_G_Advance"
                    outMMDL = "[pt" & duration * 10 & "o0]" _
                    & "[xy,1,1,160,16][jp2][jl2][a" & animIndex & "]"

                Case "36_G"
                    outMMDL = "[pt" & duration * 10 & "o0]" _
                     & "[xy,1,1,120,12][jp2][jl2][a" & animIndex & "]"
                Case "48_G_Dravotra"
                    outMMDL = "[pt" & duration * 10 & "o0]" _
                    & "[xy,1,1,160,16][jp2][jl2][a" & animIndex & "]"
                Case "48_G_BelteFen"
                    outMMDL = "[pt" & duration * 10 & "o0]" _
                    & "[xy,1,1,160,16][jp2][jl2][a" & animIndex & "]"
            End Select
        End If

        ' Returns "" when nothing matched, for example FontIndex 5 with TemplateIndex 0.
        Return outMMDL

    End Function

    ''' <summary>
    ''' Replaces the three tokens in turn with String.Replace, which matches case-sensitively, so
    ''' "#time#" stays as written. The inserted codes contain no "#", so a later replacement cannot
    ''' alter an earlier one; "At #TIME#" becomes "At %H%%%M". Calling it on Nothing throws, and
    ''' buildMMDL catches that.
    ''' </summary>
    Private Function replaceTimeDateTemp(ByVal myString As String) As String
        myString = myString.Replace("#TIME#", "%H%%%M")
        myString = myString.Replace("#DATE#", "%D/%N/%Y")
        myString = myString.Replace("#TEMP#", "%T")

        Return myString
    End Function
End Class
