Imports System.IO.Ports

''' <summary>
''' The serial port used by mdlCommPort and clsDevice. Port n is opened as "COM" &amp; n. Read fills
''' InputStream with the bytes read, and a timeout returns -1 with InputStream empty.
''' </summary>
Public Class ClassRs232

    Public Enum DataParity
        Parity_None = Parity.None
    End Enum

    Public Enum DataStopBit
        StopBit_1 = StopBits.One
    End Enum

    Private mPort As SerialPort
    Public InputStream() As Byte = New Byte() {}

    ''' <summary>
    ''' Opening a port that is already open closes it first and starts over.
    ''' </summary>
    Public Sub Open(ByVal port As Integer, ByVal baudRate As Integer, ByVal dataBits As Integer, ByVal parity As DataParity, ByVal stopBit As DataStopBit, ByVal bufferSize As Integer, ByVal timeoutMs As Integer)
        Close()
        mPort = New SerialPort("COM" & port, baudRate, CType(parity, Parity), dataBits, CType(stopBit, StopBits))
        mPort.ReadBufferSize = bufferSize
        mPort.WriteBufferSize = bufferSize
        mPort.ReadTimeout = timeoutMs
        mPort.WriteTimeout = timeoutMs
        mPort.Encoding = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
        mPort.Open()
    End Sub

    Public Sub Close()
        If mPort IsNot Nothing Then
            If mPort.IsOpen Then mPort.Close()
            mPort.Dispose()
            mPort = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Each character goes out as the one byte that Asc gives it, in the current culture's ANSI code
    ''' page (1253 for Greek), as the checksums count it.
    ''' </summary>
    Public Sub Write(ByVal data As String)
        mPort.Write(data)
    End Sub

    Public Sub Write(ByVal data() As Byte)
        mPort.Write(data, 0, data.Length)
    End Sub

    Public Function Read(ByVal count As Integer) As Integer
        Dim buffer(count - 1) As Byte
        Dim got As Integer
        Try
            got = mPort.Read(buffer, 0, count)
        Catch ex As TimeoutException
            InputStream = New Byte() {}
            Return -1
        End Try
        ReDim Preserve buffer(got - 1)
        InputStream = buffer
        Return got
    End Function

    Public Sub ClearInputBuffer()
        mPort.DiscardInBuffer()
    End Sub

End Class
