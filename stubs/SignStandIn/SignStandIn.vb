' Stand-in for the LED cross sign, a device; not part of LEDCross. socat joins the program's COM
' port (a pseudo-terminal) to this program's standard input and output. It plays one or more signs
' at consecutive addresses from "01", answers the queries the program sends and keeps the state the
' writes set, and prints one line per frame on standard error.
' Arguments: [number of signs] [password] [serial key]
Imports System.Text

Module SignStandIn

    Class Sign
        Public Address, Password, SerialKey As String
        Public Counter As Integer
        Public Level As Integer = 16
        Public Mode As String = "00"
        Public MinLevel As Integer = 1
        Public MaxLevel As Integer = 16
        ' Blocks of each stored file by number; named files end with block FFFF, so it sorts last.
        Public Files As New Dictionary(Of String, SortedDictionary(Of Integer, String))
    End Class

    Private signs As New List(Of Sign)
    Private output As IO.Stream

    Sub Main(ByVal args() As String)
        Dim count As Integer = If(args.Length > 0, CInt(args(0)), 1)
        For i As Integer = 1 To count
            signs.Add(New Sign With {.Address = Hex(i).PadLeft(2, "0"c),
                .Password = If(args.Length > 1, args(1), "00000000"), .SerialKey = If(args.Length > 2, args(2), "LC48G-0001")})
        Next
        Log("stand-in: " & count & " sign(s) from address 01")
        Dim input As IO.Stream = Console.OpenStandardInput()
        output = Console.OpenStandardOutput()
        Dim frame As New StringBuilder, loose As New StringBuilder
        Dim inFrame As Boolean = False
        Do
            Dim b As Integer = input.ReadByte()
            If b < 0 Then Exit Do
            Dim c As Char = ChrW(b)
            If c = ChrW(1) Then
                inFrame = True
                frame.Clear()
            ElseIf inFrame And c = ChrW(4) Then
                inFrame = False
                Take(frame.ToString())
            ElseIf inFrame Then
                frame.Append(c)
            ElseIf c = vbCr Or c = vbLf Or loose.ToString() & c = "+++" Then
                ' Radio module set-up outside frames.
                If (loose.ToString() & c).Trim() <> "" Then Log("taken (radio set-up): " & (loose.ToString() & c).Trim())
                loose.Clear()
            Else
                loose.Append(c)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Frames hold one character a byte; the printout reads them in the sign's Greek code page, 1253.
    ''' </summary>
    Sub Log(ByVal text As String)
        Console.Error.WriteLine(Encoding.GetEncoding(1253).GetString(Encoding.GetEncoding(28591).GetBytes(text)))
        Console.Error.Flush()
    End Sub

    ''' <summary>
    ''' A frame is type, two hex address characters, STX, payload and, for checked frames, ETX
    ''' and the checksum: the payload's character codes plus 5, in hex, at least four digits.
    ''' </summary>
    Sub Take(ByVal frame As String)
        If frame.Length < 4 OrElse frame(3) <> ChrW(2) Then
            Log("dropped, not a frame: " & frame)
            Return
        End If
        Dim address As String = frame.Substring(1, 2)
        Dim payload As String = frame.Substring(4)
        Dim etx As Integer = payload.IndexOf(ChrW(3))
        If etx >= 0 Then
            Dim given As String = payload.Substring(etx + 1)
            payload = payload.Substring(0, etx)
            Dim sum As Integer = 5
            For Each ch As Char In payload
                sum += AscW(ch)
            Next
            If Hex(sum).PadLeft(4, "0"c) <> given Then
                Log("[" & address & "] dropped, checksum " & given & " is wrong: " & payload)
                Return
            End If
        End If
        Dim answered As Boolean = False
        For Each s As Sign In signs
            If address = "00" Or address = s.Address Then
                Dim answer As String = Act(s, payload)
                Dim line As String = "[" & s.Address & "] " & If(payload.Length > 60, payload.Substring(0, 60) & "...", payload)
                ' Only the first sign a frame reaches answers it.
                If answer IsNot Nothing And Not answered Then
                    Dim reply() As Byte = Encoding.GetEncoding(28591).GetBytes(ChrW(1) & "Z" & s.Address & ChrW(2) & answer & ChrW(3) & ChrW(4))
                    output.Write(reply, 0, reply.Length)
                    output.Flush()
                    answered = True
                    line &= " -> " & answer
                End If
                Log(line)
            End If
        Next
        If address <> "00" And Not signs.Exists(Function(s) s.Address = address) Then Log("[" & address & "] no sign at this address: " & payload)
    End Sub

    ''' <summary>
    ''' Carries out one payload on one sign; returns the answer of a query, Nothing otherwise.
    ''' </summary>
    Function Act(ByVal s As Sign, ByVal payload As String) As String
        If payload = "SP" Then
            s.Counter = 0
            Return Nothing
        End If
        s.Counter += 1
        If payload.StartsWith("PO") Then Return If(payload.Substring(2) = s.Password, "P1", "P0")
        If payload = "PC" Then Return "P0"
        If payload = "GP" Then Return "SP" & Hex(s.Counter).PadLeft(4, "0"c)
        If payload = "GK1" Then Return "GK1" & s.SerialKey
        If payload = "F%L" Then Return "E%L" & Hex(s.MinLevel).PadLeft(2, "0"c) & "," & Hex(s.MaxLevel).PadLeft(2, "0"c)
        If payload = "F%" Then Return "E%" & Hex(s.Level).PadLeft(2, "0"c) & s.Mode
        If payload.StartsWith("GR") Then
            Dim path As String = payload.Substring(2)
            If Not s.Files.ContainsKey("N" & path) Then Return "GR"
            Return "GR" & Hex(Crc(NamedFileBytes(s, path)))
        End If
        If payload.StartsWith("SK1") Then
            s.Password = payload.Substring(3)
            Log("[" & s.Address & "] new password " & s.Password)
        ElseIf payload.StartsWith("E%L") Then
            s.MinLevel = CInt("&H" & payload.Substring(3, 2))
            s.MaxLevel = CInt("&H" & payload.Substring(6, 2))
            Log("[" & s.Address & "] automatic brightness range " & s.MinLevel & " to " & s.MaxLevel)
        ElseIf payload.StartsWith("E%") Then
            Dim parts() As String = payload.Substring(2).Split(","c)
            s.Mode = parts(1)
            If s.Mode = "00" Then s.Level = CInt("&H" & parts(0))
            Log("[" & s.Address & "] brightness " & If(s.Mode = "22", "automatic", "manual, level " & s.Level))
        ElseIf payload.Length >= 9 And (payload.StartsWith("WT") Or payload.StartsWith("WG")) Then
            ' W, T or G, memory C or V, file number (2 hex), block number (4 hex), data.
            Dim key As String = payload.Substring(1, 4)
            Dim text As String = Store(s, key, CInt("&H" & payload.Substring(5, 4)), payload.Substring(9))
            Log("[" & s.Address & "] stored " & If(key(0) = "T"c, "text", "graphic") & " file " & key & ": " & text)
        ElseIf payload.StartsWith("WN") Then
            ' WN, path, a space, block number (4 hex), the file's bytes as hex.
            Dim space As Integer = payload.LastIndexOf(" "c)
            Dim path As String = payload.Substring(2, space - 2)
            Dim block As Integer = CInt("&H" & payload.Substring(space + 1, 4))
            Store(s, "N" & path, block, payload.Substring(space + 5))
            If block = 0 Or block = &HFFFF Then
                Dim bytes() As Byte = NamedFileBytes(s, path)
                Log("[" & s.Address & "] stored file " & path & ": " & bytes.Length & " bytes, CRC " & Hex(Crc(bytes)))
            End If
        ElseIf payload.StartsWith("SDT") Then
            Log("[" & s.Address & "] clock time " & payload.Substring(3, 2) & ":" & payload.Substring(5, 2) & ":" & payload.Substring(7, 2))
        ElseIf payload.StartsWith("SDD") Then
            Log("[" & s.Address & "] clock date " & payload.Substring(3, 2) & "." & payload.Substring(5, 2) & "." & payload.Substring(7, 4) & ", weekday " & payload.Substring(11))
        ElseIf payload.StartsWith("SDM") Then
            Log("[" & s.Address & "] summer time " & If(payload.Substring(3) = "1", "on", "off"))
        ElseIf payload = "ES3" Then
            Log("[" & s.Address & "] activated")
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Block 0 (a file of one block) or block 1 starts the file anew; returns the file so far.
    ''' </summary>
    Function Store(ByVal s As Sign, ByVal key As String, ByVal block As Integer, ByVal data As String) As String
        If block <= 1 Or Not s.Files.ContainsKey(key) Then s.Files(key) = New SortedDictionary(Of Integer, String)
        s.Files(key)(block) = data
        Return String.Concat(s.Files(key).Values)
    End Function

    Function NamedFileBytes(ByVal s As Sign, ByVal path As String) As Byte()
        Dim hexText As String = String.Concat(s.Files("N" & path).Values)
        Dim bytes(hexText.Length \ 2 - 1) As Byte
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = CByte("&H" & hexText.Substring(2 * i, 2))
        Next
        Return bytes
    End Function

    ''' <summary>
    ''' CRC-32, polynomial 04C11DB7, most significant bit first, from the register value C704DD7B,
    ''' with no final XOR: the check the sign keeps for each stored file.
    ''' </summary>
    Function Crc(ByVal bytes() As Byte) As Integer
        Dim register As UInteger = &HC704DD7BUI
        For Each b As Byte In bytes
            register = register Xor (CUInt(b) << 24)
            For bit As Integer = 1 To 8
                register = If((register And &H80000000UI) <> 0, (register << 1) Xor &H4C11DB7UI, register << 1)
            Next
        Next
        Return BitConverter.ToInt32(BitConverter.GetBytes(register), 0)
    End Function

End Module
