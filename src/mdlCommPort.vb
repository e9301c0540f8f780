' Keeps one shared serial port object and a timer that gathers incoming bytes into tmpSTR.
' userCommand clears tmpSTR, creates a fresh 100 ms timer, opens m_ModemPort at a baud rate chosen
' from the settings and writes the command. The timer then keeps adding whatever arrives until an
' error disables it. readPortResponse instead reads a single byte on demand, and IsPortAvailable
' probes a port by opening and closing it.
Option Strict Off
Option Explicit On 
Imports System.Timers

Module mdlCommPort
    Friend m_CommPort As New ClassRs232
    Friend m_IsModemFound As Boolean = False
    ''' <summary>
    ''' The port number that userCommand opens.
    ''' </summary>
    Friend m_ModemPort As Integer = 0
    Friend WithEvents TimerReadCommPort As New System.Timers.Timer
    Public opt As Boolean = False
    Public tmpSTR As String = ""

    ''' <summary>
    ''' IsPortAvailable and userCommand choose among these three baud rates according to the
    ''' communication settings.
    ''' </summary>
    Public BT_BaudRate As Integer = 115200
    Public Wired_BaudRate As Integer = 38400
    Public RF_BaudRate As Integer = 9600


    ''' <summary>
    ''' Drains the port one byte at a time until Read returns -1, adding bytes 1 to 255 to tmpSTR
    ''' (which userCommand empties) and dropping zeros. The timer is stopped while draining and
    ''' stays disabled after an error.
    ''' </summary>
    Private Sub TimerReadCommPort_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TimerReadCommPort.Elapsed

        Try
            TimerReadCommPort.Stop()
            While m_CommPort.Read(1) <> -1
                If m_CommPort.InputStream(0) > 0 And m_CommPort.InputStream(0) <= 255 Then
                    tmpSTR = tmpSTR & Chr(m_CommPort.InputStream(0))
                End If
            End While
            TimerReadCommPort.Start()
        Catch ex As Exception
            TimerReadCommPort.Enabled = False
        End Try
    End Sub

    Public Function readPortResponse() As String
        Dim msg As String

        msg = ""
        Application.DoEvents()
        Try

            ' Only the first byte is returned; the rest of the input buffer is cleared.
            m_CommPort.Read(1)
            msg = msg & Chr(m_CommPort.InputStream(0))
            m_CommPort.ClearInputBuffer()

            readPortResponse = msg
            Exit Function
        Catch ex As Exception

            m_CommPort.Close()
            ' On failure the port is closed and the text "False" is returned in place of a byte.
            readPortResponse = CStr(False)

            Exit Function

        End Try

    End Function

#Region "OLD VERSION"

    Public Function IsPortAvailable(ByVal ComPort As Integer) As Boolean

        Dim mybaudrate As Integer


        Try
            ' With Select Case True the first setting that is True wins, so Bluetooth takes
            ' precedence over RF when both are set.
            Select Case True

                Case My.Settings.BTCommunication
                    mybaudrate = BT_BaudRate

                Case My.Settings.RFCommunication
                    mybaudrate = RF_BaudRate

                Case Else
                    mybaudrate = Wired_BaudRate

            End Select

            ' Opening the port is the test; an exception from either Open or Close reports the
            ' port as unavailable.
            m_CommPort.Open(ComPort, mybaudrate, 8, ClassRs232.DataParity.Parity_None, ClassRs232.DataStopBit.StopBit_1, 4096, 100)
            m_CommPort.Close()

            IsPortAvailable = True
            Exit Function
        Catch
            IsPortAvailable = False
            Exit Function
        End Try


    End Function

    Public Sub userCommand(ByVal cmdSeq As String)

        Dim mybaudrate As Integer


        ' Emptied before each command, so tmpSTR holds only the bytes received after this send.
        tmpSTR = ""

        ' Assigning a new Timer to a WithEvents field moves the Handles binding to the new
        ' instance, so the Elapsed handler follows it.
        TimerReadCommPort = New System.Timers.Timer
        TimerReadCommPort.Interval = 100
        'send command
        Try
            TimerReadCommPort.Enabled = True

                Select Case True

                    Case My.Settings.BTCommunication
                        mybaudrate = BT_BaudRate

                    Case My.Settings.RFCommunication
                        mybaudrate = RF_BaudRate

                    Case Else
                        mybaudrate = Wired_BaudRate

                End Select


                ' The port is opened on every call before writing, and the command is sent as
                ' ASCII, where characters above 127 become '?'.
                m_CommPort.Open(m_ModemPort, mybaudrate, 8, ClassRs232.DataParity.Parity_None, ClassRs232.DataStopBit.StopBit_1, 4096, 100)

            ' Sends a command to the port 
            m_CommPort.Write(System.Text.Encoding.ASCII.GetBytes(cmdSeq))


        Catch ex As Exception
            ' An error from opening or writing shows a message box, and the method returns without
            ' rethrowing.
            MsgBox("Unable to communicate with the Device!" & vbCr & "Error: " & ex.Message, MsgBoxStyle.Critical, "Error Code:C0029x0")
        End Try


    End Sub
#End Region

End Module
