Imports System.Text
Imports System.Collections
Public Class clsPacket
    ' General Command Format:
    ' SOH + TypeCode + AdressField + STX + HeadText + ETX + Checksum (HEX) + EOT

    ' This class generates the command for the controller.


    Private CommandData As clsCommand
    Private SOH As Char = Chr(1)
    Private STX As Char = Chr(2)
    Private ETX As Char = Chr(3)
    Private EOT As Char = Chr(4)
    Private TypeCode As Char = "Z"
    Private AddressField As Short
    Private Checksum As String

    ''' <summary>
    ''' Builds one frame per payload from cmdWrite and joins them in list order. An empty list gives
    ''' "". Any exception shows a message box and returns Nothing.
    ''' </summary>
    Public Function FrameCreationW(ByVal AddressFld As Short, ByVal typeCd As Char, ByVal dataField As String, ByVal messageNo As Integer, ByVal fileType As Char, ByVal memType As Char, Optional ByVal path As String = "") As String

        ' Creating clsCommand class object to get values of Variable ID, Room number, File number and File Type ...
        Try
            CommandData = New clsCommand
            ' Creating clsCommand class object to get values of Variable ID, Room number, File number and File Type ...
            TypeCode = typeCd
            AddressField = AddressFld
            Dim packet As String

            packet = ""
            CommandData.DataField = dataField

            CommandData.FileNumber = messageNo
            CommandData.FileType = fileType
            CommandData.MemoryType = memType
            CommandData.filePath = path
            ' Creating checksum for command ...
            Dim mList As ArrayList = CommandData.cmdWrite
            For i As Integer = 0 To mList.Count - 1

                ' Checksum is a shared field, so each frame must be built right after its own
                ' checksum is computed.
                Checksum = calcCheckSum(mList.Item(i))
                ' The address and checksum go in as Hex text, upper case with no leading zeros,
                ' passed to convHex with widths 2 and 4.
                packet = packet & SOH & TypeCode & CommandData.convHex(Hex(AddressFld), 2) & STX & mList.Item(i) & ETX & CommandData.convHex(Checksum, 4) & EOT




            Next
            Return packet


        Catch ex As Exception
            MsgBox(ex.Message, , "Error Code:" & "C0019x0")
        End Try

    End Function
    ''' <summary>
    ''' cmdRead is called once for the checksum and again for the frame. Both calls must give the
    ''' same text or the checksum will not match the payload. Errors show a message box and return
    ''' Nothing.
    ''' </summary>
    Public Function FrameCreationR(ByVal AddressFld As Short, ByVal typeCd As Char, ByVal messageNo As Integer, ByVal fileType As Char, ByVal memType As Char) As String
        ' Creating clsCommand class object to get values of Variable ID, Room number, File number and File Type ... 
        Try
            CommandData = New clsCommand

            ' Creating clsCommand class object to get values of Variable ID, Room number, File number and File Type ...
            TypeCode = typeCd
            AddressField = AddressFld
            Dim packet As String
            CommandData.FileNumber = messageNo
            CommandData.FileType = fileType
            CommandData.MemoryType = memType
            ' Creating checksum for command ... 
            Checksum = calcCheckSum(CommandData.cmdRead(messageNo))
            packet = SOH + TypeCode + CommandData.convHex(Hex(AddressFld), 2) + STX + CommandData.cmdRead(messageNo) + ETX + CommandData.convHex(Checksum, 4) + EOT
            Return packet


        Catch ex As Exception
            MsgBox(ex.Message, , "Error Code:" & "C0020x0")
        End Try

    End Function

    Public Function FrameCreationS(ByVal AddressFld As Short, ByVal typeCd As Char, _
                                   ByVal messageNo As Integer, ByVal memType As Char, ByVal varID As String, _
                                   ByVal actPriority As Short, ByVal actTime As Integer, _
                                   ByVal actCRC As Integer, Optional ByVal setStatus As Integer = 0) As String
        ' Creating clsCommand class object to get values of Variable ID, Room number, File number and File Type  ...

        Try
            CommandData = New clsCommand
            ' Creating clsCommand class object to get values of Variable ID, Room number, File number and File Type ...

            TypeCode = typeCd
            AddressField = AddressFld
            Dim packet As String

            CommandData.FileNumber = messageNo
            CommandData.MemoryType = memType
            CommandData.VariableID = varID

            ' Creating checksum for command ... 
            Checksum = calcCheckSum(CommandData.cmdSet(setStatus, actPriority, actTime, actCRC))
            ' cmdSet is called twice with the same arguments, so it must give the same text both
            ' times for the checksum to match.
            packet = SOH & TypeCode & CommandData.convHex(Hex(AddressFld), 2) & STX & CommandData.cmdSet(setStatus, actPriority, actTime, actCRC) & ETX & CommandData.convHex(Checksum, 4) & EOT

            Return packet


        Catch ex As Exception
            MsgBox(ex.Message, , "Error Code:" & "C0021x0")
        End Try

    End Function

    Public Function FrameCreationG(ByVal AddressFld As Short, ByVal typeCd As Char, _
                                   ByVal memType As Char, ByVal varID As String, Optional ByVal messageNo As Integer = 0) As String
        ' Creating clsCommand class object to get values of Variable ID, Room number, File number and File Type  ...

        Try
            CommandData = New clsCommand
            ' Creating clsCommand class object to get values of Variable ID, Room number, File number and File Type ...

            TypeCode = typeCd
            AddressField = AddressFld
            Dim packet As String

            CommandData.FileNumber = messageNo
            CommandData.MemoryType = memType
            CommandData.VariableID = varID

            ' Creating checksum for command ... 
            Checksum = calcCheckSum(CommandData.cmdGet(messageNo))
            ' cmdGet is likewise called twice and must give the same text both times.
            packet = SOH & TypeCode & CommandData.convHex(Hex(AddressFld), 2) & STX & CommandData.cmdGet(messageNo) & ETX & CommandData.convHex(Checksum, 4) & EOT

            Return packet


        Catch ex As Exception
            MsgBox(ex.Message, , "Error Code:" & "C0022x0")
        End Try

    End Function
    ''' <summary>
    ''' Only the payload's character codes are summed, plus 5 for STX (2) and ETX (3). SOH, the type
    ''' code and the address are not counted. "A1" gives 65 + 49 + 5 = 119, returned as "77". A null
    ''' payload throws, shows a message box and returns Nothing.
    ''' </summary>
    Private Function calcCheckSum(ByVal x As String) As String
        '
        ' This subroutine calculates the check sum for the command.

        ' To calculate the check sum, all the characters of the command starting from
        '  the Address Field to ETX defined by the standard. All the ASCII values for 
        ' characters saved in a byte array and will be summed for creating the check sum.
        ' Since data is defined as sequence of hex values, hample 0A will be taken as 10 
        ' and the total sum will be converted to hex number and this will be the check sum.
        '
        Try

            Dim ByteArr(x.Length - 1) As Byte
            Dim sm As Integer
            Dim i As Integer
            Dim j As Integer
            'change string to char array
            For i = 0 To x.Length - 1

                Try
                    ' A character whose Asc value does not fit a byte shows a message box and
                    ' counts as 0.
                    ByteArr(i) = Asc(x.Chars(i))
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try


            Next i
            ' calculate summation of each character value ...
            sm = 0
            For j = 0 To x.Length - 1
                sm = sm + ByteArr(j)
            Next j

            sm = sm + Asc(STX) + Asc(ETX)

            ' The result has no leading zeros and no width limit. A sum above FFFF gives five or
            ' more digits.
            Return Hex(sm)


        Catch ex As Exception
            MsgBox(ex.Message, ,"Error Code:" & "C0023x0")
        End Try
    End Function

End Class
