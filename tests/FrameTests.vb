''' <summary>
''' What goes out on the serial line: the MMDL text of scenario entries, the frames that carry it,
''' and the CRC that the library check compares.
''' </summary>
Public Class FrameTests

    <Fact>
    Public Sub TextEntryBuildsFourTextBlocksAndTemplateIcons()
        Dim anim As New LEDCross.clsSelectedAnim With {.animIndex = 0, .duration = 5, .FontIndex = 0, .TemplateIndex = 2,
            .line1Data = "#TIME#", .line2Data = "ABC", .line1Flashing = True}
        Assert.Equal("[et2][pt50o0][jp3][jl3][cf255][fo0]" &
                     "[xy,1,1,48,8][f51,99,48,3,1,4%H%%%M][xy,1,10,48,7][f51,99,48,3,2,3ABC]" &
                     "[xy,81,1,48,8][f51,99,48,3,3,4%H%%%M][xy,81,10,48,7][f51,99,48,3,4,3ABC]" &
                     "[xy,49,1,16,16][jp2][jl2][a102][xy,65,1,16,16][a102]" &
                     "[xy,129,1,16,16][jp2][jl2][a102][xy,145,1,16,16][a102]", anim.buildMMDL())
    End Sub

    <Fact>
    Public Sub AnimationEntryPlaysItsAnimationFullWidth()
        Dim anim As New LEDCross.clsSelectedAnim With {.animIndex = 3, .duration = 4, .line1Data = "ignored"}
        ' Duration 4 gives pt40, and an animation entry draws one 160 by 16 area with its index as
        ' a3, leaving line1Data out.
        Assert.Equal("[pt40o0][xy,1,1,160,16][jp2][jl2][a3]", anim.buildMMDL())
    End Sub

    <Fact>
    Public Sub ShortTextIsOneFrameWithItsChecksum()
        Dim frames As String = New LEDCross.clsPacket().FrameCreationW(&HB, "Z"c, "HELLO", 1, "T"c, "C"c)
        ' Address 11 goes out as 0B, flag 1 as file 01, and block 0000 marks a single block; the
        ' payload's codes sum to 899, plus 5 is 904, hex 388, padded to 0388.
        Assert.Equal(Chr(1) & "Z0B" & Chr(2) & "WTC010000HELLO" & Chr(3) & "0388" & Chr(4), frames)
    End Sub

    <Fact>
    Public Sub LongTextIsSplitIntoNumberedBlocksOf200()
        Dim text As String = ""
        For i As Integer = 0 To 449
            text &= Chr(65 + i Mod 26)
        Next
        Dim frames() As String = New LEDCross.clsPacket().FrameCreationW(1, "Z"c, text, 3, "T"c, "C"c).Split(Chr(4))
        Assert.Equal(4, frames.Length)
        ' 450 characters give blocks 0001 to 0003 of 200, 200 and 50, each frame with its own
        ' checksum.
        Assert.Equal(Chr(1) & "Z01" & Chr(2) & "WTC030001" & text.Substring(0, 200) & Chr(3) & "3E5B", frames(0))
        Assert.Equal(Chr(1) & "Z01" & Chr(2) & "WTC030002" & text.Substring(200, 200) & Chr(3) & "3E9C", frames(1))
        Assert.Equal(Chr(1) & "Z01" & Chr(2) & "WTC030003" & text.Substring(400) & Chr(3) & "1144", frames(2))
    End Sub

    <Fact>
    Public Sub TextOf200CharactersIsOneBlockAndOneMoreMakesTwo()
        Dim packet As New LEDCross.clsPacket()
        Assert.Equal(Chr(1) & "Z01" & Chr(2) & "WTC010000" & New String("X"c, 200) & Chr(3) & "46D4" & Chr(4),
                     packet.FrameCreationW(1, "Z"c, New String("X"c, 200), 1, "T"c, "C"c))
        Dim frames() As String = packet.FrameCreationW(1, "Z"c, New String("X"c, 201), 1, "T"c, "C"c).Split(Chr(4))
        Assert.Equal(3, frames.Length)
        ' At 200 the text stays one 0000 block; one more character switches to numbered blocks,
        ' the second holding the lone X.
        Assert.StartsWith(Chr(1) & "Z01" & Chr(2) & "WTC010001" & New String("X"c, 200) & Chr(3), frames(0))
        Assert.StartsWith(Chr(1) & "Z01" & Chr(2) & "WTC010002X" & Chr(3), frames(1))
    End Sub

    <Fact>
    Public Sub NamedFileGoesIn400CharacterBlocksTheLastMarkedFFFF()
        Dim data As String = String.Concat(Enumerable.Repeat("AB", 450))
        Dim frames() As String = New LEDCross.clsPacket().FrameCreationW(&H1F, "Z"c, data, 1, "N"c, "C"c, "flash:\G\1.adf").Split(Chr(4))
        Assert.Equal(4, frames.Length)
        ' Blocks 1 and 2 carry the same 400 characters, so their checksums differ by one, as 0001
        ' and 0002 do; the last 100 characters are numbered FFFF.
        Assert.Equal(Chr(1) & "Z1F" & Chr(2) & "WNflash:\G\1.adf 0001" & data.Substring(0, 400) & Chr(3) & "6CB4", frames(0))
        Assert.Equal(Chr(1) & "Z1F" & Chr(2) & "WNflash:\G\1.adf 0002" & data.Substring(400, 400) & Chr(3) & "6CB5", frames(1))
        Assert.Equal(Chr(1) & "Z1F" & Chr(2) & "WNflash:\G\1.adf FFFF" & data.Substring(800) & Chr(3) & "2049", frames(2))
    End Sub

    <Fact>
    Public Sub Crc32OfKnownBytes()
        ' NewAnimationIsCopiedListedAndUploaded compares this same function with the CRC the
        ' sign's Crc reports for a stored file.
        Assert.Equal(&H373C5870, New LEDCross.clsCRC32().GetCrc32(System.Text.Encoding.ASCII.GetBytes("123456789")))
    End Sub

End Class
