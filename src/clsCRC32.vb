' Computes a 32-bit CRC over a byte array, most significant bit first with polynomial &H4C11DB7.
' The constructor builds the lookup table once, and GetCrc32 then folds in one byte per table
' lookup.
Option Strict Off
Option Explicit On
Public Class clsCRC32
    Private crc32Table() As Integer


    Public Function GetCrc32(ByVal bufferForCRC() As Byte) As Integer
        Dim crc32Result As Integer
        Dim i As Integer
        Dim readSize As Integer

        ' The register starts from this fixed seed rather than zero, so results only match other
        ' code that uses the same seed.
        crc32Result = &HC704DD7B

        readSize = bufferForCRC.Length

        For i = 0 To readSize - 1
            Dim nLookupIndex As Integer

            ' And binds tighter than Xor, so the top register byte is masked to 0-255 before the
            ' data byte is mixed in, which keeps the table index in range.
            nLookupIndex = crc32Result >> 24 And 255 Xor bufferForCRC(i)
            crc32Result = crc32Result << 8
            crc32Result = crc32Result Xor crc32Table(nLookupIndex)
        Next

        GetCrc32 = crc32Result
    End Function

    Public Sub New()
        Dim i, j As Integer
        Dim dwCrc As Integer
        Dim dwPolynomial As Integer

        dwPolynomial = &H4C11DB7

        ReDim crc32Table(0 To 256)

        For i = 0 To 255
            dwCrc = i

            dwCrc = dwCrc << 24

            For j = 0 To 7
                ' Tests the top bit before shifting, because that bit decides whether the
                ' polynomial is applied.
                If dwCrc And &H80000000 Then
                    dwCrc = dwCrc << 1
                    dwCrc = dwCrc Xor dwPolynomial
                Else
                    dwCrc = dwCrc << 1
                End If
            Next

            crc32Table(i) = dwCrc
        Next
    End Sub

   
End Class
