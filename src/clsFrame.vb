''' <summary>
''' Serializable record pairing a frame image with its index, time and graphic type.
''' </summary>
<Serializable()> Public Class clsFrame
    Public frameIndex As Integer
    Public frameTime As Integer
    Public frameImage As Image
    Public graphicType As Integer

End Class
