Imports System
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Collections
Imports System.IO
''' <summary>
''' Builds controller command strings from the public fields, which must be set before any cmd call.
''' A failed check shows a message box instead of throwing.
''' </summary>
Public Class clsCommand
    Public FileType As Char
    Public MemoryType As Char
    Public FileNumber As Short
    Private BlockNumber As Integer
    Public DataField As String
    Public filePath As String
    Public VariableID As String


#Region "Write MSG Creation"
    ''' <summary>
    ''' cmdWrite()
    ''' ==============
    ''' Creates the serial commands from the input data that can be passed 
    ''' directly to the syrarel controllers following the Syrarel message protocol
    ''' </summary>
    ''' <returns>Segmented list of strings representing serial commands to be sent</returns>
    ''' <remarks>
    ''' Error codes are in the range C00xxx.
    ''' </remarks>
    Public Function cmdWrite() As ArrayList
        Dim msgList As ArrayList
        Dim numBloc As Double
        Dim block As String
        Dim namedFileBlock As String
        Try ' checks
            msgList = New ArrayList    ' intialization of msg list
            msgList.Clear()

            ' Text and graphic files are sent in 200-character blocks with a 2-digit hex file
            ' number. Named files are sent in 400-character blocks addressed by filePath. Any
            ' other type returns an empty list after the message box.
            If FileType = "T" Or FileType = "G" Then  ' if Txt or Gph file...

                If MemoryType = "C" Or MemoryType = "V" Then 'Is current or saved memory?

                    If FileNumber >= 1 And FileNumber <= 255 Then ' check for file number

                        Dim datalen As Integer = DataField.Length ' get data field length
                        ' This counts the full blocks that come before the last one. For example,
                        ' 450 characters gives Floor(449/200) = 2, so blocks 1 and 2 hold 200
                        ' characters each and block 3 holds the last 50. Data of 200 characters or
                        ' fewer gives 0, and so does empty data, since Floor(-1/200) = -1.
                        numBloc = Math.Floor((datalen - 1) / 200) ' start to compute no of segments

                        If numBloc <= 0 Then  ' if data <200 characters
                            numBloc = 0
                            BlockNumber = numBloc
                            ' Short data goes out as a single block numbered 0000. For example,
                            ' text file 10 in C memory gives "WTC0A0000" followed by the data.
                            msgList.Add("W" & FileType & MemoryType & convHex(Hex(FileNumber), 2) & convHex(Hex(BlockNumber), 4) & DataField)

                        ElseIf numBloc > 0 Then ' if data > 200 characters

                            ' Full blocks are numbered from 1, so block k starts at offset
                            ' 200*(k-1).
                            For BlockNumber = 0 To numBloc - 1
                                block = DataField.Substring(200 * BlockNumber, 200) ' extract block of data and create corresponding message
                                msgList.Add("W" & FileType & MemoryType & convHex(Hex(FileNumber), 2) & convHex(Hex(BlockNumber + 1), 4) & block)
                            Next BlockNumber
                            ' After the loop BlockNumber equals numBloc, so the last block is
                            ' numbered numBloc+1 and always holds 1 to 200 characters.
                            block = DataField.Substring(200 * numBloc) ' extract last block of data and create corresponding message
                            msgList.Add("W" & FileType & MemoryType & convHex(Hex(FileNumber), 2) & convHex(Hex(BlockNumber + 1), 4) & block)
                        Else ' if messnumber negative
                            MsgBox("Negative Message Number!", MsgBoxStyle.Critical, "Error Code:C0001x0")
                        End If

                    Else
                        MsgBox("Wrong File Number!", MsgBoxStyle.Critical, "Error Code:C0002x0") ' if wrong file number
                    End If 'end FileNumber Check
                Else
                    MsgBox("Wrong Memory Type!", MsgBoxStyle.Critical, "Error Code:C0007x0") 'if wrong Memory Type
                End If

            ElseIf FileType = "N" Then ' if Nmd file...

                Dim datalen As Integer = DataField.Length ' get data field length
                ' This is the same split with 400-character blocks. For example, 800 characters
                ' gives Floor(799/400) = 1 full block plus a last block of 400.
                numBloc = Math.Floor((datalen - 1) / 400) ' start to compute no of segments

                If numBloc <= 0 Then  ' if data <400 characters
                    numBloc = 0
                    BlockNumber = numBloc
                    ' A single space separates the path from the 4-digit block number.
                    msgList.Add("W" & FileType & filePath & " " & convHex(Hex(BlockNumber), 4) & DataField)

                ElseIf numBloc > 0 Then ' if data > 400 characters

                    For BlockNumber = 0 To numBloc - 1
                        namedFileBlock = DataField.Substring(400 * BlockNumber, 400) ' extract block of data and create corresponding message
                        msgList.Add("W" & FileType & filePath & " " & convHex(Hex(BlockNumber + 1), 4) & namedFileBlock)
                    Next BlockNumber
                    namedFileBlock = DataField.Substring(400 * numBloc) ' extract last block of data and create corresponding message
                    ' The last block of a multi-block named file carries FFFF instead of its
                    ' sequence number.
                    msgList.Add("W" & FileType & filePath & " " & Hex(65535) & namedFileBlock)

                End If 'end numbloc check
            Else
                MsgBox("Wrong File Type!", MsgBoxStyle.Critical, "Error Code:C0008x0") 'if wrong FileType
            End If  'end FileType check

            Return msgList
        Catch ex As Exception
            ' On an exception the function ends without a Return, so the caller gets Nothing
            ' rather than a list.
            MsgBox(ex.Message)
        End Try
    End Function
