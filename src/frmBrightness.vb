''' <summary>
''' Reads and sets the brightness mode of a display unit through the shared frmMain.device by
''' exchanging framed text commands. Refresh and set both offset the shared device address by the
''' chosen unit number, connect, exchange frames, then put the base address back and disconnect, on
''' the error and early-exit paths too. Loading selects manual mode and runs a refresh. The radio
''' buttons enable their own control group, and the two auto trackbars are kept so that min never
''' exceeds max.
''' </summary>
Public Class frmBrightness
    Private Sub RadioButtonManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonManual.CheckedChanged
        GroupBox1.Enabled = RadioButtonManual.Checked
    End Sub
    Private Sub RadioButtonAutomatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAutomatic.CheckedChanged
        GroupBox2.Enabled = RadioButtonAutomatic.Checked
    End Sub
    Private Sub frmBrightness_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RadioButtonManual.Checked = True
        If My.Settings.NoOfDevices = 1 Then
            Label3.Visible = False
            ComboBoxSelectDevice.Visible = False
            ' With one device the selector is hidden and forced to 1, so the address offset
            ' computed later is zero.
            ComboBoxSelectDevice.Text = 1
        End If
        Try
            btnRefresh_Click(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnSetBrightness_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBrightness.Click
        ' Keeps the base address so it can be put back after the per-unit offset.
        Dim hexAddress As String = frmMain.device.Address
        Try
            ' The unit address is the base hex plus the unit number minus one, padded to two
            ' digits. For example, base "10" and unit 3 give &H10+2 = 18, which becomes "12".
            ' Non-numeric unit text throws here, before the address changes.
            frmMain.device.Address = frmMain.device.convHex(Hex(CInt("&H" & frmMain.device.Address) + CInt(ComboBoxSelectDevice.Text) - 1), 2)
            ' Each frame is Chr(1), "Z", the address, Chr(2), a payload and Chr(4). This
            ' activation frame is written last, after the settings frames.
            Dim activateStr As String = (Chr(1) + "Z" + frmMain.device.Address + Chr(2) + "ES3" + Chr(4))
            Dim commandStr As String = ""
            Dim commandStr2 As String = ""
            If RadioButtonManual.Checked Then
                ' The manual level goes in as two hex digits followed by mode 00, so level 10
                ' becomes "E%0A,00".
                commandStr = Chr(1) + "Z" + frmMain.device.Address + Chr(2) + "E%" + convHex(Hex(TrackBarManualBrightnessLevel.Value), 2) + ",00" + Chr(4)
            ElseIf RadioButtonAutomatic.Checked Then
                ' Automatic mode uses code 22, the same code refresh maps back to the automatic
                ' button. The second frame carries the min and max levels as two-digit hex.
                commandStr = Chr(1) + "Z" + frmMain.device.Address + Chr(2) + "E%01,22" + Chr(4)
                commandStr2 = Chr(1) + "Z" + frmMain.device.Address + Chr(2) + "E%L" + convHex(Hex(TrackBarAutoMinLevel.Value), 2) + "," + convHex(Hex(TrackBarAutoMaxLevel.Value), 2) + Chr(4)
            Else
                frmMain.device.Address = hexAddress
                Exit Sub
            End If
            If Not frmMain.device.connectDevice(True, False) Then
                frmMain.device.Address = hexAddress
                Exit Sub
            End If
            frmMain.device.writeToDevice(commandStr)
            ' The 200 ms pauses between writes and the 2 s wait after activation block the UI
            ' thread.
            System.Threading.Thread.Sleep(200)
            If commandStr2 <> "" Then
                frmMain.device.writeToDevice(commandStr2)
                System.Threading.Thread.Sleep(200)
            End If
            frmMain.device.writeToDevice(activateStr)
            Me.Cursor = Cursors.WaitCursor
            System.Threading.Thread.Sleep(2000)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
        End Try
        ' This runs after the catch, so the base address is restored even when a write throws.
        frmMain.device.Address = hexAddress
        Try
            frmMain.device.disconnectDevice(True)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim hexAddress As String = frmMain.device.Address
        Try
            frmMain.device.Address = frmMain.device.convHex(Hex(CInt("&H" & frmMain.device.Address) + CInt(ComboBoxSelectDevice.Text) - 1), 2)
            ' F% asks for the manual level and mode, and F%L asks for the auto limits.
            Dim manualStr As String = (Chr(1) + "Z" + frmMain.device.Address + Chr(2) + "F%" + Chr(4))
            Dim autoStr As String = (Chr(1) + "Z" + frmMain.device.Address + Chr(2) + "F%L" + Chr(4))
            If Not frmMain.device.connectDevice(True, False) Then
                frmMain.device.Address = hexAddress
                Exit Sub
            End If
            Dim bsqStr As String = frmMain.device.readFromDevice(manualStr)
            ' Keeps the text from just after Chr(2) up to and including Chr(3). If either marker
            ' is missing, IndexOf gives -1 and Substring throws into the catch.
            bsqStr = bsqStr.Substring(bsqStr.IndexOf(Chr(2)) + 1, bsqStr.IndexOf(Chr(3)) - bsqStr.IndexOf(Chr(2)))
            If bsqStr.Substring(0, 2) = "E%" Then
                ' A level outside 1 to 16 makes the TrackBar throw; the catch below leaves the dialog
                ' as it was and goes on to restore the address and log out.
                Dim manualBSQLevel As Integer = CInt("&H" & bsqStr.Substring(2, 2))
                TrackBarManualBrightnessLevel.Value = manualBSQLevel
                ' The mode code sits at positions 4 and 5, and "11" leaves the radio buttons as
                ' they are.
                Select Case bsqStr.Substring(4, 2)
                    Case "00"
                        RadioButtonManual.Checked = True
                    Case "11"
                    Case "22"
                        RadioButtonAutomatic.Checked = True
                End Select
                bsqStr = frmMain.device.readFromDevice(autoStr)
                bsqStr = bsqStr.Substring(bsqStr.IndexOf(Chr(2)) + 1, bsqStr.IndexOf(Chr(3)) - bsqStr.IndexOf(Chr(2)))
                If bsqStr.Substring(0, 3) = "E%L" Then
                    ' Min is at positions 3-4 and max at 6-7, with a separator between them, as in
                    ' "E%L03,0C".
                    Dim autoMinBSQLevel As Integer = CInt("&H" & bsqStr.Substring(3, 2))
                    TrackBarAutoMinLevel.Value = autoMinBSQLevel
                    Dim autoMaxBSQLevel As Integer = CInt("&H" & bsqStr.Substring(6, 2))
                    TrackBarAutoMaxLevel.Value = autoMaxBSQLevel
                End If
            End If
        Catch ex As Exception
        End Try
        frmMain.device.Address = hexAddress
        Try
            frmMain.device.disconnectDevice(True)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Left-pads with zeros up to dig characters, so "A" with 2 gives "0A". Longer strings come
    ''' back unchanged.
    ''' </summary>
    Function convHex(ByVal val As String, ByVal dig As Integer) As String
        Try
            While val.Length < dig
                val = "0" + val
            End While
            Return val
        Catch ex As Exception
            MsgBox(ex.Message, , "Error Code:C0018x0")
        End Try
    End Function

    Private Sub TrackBarAutoMinLevel_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarAutoMinLevel.Scroll
        ' Dragging min above max pushes max up with it. Setting Value in code does not raise
        ' Scroll, so the two handlers do not trigger each other.
        If TrackBarAutoMinLevel.Value > TrackBarAutoMaxLevel.Value Then
            TrackBarAutoMaxLevel.Value = TrackBarAutoMinLevel.Value
        End If
    End Sub

    Private Sub TrackBarAutoMaxLevel_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarAutoMaxLevel.Scroll
        ' Dragging max below min pulls min down to match.
        If TrackBarAutoMaxLevel.Value < TrackBarAutoMinLevel.Value Then
            TrackBarAutoMinLevel.Value = TrackBarAutoMaxLevel.Value
        End If
    End Sub
End Class
