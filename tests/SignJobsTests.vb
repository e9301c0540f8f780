''' <summary>
''' The jobs that talk to the sign, run from the window against the stand-in.
''' </summary>
<Collection("sign")>
Public Class SignJobsTests

    <Fact>
    Public Sub StartProbesEverySignAndSetsTheClock()
        ' In the test runner this starts the method again in a child process of the test assembly
        ' and returns True, so the rest of the body runs only in the child, which has reset
        ' settings and a fresh Animations folder.
        If Ui.Delegated(Me) Then Return
        Ui.StartSign("2")
        LEDCross.My.Settings.NoOfDevices = 2
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ' The label begins with the found and configured counts. Both signs answered here, so it
        ' reads "2/2 " and is shown in green.
        Assert.StartsWith("2/2 ", main.lblDeviceInfo.Text)
        Assert.Equal(Color.Green, main.lblDeviceInfo.BackColor)
        Assert.True(main.ButtonUploadScenarioOpen.Enabled)
        ' SignSaid waits up to 10 s for each text in sign.log. Sign 02's login shows that the
        ' probe reached the second sign. The summer time line comes from the clock sync at start,
        ' with Daylight at its default.
        Ui.SignSaid("[02] PO00000000 -> P1")
        Ui.SignSaid("[01] summer time on")
    End Sub

    <Fact>
    Public Sub WrongPasswordLeavesTheSignUndetected()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign("1 12345678")
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ' With no sign found out of one configured, the label reads "0/1 " and is maroon, and
        ' uploading stays disabled.
        Assert.StartsWith("0/1 ", main.lblDeviceInfo.Text)
        Assert.Equal(Color.Maroon, main.lblDeviceInfo.BackColor)
        Assert.False(main.ButtonUploadScenarioOpen.Enabled)
    End Sub

    <Fact>
    Public Sub DeviceSettingsOkSavesAndProbesAgainCancelKeeps()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign("2")
        Dim main As LEDCross.frmMain = Ui.StartMain()
        Assert.StartsWith("1/1 ", main.lblDeviceInfo.Text)
        Dim shown As String = ""
        ' OnShown queues the action for the watch timer. It has to be queued before the menu
        ' click, because the dialog is modal and the click returns only after the dialog closes.
        Ui.OnShown(Of LEDCross.frmSettingDevice)(Sub(f)
                                                    ' These values are read before any edit, so they
                                                    ' show what the dialog loaded from the settings.
                                                    shown = f.ComboBoxPortNumber.Text & " " & f.ComboBoxChannelAddress.SelectedIndex & " " & f.ComboBoxNoOfDevices.Text
                                                    f.ComboBoxNoOfDevices.Text = "2"
                                                    f.btnOK.PerformClick()
                                                End Sub)
        main.DeviceToolStripMenuItem.PerformClick()
        ' "1 0 1" means port text 1, the first channel address entry and one device.
        Assert.Equal("1 0 1", shown)
        Assert.Equal(2, LEDCross.My.Settings.NoOfDevices)
        ' OK saved the count, and the window probed again, this time finding both signs.
        Assert.StartsWith("2/2 ", main.lblDeviceInfo.Text)
        ' The same edit is made here but cancelled, so neither the saved count nor the label may
        ' change.
        Ui.OnShown(Of LEDCross.frmSettingDevice)(Sub(f)
                                                    f.ComboBoxNoOfDevices.Text = "3"
                                                    f.btnCancel.PerformClick()
                                                End Sub)
        main.DeviceToolStripMenuItem.PerformClick()
        Assert.Equal(2, LEDCross.My.Settings.NoOfDevices)
        Assert.StartsWith("2/2 ", main.lblDeviceInfo.Text)
    End Sub

    <Fact>
    Public Sub ForgotPasswordShowsTheSerialKey()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign("1 00000000 KEY-4711")
        Dim main As LEDCross.frmMain = Ui.StartMain()
        Ui.OnShown(Of LEDCross.frmSettingDevice)(Sub(f)
                                                    ' The label has no PerformClick, so Raise invokes
                                                    ' the private handler by reflection, passing the
                                                    ' form as sender and EventArgs.Empty.
                                                    Ui.Raise(f, "lblForgotPassword_Click")
                                                    ' A sign that does not answer: the port is closed again.
                                                    LEDCross.frmMain.device.Address = "05"
                                                    Ui.Raise(f, "lblForgotPassword_Click")
                                                    ' The shared address is put back before the dialog
                                                    ' is cancelled.
                                                    LEDCross.frmMain.device.Address = "01"
                                                    f.btnCancel.PerformClick()
                                                End Sub)
        main.DeviceToolStripMenuItem.PerformClick()
        ' The first request's message carries the key. The second, sent to address 05, ends in the
        ' error text.
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Σειριακό Κλειδί: - KEY-4711 -"))
        Assert.Contains("Σφάλμα προκλήθηκε στην προσπάθεια ανάκτησης του χαμένου κωδικού.", Ui.Messages)
        ' Field walks up the base types until one declares the private instance field mPort, then
        ' reads it.
        Assert.Null(Ui.Field(LEDCross.mdlCommPort.m_CommPort, "mPort"))
    End Sub

    <Fact>
    Public Sub NewPasswordIsSetOnEachSignAndUsedForTheNextLogin()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign("2")
        LEDCross.My.Settings.NoOfDevices = 2
        Dim main As LEDCross.frmMain = Ui.StartMain()
        Ui.OnShown(Of LEDCross.frmSetPassword)(Sub(f)
                                                  ' The four parts become the password string
                                                  ' 0102AB04: 1 gives 01, 2 gives 02, &HAB gives AB
                                                  ' and 4 gives 04, each as two hex digits.
                                                  f.NumericUpDownPasswordPart1.Value = 1
                                                  f.NumericUpDownPasswordPart2.Value = 2
                                                  f.NumericUpDownPasswordPart3.Value = &HAB
                                                  f.NumericUpDownPasswordPart4.Value = 4
                                                  f.ButtonSetNewPassword.PerformClick()
                                                  f.btnClose.PerformClick()
                                              End Sub)
        main.SetPasswordToolStripMenuItem.PerformClick()
        ' The new password is sent to each configured sign, and it is saved only as the settings
        ' value checked below.
        Ui.SignSaid("[01] new password 0102AB04")
        Ui.SignSaid("[02] new password 0102AB04")
        Assert.Equal("0102AB04", LEDCross.My.Settings.Password)
        ' The clock job logs in again, and the log must show the new password being used instead
        ' of the old one.
        main.SetTimeDateToolStripMenuItem.PerformClick()
        Ui.SignSaid("[01] PO0102AB04 -> P1")
    End Sub

    <Fact>
    Public Sub SummerTimeIsKeptAndSentWithTheClock()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        ' Saved off by an earlier run: the clock sync at start already sends it off.
        LEDCross.My.Settings.Daylight = False
        Dim main As LEDCross.frmMain = Ui.StartMain()
        Ui.SignSaid("[01] summer time off")
        ' The menu check mirrors the saved setting. The click flips it and saves it at once,
        ' before any clock sync.
        Assert.False(main.SummerToolStripMenuItem.Checked)
        main.SummerToolStripMenuItem.PerformClick()
        Assert.True(LEDCross.My.Settings.Daylight)
        main.SetTimeDateToolStripMenuItem.PerformClick()
        Ui.SignSaid("[01] summer time on")
        Ui.SignSaid("[01] clock date " & Now.ToString("dd.MM.yyyy"))
        Assert.Contains("Το ρολόι της συσκευής συγχρονίστηκε με το ρολόι του υπολογιστή σας.", Ui.Messages)
    End Sub

    <Fact>
    Public Sub BrightnessIsSetAndReadBack()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign("2")
        LEDCross.My.Settings.NoOfDevices = 2
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ' Sign 2 was left at level 0, which the dialog cannot show.
        IO.File.WriteAllText(IO.Path.Combine(Ui.Folder, "COM1"), Chr(1) & "Z02" & Chr(2) & "E%00,00" & Chr(4))
        Ui.SignSaid("[02] brightness manual, level 0")
        Dim manual As String = "", automatic As String = ""
        Ui.OnShown(Of LEDCross.frmBrightness)(Sub(f)
                                                 ' Sign 1 is set to 5, then the slider is moved to 1,
                                                 ' so Refresh must read the 5 back from the sign.
                                                 f.ComboBoxSelectDevice.Text = "1"
                                                 f.TrackBarManualBrightnessLevel.Value = 5
                                                 f.btnSetBrightness.PerformClick()
                                                 f.TrackBarManualBrightnessLevel.Value = 1
                                                 f.btnRefresh.PerformClick()
                                                 manual = f.RadioButtonManual.Checked & " " & f.TrackBarManualBrightnessLevel.Value
                                                 ' Automatic mode is set with bounds 3 and 12. The
                                                 ' radio is then switched to manual, so Refresh must
                                                 ' bring back automatic and both bounds.
                                                 f.RadioButtonAutomatic.Checked = True
                                                 f.TrackBarAutoMinLevel.Value = 3
                                                 f.TrackBarAutoMaxLevel.Value = 12
                                                 f.btnSetBrightness.PerformClick()
                                                 f.RadioButtonManual.Checked = True
                                                 f.btnRefresh.PerformClick()
                                                 automatic = f.RadioButtonAutomatic.Checked & " " & f.TrackBarAutoMinLevel.Value & " " & f.TrackBarAutoMaxLevel.Value
                                                 f.ComboBoxSelectDevice.Text = "2"
                                                 ' Refreshing sign 2 reads the level 0 written above,
                                                 ' and the dialog must still reach its close.
                                                 f.btnRefresh.PerformClick()
                                                 f.btnClose.PerformClick()
                                             End Sub)
        main.SetToolStripMenuItem.PerformClick()
        Assert.Equal("True 5", manual)
        Assert.Equal("True 3 12", automatic)
        Ui.SignSaid("[01] brightness automatic")
        Ui.SignSaid("[02] PC -> P0")
        Assert.Equal("01", LEDCross.frmMain.device.Address)
    End Sub

    <Fact>
    Public Sub ResetLogsInToEverySign()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ' Splitting on the login text gives one piece more than there are logins, so comparing the
        ' piece counts before and after gives the number of logins the reset made: one, for the
        ' single sign.
        Dim logins As Integer = Ui.SignLog().Split(New String() {"PO00000000 -> P1"}, StringSplitOptions.None).Length
        main.ToolStripMenuItemResetDevice.PerformClick()
        Assert.Equal(logins + 1, Ui.SignLog().Split(New String() {"PO00000000 -> P1"}, StringSplitOptions.None).Length)
        ' A second sign that does not answer ends the reset on the first sign's address.
        LEDCross.frmMain.device.No = 2
        main.ToolStripMenuItemResetDevice.PerformClick()
        Assert.Equal("01", LEDCross.frmMain.device.Address)
    End Sub

    <Fact>
    Public Sub SignalStrengthIsFullAgainstASignThatTakesEveryFrame()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        Dim quality As String = "", rating As String = ""
        Ui.OnShown(Of LEDCross.frmSignalStrength)(Sub(f)
                                                     f.btnStartTesting.PerformClick()
                                                     ' When queues the nested steps for the watch timer,
                                                     ' so they wait between ticks without blocking the
                                                     ' modal dialog. The first step fires once the
                                                     ' strength label ends in a percent sign.
                                                     Ui.When(Function() f.lblTransmitionStrength.Text.EndsWith("%"),
                                                             Sub()
                                                                 quality = f.lblTransmitionStrength.Text
                                                                 rating = f.lblSignalEstimation.Text
                                                                 f.btnStopTesting.PerformClick()
                                                                 ' The dialog is closed only after testing has
                                                                 ' stopped and Start is enabled again.
                                                                 Ui.When(Function() f.btnStartTesting.Enabled, Sub() f.btnClose.PerformClick())
                                                             End Sub)
                                                 End Sub)
        main.CheckSignalStrengthToolStripMenuItem.PerformClick()
        Assert.Equal("Ποιότητα Σήματος... 100%", quality)
        Assert.Equal("Εξαιρετικό", rating)
        Assert.Equal("01", LEDCross.frmMain.device.Address)
    End Sub

End Class