#End Region

#Region "Read MSG Creation"
    ''' <summary>
    ''' cmdRead()
    ''' ==============
    ''' Creates the serial commands from the input data that can be passed 
    ''' only to Syrarel Ord files following the Syrarel message protocol and a given filenumber
    ''' </summary>
    ''' <returns>String representing serial command to be sent</returns>
    ''' <remarks>
    ''' Assumes always ord memory type. Accepts only {C,V} memory.
    ''' Error codes considered are in the range C00xxx.
    ''' </remarks>
    Public Function cmdRead(ByVal messNo As Integer) As String
        Dim command As New ArrayList

        Try ' checks
            command.Clear()
            ' All 255 read commands for files 1 to 255 are built, and messNo picks one of them.
            ' FileNumber is only range-checked and does not appear in the result.
            If FileType = "T" Or FileType = "G" Then  ' if Txt or Gph file...

                If MemoryType = "C" Or MemoryType = "V" Then 'Is current or saved memory?
                    If FileNumber >= 1 And FileNumber <= 255 Then ' check for file number

                        Dim cnt As Integer = 1
                        While cnt <= 255

                            command.Add("R" & FileType & MemoryType & convHex(Hex(cnt), 2))
                            cnt += 1

                        End While


                    Else ' if wrong file number
                        MsgBox("Negative File Number!", MsgBoxStyle.Critical, "Error Code:C0009x0")
                    End If 'end FileNumber Check
                Else
                    MsgBox("Wrong Memory Type!", MsgBoxStyle.Critical, "Error Code:C0007x1")
                End If  'end MemoryType

            Else
                MsgBox("Wrong File Type!", MsgBoxStyle.Critical, "Error Code:C0008x1") 'if wrong Filetype 
            End If  'end FileType check

            ' If messNo is outside 1 to 255, or the list is empty after a failed check, Item
            ' throws. The exception is then shown and Nothing is returned.
            Return command.Item(messNo - 1)            'because item numbers start from 0 not 1


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
#End Region

#Region "Data Get"
    ''' <summary>
    ''' cmdGet()
    ''' ==============
    ''' Creates the serial commands from the input data that can be passed 
    ''' for reading Syrarel Ord files following the Syrarel message protocol, a given filenumber and variableID
    ''' </summary>
    ''' <returns>String representing serial command to be sent</returns>
    ''' <remarks>
    ''' Accepts only {C,V} memory.
    ''' Error codes considered are in the range C00xxx.
    ''' </remarks>
    Public Function cmdGet(ByVal whatFile As Integer) As String
        Dim command As String
        Try 'check

            ' Each branch returns as soon as its command is built. Any VariableID or whatFile
            ' value that matches no branch falls through to the final Return with Nothing.
            If VariableID = "A" Then
                command = "G" + VariableID
                Return command
            ElseIf VariableID = "S" Or VariableID = "s" Then

                If MemoryType = "C" Or MemoryType = "V" Then 'Is current or saved memory?

                    If whatFile >= 1 And whatFile <= 255 Then ' check for file number
                        ' For example, VariableID "S", memory "V" and whatFile 3 give "GSV03".
                        command = "G" + VariableID + MemoryType + convHex(Hex(whatFile), 2)
                        Return command
                    Else ' if wrong file number
                        MsgBox("Negative File Number!", MsgBoxStyle.Critical, "Error Code:C0009x1")
                    End If 'end FileNumber Check
                Else
                MsgBox("Wrong Memory Type!", MsgBoxStyle.Critical, "Error Code:C0007x2")
                End If  'end MemoryType

            ElseIf VariableID = "C" Then
                command = "F" + VariableID
                Return command
            ElseIf VariableID = "G" Then 'Total groups in category: 1=current; 2=priority
                ' The G branch uses MemoryType and whatFile as given, without the range checks
                ' used by the S branch.
                command = "G" + VariableID + MemoryType + convHex(Hex(whatFile), 2)
                Return command
            ElseIf VariableID = "%" Then 'Desired or current group: 1=current; 2=desired
                ' Only whatFile 1 and 2 build a command here, and only 0 and 1 in the D branch
                ' below. Other values return Nothing.
                Select Case whatFile
                    Case 1
                        command = "F" + VariableID
                        Return command
                    Case 2
                        command = "F" + VariableID + "S"
                        Return command
                    Case Else
                End Select
            ElseIf VariableID = "D" Then 'Terminal min and max address: 0=min; 1=max
                Select Case whatFile
                    Case 0
                        command = "GDT"
                        Return command
                    Case 1
                        command = "GDD"
                        Return command
                    Case Else
                End Select
            ElseIf VariableID = "W" Then 'Desired light switches
                command = "F5"
                Return command
            Else
                MsgBox("Wrong Viariable ID!", MsgBoxStyle.Critical, "Error Code:C0010x0")
            End If 'End If VariableID-Answer

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return command
    End Function
