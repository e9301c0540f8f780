''' <summary>
''' Holds a named color that can be built directly or parsed from text of the form
''' "Name,R###G###B###", and hands back the name and the opaque color.
''' </summary>
Public Class clsCustomColor
    Private customColorName As String
    Private customColor As Color

    Public Sub New(ByVal clrName As String, ByVal clr As Color)
        customColorName = clrName
        customColor = clr
    End Sub

    Public Sub New(ByVal attrib As String)
        Try
            customColorName = attrib.Substring(0, attrib.IndexOf(","))
            ' The name is cut off before the R, G and B searches, so those letters inside the name
            ' cannot be matched; "Sky,R135G206B235" gives "Sky" and 135, 206, 235.
            attrib = attrib.Remove(0, attrib.IndexOf(","))
            Dim R As Short = CInt(attrib.Substring(attrib.IndexOf("R") + 1, 3))
            Dim G As Short = CInt(attrib.Substring(attrib.IndexOf("G") + 1, 3))
            Dim B As Short = CInt(attrib.Substring(attrib.IndexOf("B") + 1, 3))
            customColor = Color.FromArgb(255, R, G, B)
        Catch ex As Exception
            ' If parsing fails, the color keeps its default value.
            MsgBox("ERROR", vbCritical, Nothing)
        End Try
    End Sub

    Public Function getCustomColorName() As String
        Try
            getCustomColorName = customColorName
        Catch ex As Exception
            getCustomColorName = ""
        End Try
    End Function

    Public Function getCustomColor() As Color
        getCustomColor = customColor
    End Function

End Class
