''' <summary>
''' Groups two animation-file arrays and three ArrayLists into one serializable object.
''' </summary>
<Serializable()> Public Class clsToSerialize
    Public Ser_animationFile() As clsAnimationFile
    Public Ser_animationFile_small() As clsAnimationFile
    Public Ser_MMDLsOpen As System.Collections.ArrayList
    Public Ser_MMDLsClosed As System.Collections.ArrayList
    Public Ser_MMDLsOnDuty As System.Collections.ArrayList
    Public Sub New()
        ' ReDim (255) gives 256 slots, 0 to 255, each Nothing until filled.
        ReDim Ser_animationFile(255)

        ReDim Ser_animationFile_small(255)
    End Sub

End Class
