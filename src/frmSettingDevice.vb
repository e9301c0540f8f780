''' <summary>
''' A settings dialog for the shared device object held by frmMain. On load, it fills its controls
''' from that object's port, address, unit count, password and link flags. OK writes the control
''' values back to the object and also saves them to My.Settings. The two link check boxes exclude
''' each other, and the Bluetooth box locks the address and unit-count controls. The forgot-password
''' link queries the device for a serial key over a briefly opened link.
''' </summary>
Public Class frmSettingDevice

    Private Sub frmSettingDevice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failing assignment below, such as a password shorter than eight characters or a
        ' value not in a list, is skipped, and loading carries on with the next one.
        On Error Resume Next
        Dim aPort As String
        ' Port names are listed without the "COM" prefix, so PortNumber is kept as the bare
        ' number.
        For Each aPort In My.Computer.Ports.SerialPortNames
            ComboBoxPortNumber.Items.Add(aPort.Replace("COM", ""))
        Next

        ComboBoxPortNumber.Text = frmMain.device.PortNumber
        ComboBoxChannelAddress.SelectedIndex = (CInt("&H" & frmMain.device.Address) - 1) / 10
        ComboBoxNoOfDevices.Text = frmMain.device.No
        ' Password holds eight hex characters, two per box: "0A1B2C3D" gives 10, 27, 44 and 61.
        NumericUpDownPasswordPart1.Value = CInt("&H" & frmMain.device.Password.Substring(0, 2))
        NumericUpDownPasswordPart2.Value = CInt("&H" & frmMain.device.Password.Substring(2, 2))
        NumericUpDownPasswordPart3.Value = CInt("&H" & frmMain.device.Password.Substring(4, 2))
        NumericUpDownPasswordPart4.Value = CInt("&H" & frmMain.device.Password.Substring(6, 2))
        CheckBoxRFCommunication.Checked = frmMain.device.RFCommunication
        CheckBoxBluetoothCommunication.Checked = frmMain.device.BTCommunication

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        frmMain.device.PortNumber = ComboBoxPortNumber.Text
        ' Index 1 gives 1 * 10 + 1 = 11, which Hex turns into "B" before convHex is applied with
        ' width 2.
        frmMain.device.Address = frmMain.device.convHex(Hex(ComboBoxChannelAddress.SelectedIndex * 10 + 1), 2)
        frmMain.device.No = CInt(ComboBoxNoOfDevices.Text)
        frmMain.device.Password = frmMain.device.convHex(Hex(NumericUpDownPasswordPart1.Value), 2) & frmMain.device.convHex(Hex(NumericUpDownPasswordPart2.Value), 2) & frmMain.device.convHex(Hex(NumericUpDownPasswordPart3.Value), 2) & frmMain.device.convHex(Hex(NumericUpDownPasswordPart4.Value), 2)
        frmMain.device.RFCommunication = CheckBoxRFCommunication.Checked
        frmMain.device.BTCommunication = CheckBoxBluetoothCommunication.Checked


        My.Settings.PortNumber = frmMain.device.PortNumber
        My.Settings.ChannelAddress = frmMain.device.Address
        My.Settings.NoOfDevices = frmMain.device.No
        My.Settings.Password = frmMain.device.Password
        My.Settings.RFCommunication = CheckBoxRFCommunication.Checked
        My.Settings.BTCommunication = CheckBoxBluetoothCommunication.Checked
        My.Settings.Save()

        Me.Close()
    End Sub

    Private Sub lblForgotPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblForgotPassword.Click
        Try
            frmMain.device.justOpenCommunication(False)
            Dim serial As String
            Dim sRec As String = frmMain.device.readFromDevice(Chr(1) & "Z" & frmMain.device.Address & Chr(2) & "GK1" & Chr(4))
            frmMain.device.justCloseCommunication()
            ' Takes the text after the Chr(2) marker and three more characters, up to Chr(3). With
            ' Chr(2) at 5 and Chr(3) at 20, that is the 11 characters starting at index 9.
            serial = sRec.Substring(sRec.IndexOf(Chr(2)) + 4, sRec.IndexOf(Chr(3)) - sRec.IndexOf(Chr(2)) - 4)
            MsgBox("Παρακαλώ επικοινωνήστε με την υποστήριξη της εταιρείας Example Systems και δώστε " & vbNewLine & _
                   "το παρακάτω σειριακό κλειδί, καθώς και τα στοιχεία σας, για να λάβετε το ξεχασμένο κωδικό σας." & vbNewLine & _
                   "Τηλ: 000 0000 000" & vbNewLine & _
                   "support@vendor.example" & vbNewLine & _
                   "Σειριακό Κλειδί: - " & serial & " -", MsgBoxStyle.Information)
        Catch exc As Exception
            frmMain.device.justCloseCommunication()
            MsgBox("Σφάλμα προκλήθηκε στην προσπάθεια ανάκτησης του χαμένου κωδικού.")
        End Try
    End Sub

    Private Sub CheckBoxRFCommunication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxRFCommunication.CheckedChanged
        ' Unchecking RF changes nothing here. Checking it clears Bluetooth, and that box's handler
        ' re-enables the same controls.
        Select Case CheckBoxRFCommunication.Checked
            Case True
                CheckBoxBluetoothCommunication.Checked = False
                Label3.Enabled = True
                ComboBoxChannelAddress.Enabled = True
                Label1.Enabled = True
                ComboBoxNoOfDevices.Enabled = True
        End Select
    End Sub

    Private Sub CheckBoxBluetoothCommunication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxBluetoothCommunication.CheckedChanged
        Select Case CheckBoxBluetoothCommunication.Checked
            Case True
                CheckBoxRFCommunication.Checked = False
                Label3.Enabled = False
                ComboBoxChannelAddress.Enabled = False
                Label1.Enabled = False
                ComboBoxNoOfDevices.Enabled = False
            Case False
                Label3.Enabled = True
                ComboBoxChannelAddress.Enabled = True
                Label1.Enabled = True
                ComboBoxNoOfDevices.Enabled = True
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
