' Measures the link quality to a chosen device by running a timed batch of exchanges and showing
' the averaged result on a progress bar with a text rating. The start button moves the shared
' device to the chosen address and connects. Each timer tick then runs ten measurement rounds,
' shows the result and restarts the timer, until the stop button sets stopRunningFlag. The tick
' sees that flag, resets the controls, restores the saved address and disconnects.
' Application.DoEvents calls inside the tick let the stop click be handled while the rounds run.
Imports System.Threading

Public Class frmSignalStrength

    ''' <summary>
    ''' Holds the device address from before a test, so it can be put back after a failed start or
    ''' when testing stops.
    ''' </summary>
    Private currentAddress As String
    ''' <summary>
    ''' Set by the stop button and read by the tick; the tick clears it again after its cleanup.
    ''' </summary>
    Public stopRunningFlag As Boolean = False

#Region "Form methods"

    Private Sub frmSignalStrength_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' With one device the selector is hidden and fixed at 1, so the start button adds no
        ' offset to the address.
        If My.Settings.NoOfDevices = 1 Then
            Label3.Visible = False
            ComboBoxSelectDevice.Visible = False
            ComboBoxSelectDevice.Text = "1"
        End If

    End Sub

    Private Sub TimerSignalStrength_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSignalStrength.Tick


        ' Stopped while the rounds run so another tick cannot start during this one; it is
        ' restarted at the end unless a stop was requested.
        TimerSignalStrength.Stop()


        Dim cmdGetIntens As String
        Dim cmdSetIntens As String
        'this command returns reading of the ADC6
        Dim cmdGetTemp As String

        Try
            cmdSetIntens = Chr(1) & "Z" & frmMain.device.Address & Chr(2) & "SP" & Chr(4)
            cmdGetIntens = Chr(1) & "Z" & frmMain.device.Address & Chr(2) & "GP" & Chr(4)
            cmdGetTemp = Chr(1) & "Z" & frmMain.device.Address & Chr(2) & "E50000,0000" & Chr(4)


            Dim response As String
            Dim countBefore As Integer
            Dim countAfter As Integer
            Dim sumPercentageCalc As Integer = 0

            For progCount As Integer = 1 To 10

                ' Counts down from 10 to 1 as the rounds progress.
                ProgressBar2.Value = 11 - progCount

                ' The flag is checked only at the start of a round, so a stop waits for the
                ' current round to finish and skips showing a partial result.
                If stopRunningFlag = True Then GoTo EndIteration

                Try
                    frmMain.device.writeToDevice(cmdSetIntens)
                    'wait for ADC6 to collect data
                    Application.DoEvents()
                    Thread.Sleep(100)
                    Application.DoEvents()

                    Dim answer As String = frmMain.device.readFromDevice(cmdGetIntens)
                    Application.DoEvents()
                    ' The count is taken as four hex digits that begin three characters after the
                    ' Chr(2) in the reply; for example, "0010" gives 16.
                    countBefore = CInt("&H" & answer.Substring(answer.IndexOf(Chr(2)) + 3, 4))
                    ' The batch holds fourteen commands (thirteen copies plus the count request),
                    ' which matches the divisor 14 used below.
                    response = frmMain.device.readFromDevice(cmdGetTemp & cmdGetTemp & cmdGetTemp _
                                                      & cmdGetTemp & cmdGetTemp & cmdGetTemp _
                                                      & cmdGetTemp & cmdGetTemp & cmdGetTemp _
                                                      & cmdGetTemp & cmdGetTemp & cmdGetTemp _
                                                      & cmdGetTemp & cmdGetIntens)
                    countAfter = CInt("&H" & response.Substring(response.IndexOf(Chr(2)) + 3, 4))


                    ' Each round adds the rise as a percentage of 14, rounded down: before 16 and
                    ' after 27 give floor(11 / 14 * 100) = 78.
                    sumPercentageCalc = CInt(sumPercentageCalc + Math.Floor(((countAfter - countBefore) / 14) * 100))
                Catch ex As Exception
                    ' A failed round adds nothing but still counts in the later division by 10,
                    ' which pulls the average down.
                    sumPercentageCalc += 0
                End Try

                Thread.Sleep(100)

            Next

            Try
                ' A rise of more than 14 is still full signal. A value below the bar's range throws,
                ' and the catch shows it as no signal.
                ProgressBar1.Value = Math.Min(CInt(sumPercentageCalc / 10), 100)

            Catch ex As Exception

                ProgressBar1.Value = 0
                lblSignalEstimation.Text = "Καθόλου Σήμα"
            End Try

            ' The bands are half-open, so an average of 78 falls in the 60-to-80 band, and only a
            ' value capped at 100 reaches the top band.
            If ProgressBar1.Value < 20 Then

                lblSignalEstimation.Text = "Καθόλου Σήμα"

            ElseIf ProgressBar1.Value >= 20 And ProgressBar1.Value < 40 Then

                lblSignalEstimation.Text = "Κακό"

            ElseIf ProgressBar1.Value >= 40 And ProgressBar1.Value < 60 Then

                lblSignalEstimation.Text = "Πολύ Ασθενές"

            ElseIf ProgressBar1.Value >= 60 And ProgressBar1.Value < 80 Then

                lblSignalEstimation.Text = "Ασθενές"

            ElseIf ProgressBar1.Value >= 80 And ProgressBar1.Value < 90 Then

                lblSignalEstimation.Text = "Καλό"

            ElseIf ProgressBar1.Value >= 90 And ProgressBar1.Value < 100 Then

                lblSignalEstimation.Text = "Πολύ Καλό"

            ElseIf ProgressBar1.Value = 100 Then

                lblSignalEstimation.Text = "Εξαιρετικό"

            End If
            lblTransmitionStrength.Text = "Ποιότητα Σήματος... " & CStr(ProgressBar1.Value) & "%"
            Application.DoEvents()
        Catch ex As Exception
            ' A failure outside the per-round handler, such as while building the commands, is
            ' also shown as no signal.
            ProgressBar1.Value = 0
            lblSignalEstimation.Text = "Καθόλου Σήμα"
        End Try

EndIteration:

        ' Cleanup happens here and not in the stop button, because only the tick knows when the
        ' rounds have ended; the timer is left stopped.
        If stopRunningFlag = True Then

            btnStartTesting.Enabled = True
            btnStopTesting.Enabled = False
            ComboBoxSelectDevice.Enabled = True
            lblSignalEstimation.Text = ""
            ProgressBar2.Value = 0
            ProgressBar1.Value = 0
            lblTransmitionStrength.Text = "Ποιότητα Σήματος"
            stopRunningFlag = False
            Me.Cursor = Cursors.Default
            ' The address changed by the start button is put back before the connection is closed.
            frmMain.device.Address = currentAddress
            frmMain.device.disconnectDevice(True)

        Else

            TimerSignalStrength.Start()

        End If

    End Sub

#End Region

#Region "Button click methods"

    Private Sub btnStartTesting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartTesting.Click

        Try
            currentAddress = frmMain.device.Address
            ' The new address is the current address read as hex, plus the selected number, minus
            ' one; for example, "0A" with device 3 gives 10 + 3 - 1 = 12, which is passed to
            ' convHex as "C" with 2.
            frmMain.device.Address = frmMain.device.convHex(Hex(CInt("&H" & frmMain.device.Address) + CInt(ComboBoxSelectDevice.Text) - 1), 2)

            ' The controls are locked and the timer started only after a successful connect;
            ' otherwise the saved address is put back.
            If frmMain.device.connectDevice(True, False) Then

                btnStartTesting.Enabled = False
                btnStopTesting.Enabled = True
                ComboBoxSelectDevice.Enabled = False
                TimerSignalStrength.Start()

            Else
                'switch to previous address
                frmMain.device.Address = currentAddress

            End If


        Catch ex As Exception
            'switch to previous address
            frmMain.device.Address = currentAddress

        End Try

    End Sub

    Private Sub btnStopTesting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopTesting.Click

        ' Only requests a stop; the wait cursor stays until the tick does the cleanup.
        Me.Cursor = Cursors.WaitCursor
        stopRunningFlag = True

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' A running test is told to stop before the form closes.
        If btnStopTesting.Enabled Then btnStopTesting_Click(sender, e)
        Me.Close()

    End Sub

#End Region

End Class
