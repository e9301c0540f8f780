' Talks to a display device over the serial port held in m_CommPort, using packets made of SOH,
' "Z", the two-character Address, STX, a command and EOT. connectDevice opens the port and logs in
' with Password. readFromDevice and readFileFromDevice send a packet and collect the reply one
' byte at a time. writeToDevice sends without waiting for a reply, and disconnectDevice logs out
' and closes the port. syncTimeDate and setPassword wrap their writes between a login and a port
' close, and every send first sleeps 400 ms for RF or 100 ms otherwise.
Imports System.Net.Sockets
Imports System.Threading


Public Class clsDevice

    Public No As Integer = 1
    ''' <summary>
    ''' Only "Comm Port" is handled by the methods below; for any other value they neither send nor
    ''' read.
    ''' </summary>
    Public ConnectionType As String = "Comm Port"
    Public DeviceType As String = "All [Z]"
    Public Description As String = "myDevice"
    ''' <summary>
    ''' Appended directly after "PO" in the login packet built by connectDevice.
    ''' </summary>
    Public Password As String
    Public Openfor As String
    Public PortNumber As String = "1"
    Public DataBits As String = "8"
    Public StopBits As String = "1"
    Public Parity As String = "None"
    ''' <summary>
    ''' Parsed with CInt as the timeout passed to the port and as the starting budget of the
    ''' empty-read countdown in readFromDevice and readFileFromDevice; a non-numeric value throws at
    ''' those points.
    ''' </summary>
    Public Timeout As String = "500"
    Public SecondaryTimeout As String = "50"
    ''' <summary>
    ''' Placed after "Z" in every packet except those of syncTimeDate; testDeviceConnection also
    ''' reads it as hexadecimal.
    ''' </summary>
    Public Address As String = "01"
    Public passProtected As Boolean = False
    Public okFlag As Boolean = False
    Public updateflag As Boolean = False
    Public DeviceChecked As Boolean = False

    Public DisplayType As Integer = 1


    Public CanvasWidth As Integer = 128
    Public CanvasHeight As Integer = 64

    Public NumberOfLines As Integer
    Public CharactersPerLine As Integer
    Public NumberOfMessagesV As Integer = 89
    Public NumberOfMessagesC As Integer = 89
    Public NumberOfRunTimeTablesV As Integer = 11
    Public NumberOfRunTimeTablesC As Integer = 11


    ''' <summary>
    ''' Thirty-two color slots, indices 0 to 31.
    ''' </summary>
    Public colorArray(0 To 31) As clsCustomColor
    Public DefaultDevice As Boolean = False

    Public NumberOfGraphics As Integer = 20
    Public NumberOfDynamicFields As Integer = 16
    Public ColorListID As Integer = 0


    ''' <summary>
    ''' Created with each instance; the methods in this class communicate only through m_CommPort.
    ''' </summary>
    Public myClient As New System.Net.Sockets.TcpClient
    Public myNetStream As NetworkStream
    Public RFCommunication As Boolean
    Public BTCommunication As Boolean

    Private Buffer() As Byte
    Private InBuff(512) As Byte
    Private tks As String

    ''' <summary>
    ''' Opens the port when PortOpening is True, then sends the "PO" login and accepts a reply
    ''' containing STX "P1" ETX. Any failure, including a read timeout, closes the port, shows the
    ''' message unless noMessages is set, and returns False.
    ''' </summary>
    Public Function connectDevice(Optional ByVal PortOpening As Boolean = True, Optional ByVal noMessages As Boolean = False) As Boolean
        Select Case ConnectionType
            Case Is = "Comm Port"

                Dim readPacket, writePacket As String
                Dim baudrate As Integer
                Dim gotoTimeout As Integer

                ' Select Case True takes the first true case, so Bluetooth wins when both settings
                ' are on; RF waits 400 ms between login attempts.
                Select Case True
                    Case My.Settings.BTCommunication
                        baudrate = BT_BaudRate
                        gotoTimeout = 100
                    Case My.Settings.RFCommunication
                        baudrate = RF_BaudRate
                        gotoTimeout = 400
                    Case Else
                        baudrate = Wired_BaudRate
                        gotoTimeout = 100
                End Select
                Try
                    If PortOpening = True Then
                        m_CommPort.Open(CInt(PortNumber), baudrate, CInt(DataBits), ClassRs232.DataParity.Parity_None, CType(CInt(StopBits), ClassRs232.DataStopBit), 512, CInt(Timeout))
                    End If

                    Thread.Sleep(100)

                    ' A retry allows two wrong replies followed by a P1 reply to still succeed; a
                    ' third wrong reply throws into the Catch below.
                    Dim trys As Integer = 3

                    writePacket = Chr(1) & "Z" & Address & Chr(2) & "PO" & Password & Chr(4)
                    Do
                        readPacket = readFromDevice(writePacket)
                        Thread.Sleep(gotoTimeout)

                        If readPacket.IndexOf(Chr(2) & "P1" & Chr(3)) >= 0 Then
                            Exit Do
                        Else
                            trys -= 1
                            If trys = 0 Then
                                Throw New Exception("Λάθος Κωδικός!")
                            End If
                        End If
                    Loop

                Catch ex As Exception

                    m_CommPort.Close()
                    If noMessages = False Then
                        MsgBox(ex.Message)
                    End If
                    Return False
                End Try
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Logout with up to five tries. After the fifth miss it stops silently. A timeout from
    ''' readFromDevice is not caught here and reaches the caller, after the port close.
    ''' </summary>
    Public Sub disconnectDevice(Optional ByVal Portclosing As Boolean = True)
        Dim readPacket, writePacket As String

        Select Case ConnectionType
            Case Is = "Comm Port"
                ' The logout packet carries no password, and the device confirms with STX "P0"
                ' ETX, found by substring search.
                writePacket = Chr(1) & "Z" & Address & Chr(2) & "PC" & Chr(4)

                Dim trys As Integer = 5

                Try
                    Do
                        readPacket = readFromDevice(writePacket)
                        Thread.Sleep(400)
                        If readPacket.IndexOf(Chr(2) & "P0" & Chr(3)) >= 0 Then
                            Exit Do
                        Else
                            trys -= 1
                            If trys = 0 Then
                                Exit Do
                            End If
                        End If
                    Loop
                Finally
                    ' Pass False to keep the port open for raw writes after logging out.
                    If Portclosing = True Then
                        m_CommPort.Close()
                    End If
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Opens the port with the same settings as connectDevice but sends no login, for raw writes
    ''' such as the radio setup in testDeviceConnection. Errors close the port and are only shown,
    ''' never rethrown.
    ''' </summary>
    Public Sub justOpenCommunication(Optional ByVal noMessages As Boolean = False)
        Dim baudrate As Integer

        Select Case ConnectionType
            Case Is = "Comm Port"
                Select Case True
                    Case My.Settings.BTCommunication
                        baudrate = BT_BaudRate
                    Case My.Settings.RFCommunication
                        baudrate = RF_BaudRate
                    Case Else
                        baudrate = Wired_BaudRate
                End Select

                Try
                    m_CommPort.Open(CInt(PortNumber), baudrate, CInt(DataBits), ClassRs232.DataParity.Parity_None, CType(CInt(StopBits), ClassRs232.DataStopBit), 512, CInt(Timeout))
                Catch ex As Exception
                    m_CommPort.Close()
                    If noMessages = False Then
                        MsgBox(ex.Message)
                    End If
                End Try
        End Select
    End Sub

    Public Sub justCloseCommunication()
        Select Case ConnectionType
            Case Is = "Comm Port"
                m_CommPort.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Sends after the link-dependent pause and reads no reply, so the caller cannot tell whether
    ''' the device accepted the packet.
    ''' </summary>
    Public Sub writeToDevice(ByVal writePacket As String)
        Dim gotoTimeout As Integer
        Select Case True
            Case My.Settings.BTCommunication
                gotoTimeout = 100
            Case My.Settings.RFCommunication
                gotoTimeout = 400
            Case Else
                gotoTimeout = 100
        End Select
        Thread.Sleep(gotoTimeout)
        Select Case ConnectionType
            Case Is = "Comm Port"
                m_CommPort.Write(writePacket)
                Thread.Sleep(10)
        End Select

    End Sub

    ''' <summary>
    ''' Requests a file and returns the whole reply, including its final EOT. An EOT received before
    ''' EndingFlag appears in the collected text is kept as data, so the loop stops only at an EOT
    ''' that follows the flag.
    ''' </summary>
    Public Function readFileFromDevice(ByVal pathAndFilename As String, Optional ByVal command As String = "RN", Optional ByVal EndingFlag As String = "WNFFFF") As String
        Dim checksum As String
        Dim readPacket, writePacket As String
        Dim endingFlagSeen As Boolean
        Dim gotoTimeout As Integer
        Dim receivedChar As Char
        Dim tmpCount As Integer


        Select Case True
            Case My.Settings.BTCommunication
                gotoTimeout = 100
            Case My.Settings.RFCommunication
                gotoTimeout = 400
            Case Else
                gotoTimeout = 100
        End Select
        Thread.Sleep(gotoTimeout)


        ' The checksum is the sum of the character codes plus 5 for STX and ETX, padded to four
        ' hex digits. For command "RN" and path "A", 82+78+65+5 = 230, which is hex "E6" and is
        ' sent as "00E6".
        checksum = calcCheckSum(command & pathAndFilename)
        writePacket = Chr(1) & "Z" & Address & Chr(2) & command & pathAndFilename & Chr(3) & convHex(checksum, 4) & Chr(4)

        readPacket = ""
        endingFlagSeen = False

        Select Case ConnectionType
            Case Is = "Comm Port"
                m_CommPort.Write(writePacket)
                Thread.Sleep(20)
                tmpCount = CInt(Timeout)

                While True
                    Try
                        m_CommPort.Read(1)
                    Catch ex As Exception

                    End Try


                    ' Failures of Read are swallowed, so the character always comes from the first
                    ' byte of InputStream.
                    receivedChar = Chr(m_CommPort.InputStream(0))
                    If receivedChar.ToString = "" Or receivedChar = "" Then

                        ' Each empty read takes 100 from the budget and sleeps 20 ms. With Timeout
                        ' "500", the sixth consecutive empty read brings it to -100 and throws.
                        ' Any received character refills the budget.
                        tmpCount -= 100
                        Thread.Sleep(20)
                        If tmpCount < 0 Then
                            Throw New Exception("Έξάντληση χρονικού ορίου.Καμία συσκευή δεν ανταποκρίθηκε. Παρακαλώ δοκιμάστε ξανά.")
                        End If

                    ElseIf receivedChar = Chr(4) And endingFlagSeen = True Then

                        readPacket += receivedChar
                        Exit While

                    Else
                        readPacket += receivedChar
                        If readPacket.IndexOf(EndingFlag) > -1 Then
                            endingFlagSeen = True
                        End If
                        tmpCount = CInt(Timeout)
                    End If
                End While

                tmpCount = 0

        End Select
        Return readPacket

    End Function

    ''' <summary>
    ''' Sends AskPacket and returns everything received before the first EOT. The EOT itself is
    ''' dropped. A timeout throws, and callers such as connectDevice catch it.
    ''' </summary>
    Public Function readFromDevice(ByVal AskPacket As String) As String

        Dim readPacket As String
        Dim gotoTimeout As Integer
        Dim receivedChar As Char
        Dim tmpCount As Integer

        Select Case True
            Case My.Settings.BTCommunication
                gotoTimeout = 100
            Case My.Settings.RFCommunication
                gotoTimeout = 400
            Case Else
                gotoTimeout = 100
        End Select
        Thread.Sleep(gotoTimeout)
        readPacket = ""

        Select Case ConnectionType
            Case Is = "Comm Port"
                m_CommPort.Write(AskPacket)
                Thread.Sleep(10)
                tmpCount = CInt(Timeout)

                Do
                    Try
                        m_CommPort.Read(1)
                    Catch ex As Exception
                    End Try
                    receivedChar = Chr(m_CommPort.InputStream(0))
                    If receivedChar.ToString = "" Or receivedChar = "" Then

                        ' Here each empty read costs 50 and sleeps 50 ms. With Timeout "500", ten
                        ' empty reads bring the budget to 0, and the eleventh (500 - 11×50 = -50)
                        ' throws.
                        tmpCount -= 50
                        Thread.Sleep(50)

                        If tmpCount < 0 Then
                            Throw New Exception("Έξάντληση χρονικού ορίου.Καμία συσκευή δεν ανταποκρίθηκε. Παρακαλώ δοκιμάστε ξανά.")
                        End If

                    ElseIf receivedChar = Chr(4) Then
                        Exit Do
                    Else
                        tmpCount = CInt(Timeout)
                        readPacket = readPacket & receivedChar
                    End If
                Loop

        End Select

        Return readPacket
    End Function
    ''' <summary>
    ''' Returns the sum as uppercase hex without padding; convHex pads it. An empty string gives
    ''' just 2 + 3, which is "5". A character whose code does not fit a Byte fails the conversion,
    ''' is reported, and leaves its slot at 0.
    ''' </summary>
    Public Function calcCheckSum(ByVal x As String) As String
        Dim buff() As Byte
        Dim i, tmp As Integer

        Try
            ReDim buff(0 To x.Length - 1)

            For i = 0 To x.Length - 1
                Try
                    buff(i) = CType(Asc(x.Chars(i)), Byte)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next

            'Converting x to decimal and then adding Asc(ASTX) + Asc(AETX)

            tmp = 0
            For i = 0 To x.Length - 1
                tmp += buff(i)
            Next

            ' STX is 2 and ETX is 3.
            tmp = tmp + 2 + 3

            calcCheckSum = Hex(tmp)

        Catch ex As Exception

            MsgBox(ex.Message, , "Error Code:C0023x0")

        End Try
    End Function

    ''' <summary>
    ''' Left-pads with zeros to dig characters and never truncates: "E6" with dig 4 gives "00E6",
    ''' and a longer value comes back unchanged. Integer arguments become decimal text first, so
    ''' syncTimeDate sends hour 9 as "09".
    ''' </summary>
    Public Function convHex(ByVal val As String, ByVal dig As Integer) As String
        Try

            Do While val.Length < dig
                val = "0" & val
            Loop
            convHex = val

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' With RF enabled, first reprograms the radio over a raw connection, then does a full login
    ''' and logout. Returns False only when an exception reaches the Catch.
    ''' </summary>
    Public Function testDeviceConnection(Optional ByVal noMessages As Boolean = False) As Boolean

        Dim gotoaddress As Short

        Try
            If My.Settings.RFCommunication Then
                justOpenCommunication(noMessages)
                writeToDevice("+++")
                Thread.Sleep(100)
                ' Address is read as hex and mapped to bands of ten decimal values: "01" (1) gives
                ' 1, and "15" (21) gives 3. Values of 81 (hex "51") and above match no branch and
                ' leave gotoaddress at 0.
                If CInt("&H" & Address) < 11 Then
                    gotoaddress = 1
                ElseIf CInt("&H" & Address) < 21 Then
                    gotoaddress = 2
                ElseIf CInt("&H" & Address) < 31 Then
                    gotoaddress = 3
                ElseIf CInt("&H" & Address) < 41 Then
                    gotoaddress = 4
                ElseIf CInt("&H" & Address) < 51 Then
                    gotoaddress = 5
                ElseIf CInt("&H" & Address) < 61 Then
                    gotoaddress = 6
                ElseIf CInt("&H" & Address) < 71 Then
                    gotoaddress = 7
                ElseIf CInt("&H" & Address) < 81 Then
                    gotoaddress = 8
                End If
                ' The AT lines follow the "+++" sent above, with sleeps that give the radio time
                ' to take each line before the port is closed.
                writeToDevice("ATS2=" & CStr(gotoaddress) & vbCrLf)
                Thread.Sleep(100)
                writeToDevice("ATWR" & vbCrLf)
                Thread.Sleep(100)
                writeToDevice("ATCC" & vbCrLf)
                Thread.Sleep(200)
                justCloseCommunication()
            End If
            connectDevice(True, noMessages)
            disconnectDevice(True)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds date, time and daylight-saving packets, then logs in and sends date first, time
    ''' second and the flag last, each followed by a pause, then logs out. All three packets use
    ''' address "00" whatever Address holds. Exceptions close the port and return False.
    ''' </summary>
    Public Function syncTimeDate() As Boolean
        Dim T As Boolean = True
        Dim tmpString1 As String
        Dim tmpString2 As String
        Dim tmpString3 As String
        Dim daylightSavingsFlagChar As Char
        Dim gotoTimeout As Integer

        Select Case True
            Case My.Settings.BTCommunication
                gotoTimeout = 100
            Case My.Settings.RFCommunication
                gotoTimeout = 400
            Case Else
                gotoTimeout = 100
        End Select
        Thread.Sleep(gotoTimeout)


        ' Fields are decimal and zero-padded by convHex, so 9:05:07 becomes "090507".
        tmpString1 = Chr(1) & "Z00" & Chr(2) & "SDT" & convHex(System.DateTime.Now.Hour, 2) & convHex(System.DateTime.Now.Minute, 2) & convHex(System.DateTime.Now.Second, 2) & Chr(4)
        tmpString2 = Chr(1) & "Z00" & Chr(2) & "SDD" & convHex(System.DateTime.Now.Day, 2) & convHex(System.DateTime.Now.Month, 2) & convHex(System.DateTime.Now.Year, 4) & CStr(System.DateTime.Now.DayOfWeek) & Chr(4)
        daylightSavingsFlagChar = "1"

        ' DaylightSavingTime False gives "0" and True gives "1".
        Select Case frmMain.DaylightSavingTime
            Case False
                daylightSavingsFlagChar = "0"
            Case T
                daylightSavingsFlagChar = "1"
        End Select

        tmpString3 = Chr(1) & "Z00" & Chr(2) & "SDM" & daylightSavingsFlagChar & Chr(4)

        Try

            connectDevice(True)
            Application.DoEvents()
            writeToDevice(tmpString2)
            Thread.Sleep(gotoTimeout)
            Application.DoEvents()
            writeToDevice(tmpString1)
            Thread.Sleep(gotoTimeout)
            Application.DoEvents()
            writeToDevice(tmpString3)
            Thread.Sleep(gotoTimeout)
            Application.DoEvents()
            disconnectDevice(True)
            Return True

        Catch ex As Exception
            justCloseCommunication()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Logs in with the current Password, sends "SK1" with the new value and then "ES3". It then
    ''' waits about three seconds in six 500 ms steps, keeping the UI responsive between them, and
    ''' closes the port without a logout. Errors are swallowed.
    ''' </summary>
    Public Sub setPassword(ByVal newPassword As String)

        Dim gotoTimeout As Integer
        Select Case True
            Case My.Settings.BTCommunication
                gotoTimeout = 100
            Case My.Settings.RFCommunication
                gotoTimeout = 400
            Case Else
                gotoTimeout = 100
        End Select
        Thread.Sleep(gotoTimeout)

        Dim tmpString1 As String
        Dim tmpString2 As String

        Try
            tmpString1 = Chr(1) & "Z" & Address & Chr(2) & "SK1" & newPassword & Chr(4)
            tmpString2 = Chr(1) & "Z" & Address & Chr(2) & "ES3" & Chr(4)
            connectDevice()
            writeToDevice(tmpString1)
            Thread.Sleep(gotoTimeout)
            writeToDevice(tmpString2)
            Thread.Sleep(500)
            Application.DoEvents()
            Thread.Sleep(500)
            Application.DoEvents()
            Thread.Sleep(500)
            Application.DoEvents()
            Thread.Sleep(500)
            Application.DoEvents()
            Thread.Sleep(500)
            Application.DoEvents()
            Thread.Sleep(500)
            Application.DoEvents()
            justCloseCommunication()
        Catch ex As Exception
        End Try
    End Sub

End Class
