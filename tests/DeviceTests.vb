''' <summary>
''' clsDevice's login and reply reading, on the serial link to the stand-in.
''' </summary>
<Collection("sign")>
Public Class DeviceTests

    ''' <summary>
    ''' One sign at 01 with password 12345678, so Act answers P0 to each PO00000000 the device
    ''' sends.
    ''' </summary>
    <Fact>
    Public Sub LoginTriesThreeTimesThenFails()
        Ui.StartSign("1 12345678")
        Try
            Dim device As New LEDCross.clsDevice With {.Password = "00000000"}
            Assert.False(device.connectDevice(True, True))
            Threading.Thread.Sleep(300)
            ' Splitting on the logged line yields one piece more than it occurs, so the count is
            ' three refused logins.
            Assert.Equal(3, Ui.SignLog().Split(New String() {"[01] PO00000000 -> P0"}, StringSplitOptions.None).Length - 1)
        Finally
            Ui.StopSign()
        End Try
    End Sub

    <Fact>
    Public Sub SilentSignThrowsAndEndsTheLoginAtOnce()
        Ui.StartSign()
        Try
            Dim device As New LEDCross.clsDevice With {.Password = "00000000", .Address = "05"}
            device.justOpenCommunication(True)
            Assert.ThrowsAny(Of Exception)(Function() device.readFromDevice(Chr(1) & "Z05" & Chr(2) & "GP" & Chr(4)))
            Assert.False(device.connectDevice(True, True))
            Threading.Thread.Sleep(300)
            ' No sign at 05 ever answers; a single PO line shows the login ended after the first
            ' silent try instead of three.
            Assert.Equal(1, Ui.SignLog().Split(New String() {"[05] no sign at this address: PO"}, StringSplitOptions.None).Length - 1)
        Finally
            Ui.StopSign()
        End Try
    End Sub

End Class
