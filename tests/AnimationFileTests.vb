Imports System.IO

Public Class AnimationFileTests

    ''' <summary>
    ''' Writes an 80×16 .cadf: header (width, height, rate, count), one 8-byte table entry per
    ''' frame (offset, type 2, time in steps of 15), a zero offset, then one green level per cell.
    ''' </summary>
    Friend Shared Function WriteCadf(ByVal path As String, ByVal levels() As Byte, ByVal times() As Short) As String
        Using w As New BinaryWriter(File.Create(path))
            w.Write(CShort(80)) : w.Write(CShort(16)) : w.Write(CShort(10)) : w.Write(CShort(levels.Length))
            Dim dataStart As Integer = 8 + 8 * levels.Length + 4
            For i As Integer = 0 To levels.Length - 1
                w.Write(dataStart + i * 1280) : w.Write(CByte(2)) : w.Write(times(i)) : w.Write(CByte(0))
            Next
            w.Write(0)
            For Each level As Byte In levels
                For c As Integer = 1 To 1280
                    w.Write(level)
                Next
            Next
        End Using
        Return path
    End Function

    <Fact>
    Public Sub ReadsSizeFramesAndTimesAndDrawsTheGreenCross()
        Dim path As String = WriteCadf(IO.Path.Combine(IO.Path.GetTempPath(), "test_anim.cadf"), New Byte() {&H80, &HFF}, New Short() {10, 20})
        Dim anim As New LEDCross.clsAnimationFile(path, False)
        Assert.Equal(New System.Drawing.Size(80, 16), anim.framesSize)
        Assert.Equal(2, anim.FRAMES.Count)
        Assert.Equal(150, CType(anim.FRAMES(0), LEDCross.clsFrame).frameTime)
        Assert.Equal(300, CType(anim.FRAMES(1), LEDCross.clsFrame).frameTime)
        Dim cross As System.Drawing.Bitmap = CType(anim.FRAMES(0), LEDCross.clsFrame).frameImage
        Assert.Equal(192, cross.Width)
        ' The middle row starts 16 cells (64 pixels) down; the mask makes every cell green.
        Assert.Equal(System.Drawing.Color.FromArgb(255, 0, &H80, 0), cross.GetPixel(0, 64))
    End Sub

End Class