#End Region

#Region "Data Set"
    ''' <summary>
    ''' cmdSet()
    ''' ==============
    ''' Creates the serial commands from the input data that can be passed 
    ''' for writing on Syrarel Ord files following the Syrarel message protocol, a given filenumber and variableID
    ''' </summary>
    ''' <returns>String representing serial command to be sent</returns>
    ''' <remarks>
    ''' Accepts only {C,V} memory.
    ''' Error codes considered are in the range C00xxx.
    ''' </remarks>
    Public Function cmdSet(ByVal setStatus As Integer, ByVal actPriority As Short, ByVal actTime As Integer, ByVal actCRC As Integer) As String
        Dim command As String
        Try 'Check

            If VariableID = "%" Then 'Current group

                If setStatus = 0 Or setStatus = 1 Then 'If put CD/MD(0: Put current; 1: Put desired)
                    ' setStatus is appended twice as a decimal digit. For example, file 5 with
                    ' status 1 gives "E%05,11".
                    command = "E" & VariableID & convHex(Hex(FileNumber), 2) & "," & setStatus & setStatus
                    Return command

                ElseIf setStatus = 2 Then 'If remove CO (2: Remove current)
                    ' Priority and time are 2 hex digits each, followed by a fixed ",64". For
                    ' example, priority 3 and time 30 give "E%S03,1E,64".
                    command = "E" & VariableID + "S" & convHex(Hex(actPriority), 2) & "," & convHex(Hex(actTime), 2) & ",64"
                    Return command

                ElseIf setStatus = 3 Then 'If put SCL (3: Put activate syrarel switch)
                    ' There is no Return here, so "ES3" reaches the Return at the end of the
                    ' method.
                    command = "ES3"

                ElseIf setStatus = 4 Then 'If put light tower LTC (4: Add light tower to current)
                    command = "E5" & convHex(Hex(actTime), 4)
                    Return command

                ElseIf setStatus = 5 Then 'If remove light tower (5: Remove light tower from current)
                    ' actPriority is appended in decimal with no padding.
                    command = "E," & actPriority
                    Return command
                End If 'end If setStatus1


            Else 'if %

                If VariableID = "D" Then 'Desired group time-out and autostop
                    Select Case setStatus
                        Case 0 'If set priority and time-out and autostop in terminal desired file (0: Terminal desired file time-out put)
                            ' These fields are padded without Hex, so their digits stay decimal.
                            ' For example, priority 5, time 12 and CRC 3 give "SDT051203".
                            command = "S" & VariableID & "T" & convHex(actPriority, 2) & convHex(actTime, 2) & convHex(actCRC, 2)
                            Return command
                        Case 1 'If set priority, type and time-out in other groups (1: Other group desired file time-out put)
                            ' FileNumber is appended in decimal, unpadded, after a 4-digit CRC
                            ' field.
                            command = "S" & VariableID & "D" & convHex(actPriority, 2) & convHex(actTime, 2) & convHex(actCRC, 4) & FileNumber
                            Return command
                        Case Else
                    End Select

                Else 'if Dxx

                    If VariableID = "G" Then 'Group priority and memory
                        ' FileNumber fills two consecutive 2-digit fields. setStatus, actTime and
                        ' actCRC follow as 2, 4 and 4 hex digits.
                        command = "S" & VariableID & MemoryType & convHex(Hex(FileNumber), 2) & convHex(Hex(FileNumber), 2) & convHex(Hex(setStatus), 2) & convHex(Hex(actTime), 4) & convHex(Hex(actCRC), 4)
                        Return command
                    Else 'if G# command

                        If MemoryType = "C" Or MemoryType = "V" Then 'Is current or saved memory

                            If FileNumber >= 1 And FileNumber <= 255 Then 'check for file number

                                If VariableID = "A" And setStatus = 0 Then 'Default time and priority
                                    ' Time comes before priority. For example, memory C, file 1,
                                    ' time 60 and priority 2 give "SAC01003C02".
                                    command = "S" & VariableID & MemoryType & convHex(Hex(FileNumber), 2) & convHex(Hex(actTime), 4) & convHex(Hex(actPriority), 2)
                                    Return command

                                ElseIf (VariableID = "S" Or VariableID = "s") And setStatus >= 6 And setStatus <= 8 Then 'Input switch trigger type (6 = State; 7 = edge)
                                    ' A setStatus of 6 to 8 is appended as one decimal digit.
                                    command = "S" & VariableID & MemoryType & convHex(Hex(FileNumber), 2) & setStatus
                                    Return command
                                Else
                                    MsgBox("Wrong Variable ID or Status!", MsgBoxStyle.Critical, "Error Code:C0011x0")
                                End If '(end if ID Setstatus)
                            Else
                                MsgBox("Negative File Number!", MsgBoxStyle.Critical, "Error Code:C0009x2")
                            End If 'end FileNumber Check
                        Else
                            MsgBox("Wrong Memory Type!", MsgBoxStyle.Critical, "Error Code:C0007x3") 'if wrong memory type
                        End If  'end MemoryType
                    End If

                End If 'end if D#

            End If ' end if %

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' When no branch builds a command, this returns Nothing.
        Return command
    End Function
#End Region

#Region "Hexa Conversion for Total Message String Size"
    ''' <summary>
    ''' convHex()
    ''' ==============
    ''' Rearrange the message header number of hexa digits 
    ''' </summary>
    ''' <param name="val">varaible to be converted</param>
    ''' <param name="dig">wanted number of digits in the output</param>
    ''' <returns>String representing the converted header variable</returns>
    ''' <remarks>
    ''' Error codes considered are in the range V01xxy.
    ''' </remarks>
    Public Function convHex(ByVal val As String, ByVal dig As Integer) As String
        Try
            ' Padding is added on the left only, so convHex("A", 4) gives "000A". Input that is
            ' already dig characters or longer comes back unchanged, so convHex("1FF", 2) gives
            ' "1FF".
            While val.Length < dig
                val = "0" + val
            End While
            convHex = val
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
#End Region

End Class
