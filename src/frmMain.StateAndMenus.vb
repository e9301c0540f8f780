Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds 256 slots for full-size animations. A library combo index n maps to slot n - 1,
    ''' because combo item 0 is not a file; removeAnim clears a slot that way and serializeScenario
    ''' saves the whole array.
    ''' </summary>
    Private animationFile(255) As clsAnimationFile
    Private animationFile_small(255) As clsAnimationFile
    ''' <summary>
    ''' These are the scenario lists for the open, closed and on-duty tabs. tabFlag values 1, 2 and
    ''' 3 pick which of them ButtonUploadScenarioOpen_Click hands to frmProgress.
    ''' </summary>
    Private MMDLsOpen As New ArrayList
    Private MMDLsClosed As New ArrayList
    Private MMDLsOnDuty As New ArrayList

    ''' <summary>
    ''' removeAnim sets both counters back to 0 before it calls loadAnimes again.
    ''' </summary>
    Private iiLoader As Integer = 0
    Private iiLoader_small As Integer = 0

    ''' <summary>
    ''' serializeScenario and deserializeScenario share this one formatter, so the .tmp file is
    ''' written and read with the same settings.
    ''' </summary>
    Dim serializer As BinaryFormatter = New BinaryFormatter
    ''' <summary>
    ''' Set to 1 or 2 by the text boxes' GotFocus handlers, this chooses which line the #TIME#,
    ''' #DATE# and #TEMP# buttons write into.
    ''' </summary>
    Private txtboxLineSelected As Short = 1
    Private ExitFlag As Boolean = False

    ''' <summary>
    ''' Holds the selected tab index plus 1. It starts at 1 to match the first tab before any tab
    ''' change.
    ''' </summary>
    Private tabFlag As Short = 1

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Deletes the selected animation's ini line and clears its slot. Example: library index 3
    ''' removes ini line index 2 and sets animationFile(2) to Nothing. The small templates use
    ''' ComboBoxTemplate in the same way, but only when the library index is 0.
    ''' </summary>
    Private Sub removeAnim()
        Dim deleteTxtBox = New TextBox
        Dim oneLine As String
        ' Multiline lets the box's Lines property split the ini text into separate lines.
        deleteTxtBox.Multiline = True
        If ComboBoxAnimationLibrary.SelectedIndex = 0 Then
            ' With both combos at index 0, no file is touched, but the combos are still rebuilt
            ' below.
            If ComboBoxTemplate.SelectedIndex = 0 Then 'full Sized
            Else
                deleteTxtBox.Text = My.Computer.FileSystem.ReadAllText(Application.StartupPath + "\Animations\Animations_Small.ini", System.Text.Encoding.Default)
                oneLine = deleteTxtBox.Lines(ComboBoxTemplate.SelectedIndex - 1)
                Dim lines As New ArrayList(Split(deleteTxtBox.Text, vbCrLf))
                ' ArrayList.Remove drops only the first line equal to this text.
                lines.Remove(oneLine)
                deleteTxtBox.Text = Join(lines.ToArray(), vbCrLf)
                My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\Animations\Animations_Small.ini", deleteTxtBox.Text, False)
                loadAnimationFiles_small()
                ' The slot index still comes from the current selection, because the combos are
                ' emptied only after this.
                animationFile_small(ComboBoxTemplate.SelectedIndex - 1) = Nothing
            End If
        Else            'large animation
            deleteTxtBox.Text = My.Computer.FileSystem.ReadAllText(Application.StartupPath + "\Animations\Animations.ini", System.Text.Encoding.Default)
            oneLine = deleteTxtBox.Lines(ComboBoxAnimationLibrary.SelectedIndex - 1)
            ' That whole line goes with its break, and no other: a blank line ends
            ' loadAnimationFiles' parse.
            Dim lines As New ArrayList(Split(deleteTxtBox.Text, vbCrLf))
            lines.Remove(oneLine)
            deleteTxtBox.Text = Join(lines.ToArray(), vbCrLf)
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\Animations\Animations.ini", deleteTxtBox.Text, False)
            Call loadAnimationFiles()
            animationFile(ComboBoxAnimationLibrary.SelectedIndex - 1) = Nothing
        End If
        ' The combos list the slots anew, as at start.
        While ComboBoxAnimationLibrary.Items.Count > 1
            ' Removing at index 1 until one item is left keeps item 0.
            ComboBoxAnimationLibrary.Items.RemoveAt(1)
        End While
        While ComboBoxTemplate.Items.Count > 1
            ComboBoxTemplate.Items.RemoveAt(1)
        End While
        iiLoader = 0
        iiLoader_small = 0
        loadAnimes()
    End Sub

    ''' <summary>
    ''' The form is grayed while the modal password dialog is open and set back to dark green after
    ''' it closes.
    ''' </summary>
    Private Sub SetPasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetPasswordToolStripMenuItem.Click

        Me.BackColor = Color.Gray
        GroupBoxAnimations.BackColor = Color.Gray
        GroupBox1.BackColor = Color.Gray
        GroupBoxScenarioWhenPharmacyOpen.BackColor = Color.Gray
        GroupBoxScenarioWhenPharmacyClosed.BackColor = Color.Gray
        GroupBoxScenarioWhenPharmacyOnDuty.BackColor = Color.Gray

        ' The device label's color is saved because it is not always green, so it is restored to
        ' its own value.
        Dim colorBak As Color = lblDeviceInfo.BackColor
        lblDeviceInfo.BackColor = Color.Gray


        Dim DlgPassword As frmSetPassword
        DlgPassword = New frmSetPassword
        DlgPassword.StartPosition = FormStartPosition.CenterParent
        DlgPassword.ShowDialog()

        Me.BackColor = Color.DarkGreen
        GroupBoxAnimations.BackColor = Color.DarkGreen
        GroupBox1.BackColor = Color.DarkGreen
        GroupBoxScenarioWhenPharmacyOpen.BackColor = Color.DarkGreen
        GroupBoxScenarioWhenPharmacyClosed.BackColor = Color.DarkGreen
        GroupBoxScenarioWhenPharmacyOnDuty.BackColor = Color.DarkGreen

        lblDeviceInfo.BackColor = colorBak
    End Sub

    ''' <summary>
    ''' Minimizing hides the form from the taskbar and shows the tray icon.
    ''' NotifyIconLEDCross_MouseDoubleClick reverses this.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then

            Me.ShowInTaskbar = False
            NotifyIconLEDCross.Visible = True
            NotifyIconLEDCross.Text = "LED Cross Service"
        End If
    End Sub

    ''' <summary>
    ''' Connects to device.No consecutive hex addresses in turn, starting at the stored address,
    ''' then writes an empty string and closes the line. Example: base 0A with No = 3 tries 0A, 0B
    ''' and 0C.
    ''' </summary>
    Private Sub ToolStripMenuItemResetDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemResetDevice.Click
        Dim baseStr As String = device.Address
        Dim ii As Short
        Dim empty As String = ""

        For ii = 0 To device.No - 1
            ' The address is rebuilt as base plus ii in hex, passed through convHex with width 2,
            ' and reset to the base after each step.
            device.Address = convHex(Hex(CInt("&H" & baseStr) + ii), 2)

            If ii = 0 Then
                ' Only the first connection passes True as the first argument. Any failed connect
                ' ends the reset without writing.
                If Not device.connectDevice(True, False) Then Exit Sub
            Else
                If Not device.connectDevice(False, False) Then
                    device.Address = baseStr
                    Exit Sub
                End If
            End If
            device.Address = baseStr
        Next
        device.writeToDevice(empty)

        ' Four 1-second sleeps with DoEvents between them give about 4 seconds before closing,
        ' while the window still repaints.
        System.Threading.Thread.Sleep(1000)
        Application.DoEvents()
        System.Threading.Thread.Sleep(1000)
        Application.DoEvents()
        System.Threading.Thread.Sleep(1000)
        Application.DoEvents()
        System.Threading.Thread.Sleep(1000)
        Application.DoEvents()
        device.justCloseCommunication()
    End Sub

    Private Sub CheckSignalStrengthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSignalStrengthToolStripMenuItem.Click
        Me.BackColor = Color.Gray
        GroupBoxAnimations.BackColor = Color.Gray
        GroupBox1.BackColor = Color.Gray
        GroupBoxScenarioWhenPharmacyOpen.BackColor = Color.Gray
        GroupBoxScenarioWhenPharmacyClosed.BackColor = Color.Gray
        GroupBoxScenarioWhenPharmacyOnDuty.BackColor = Color.Gray

        Dim colorBak As Color = lblDeviceInfo.BackColor
        lblDeviceInfo.BackColor = Color.Gray


        Dim DlgSignalStrength As frmSignalStrength
        DlgSignalStrength = New frmSignalStrength
        DlgSignalStrength.StartPosition = FormStartPosition.CenterParent
        DlgSignalStrength.ShowDialog()

        Me.BackColor = Color.DarkGreen
        GroupBoxAnimations.BackColor = Color.DarkGreen
        GroupBox1.BackColor = Color.DarkGreen
        GroupBoxScenarioWhenPharmacyOpen.BackColor = Color.DarkGreen
        GroupBoxScenarioWhenPharmacyClosed.BackColor = Color.DarkGreen
        GroupBoxScenarioWhenPharmacyOnDuty.BackColor = Color.DarkGreen

        lblDeviceInfo.BackColor = colorBak
    End Sub

    Private Sub AboutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem1.Click

        ' The splash form is shown as a closable tool window and then set back to borderless with
        ' no control box after the user closes it.
        Dim DlgAbout As New SplashScreen1
        DlgAbout.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        DlgAbout.ControlBox = True
        DlgAbout.ShowDialog()
        DlgAbout.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        DlgAbout.ControlBox = False

    End Sub

    Private Sub SummerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummerToolStripMenuItem.Click
        ' The menu check state goes to both the field and My.Settings.Daylight, so it is kept
        ' after a restart.
        DaylightSavingTime = SummerToolStripMenuItem.Checked
        My.Settings.Daylight = DaylightSavingTime
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click

    End Sub

    Private Sub CheckBoxBlueFrame_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxBlueFrame.CheckedChanged
        ' The check box only swaps the preview's background image between the two cross pictures.
        If CheckBoxBlueFrame.Checked Then
            PictureBoxAnimationPreview.BackgroundImage = GenCross_1LineBIG
        Else
            PictureBoxAnimationPreview.BackgroundImage = GenCross_1LineTail
        End If
    End Sub
End Class
