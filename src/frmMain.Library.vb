' Sets up the main form at startup and runs the handlers behind its animation preview panel. On
' load it sets the title and resets the RF module when that link is chosen. It then restores a
' scenario, parses two INI lists into the animationFile and animationFile_small arrays, and fills
' the library and template combo boxes from them. Finally it configures the shared device from
' settings and syncs its clock when a connection is found. Activation then picks the background
' bitmaps, and the library, font and template combos switch between a stored animation and a text
' layout by setting animationFileToPreview and resetting iiPreviewer.
Imports System.Threading
Imports System.Threading.Thread
Imports System.Text
Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Thirty-two element array (indices 0 to 31), shared by every frmMain instance.
    ''' </summary>
    Public Shared clrObjAr(31) As Object
    ''' <summary>
    ''' Set to True once loadAnimationFiles finishes, whether or not its INI file existed or a line
    ''' failed to parse.
    ''' </summary>
    Public Shared endLoading As Boolean = False
    ''' <summary>
    ''' Single device object shared by the class; Load copies the port, address, device count,
    ''' password and link flags into it before testing the connection.
    ''' </summary>
    Public Shared device As clsDevice = New clsDevice()
    ''' <summary>
    ''' Starts True, but Load overwrites it with the saved Daylight setting.
    ''' </summary>
    Public Shared DaylightSavingTime As Boolean = True

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' The cursor changes to WaitCursor later in Load, and only the Activated handler puts it
        ' back to Default.
        Me.Cursor = Cursors.AppStarting

        Dim enableDisableFeatures As String
        ' Fixed feature key. Only the "48_G_BelteFen" branches of these Select Case blocks ever
        ' run.
        enableDisableFeatures = "48_G_BelteFen"

        Select Case enableDisableFeatures

            Case "48_G_Dravotra"

                Me.Text = "LED Cross - [Alpha Drugstores]"

            Case "48_G_Advance"

                Me.Text = "LED Cross - [Beta Drugstores]"

            Case "48_G_BelteFen"

                Me.Text = "LED Cross - [GAMMA DRUGSTORE]"

        End Select

        ' Select Case True runs the first branch whose setting is True, so when both flags are set
        ' the Bluetooth branch wins and the RF reset is skipped.
        Select Case True

            Case My.Settings.BTCommunication

            Case My.Settings.RFCommunication
                Try
                    ' Starts the batch file without waiting for it, then waits about 7.5 seconds
                    ' in all (1.5 s plus six 1 s steps), pumping messages between sleeps so the
                    ' window keeps repainting; a failure to start is swallowed and loading
                    ' continues.
                    Process.Start(Application.StartupPath + "\ResetRFmodule.bat")
                    Thread.Sleep(1500)
                    Application.DoEvents()
                    Thread.Sleep(1000)
                    Application.DoEvents()
                    Thread.Sleep(1000)
                    Application.DoEvents()
                    Thread.Sleep(1000)
                    Application.DoEvents()
                    Thread.Sleep(1000)
                    Application.DoEvents()
                    Thread.Sleep(1000)
                    Application.DoEvents()
                    Thread.Sleep(1000)
                    Application.DoEvents()
                Catch ex As Exception
                End Try
        End Select

        Try
            ' Any error while restoring the scenario is shown in a message box and loading carries
            ' on.
            deserializeScenario(Application.StartupPath, "loader")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        ' Load Animations
        loadAnimationFiles_small()
        ' Both arrays must be filled before loadAnimes runs, because it lists descriptions only up
        ' to the first empty slot in each.
        loadAnimationFiles()

        Try
            loadAnimes()

            ' Exceptions from these calls end up in the message box below, and the settings code
            ' after it still runs.
            loadAnimationList(1)
            loadAnimationList(2)
            loadAnimationList(3)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Settings are copied into the shared device before the connection test, so the test uses
        ' the saved port, address and link type.
        device.PortNumber = CStr(My.Settings.PortNumber)
        device.Address = My.Settings.ChannelAddress
        device.No = My.Settings.NoOfDevices
        device.Password = My.Settings.Password
        device.RFCommunication = My.Settings.RFCommunication
        device.BTCommunication = My.Settings.BTCommunication
        SummerToolStripMenuItem.Checked = My.Settings.Daylight
        DaylightSavingTime = My.Settings.Daylight

        Me.Cursor = Cursors.WaitCursor

        ' The test result enables the upload button; lblDeviceInfo.Tag is then read as a Boolean,
        ' and the clock is synced only when it converts to True.
        ButtonUploadScenarioOpen.Enabled = TstDeviceConnected(True)

        If CBool(lblDeviceInfo.Tag) Then

            device.syncTimeDate()

        End If

    End Sub

    ''' <summary>
    ''' Runs after Load and again each time the form regains focus, re-reading the layout bitmaps
    ''' every time; the library and font handlers use GenCross and its variants, so they depend on
    ''' at least one activation having happened.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

        Me.Cursor = Cursors.Default

        Dim enableDisableFeatures As String
        enableDisableFeatures = "48_G_BelteFen"
        Select Case enableDisableFeatures

            Case "36_BG"

                GenCross = CType(PictureBox4_cross.BackgroundImage, Bitmap)
                GenCross_1LineBIG = CType(PictureBox_text.BackgroundImage, Bitmap)
                GenCross_1LineTail = CType(PictureBox_text.InitialImage, Bitmap)
                GenCross_2Lines = CType(PictureBox_text.ErrorImage, Bitmap)

            Case "48_G"

                GenCross = CType(PictureBox4.BackgroundImage, Bitmap)
                GenCross_1LineBIG = CType(PictureBox3.BackgroundImage, Bitmap)
                GenCross_1LineTail = CType(PictureBox2.BackgroundImage, Bitmap)
                GenCross_2Lines = CType(PictureBox1.BackgroundImage, Bitmap)

            Case "48_G_Advance"

                GenCross = CType(PictureBox4.BackgroundImage, Bitmap)
                GenCross_1LineBIG = CType(PictureBox3.BackgroundImage, Bitmap)
                GenCross_1LineTail = CType(PictureBox2.BackgroundImage, Bitmap)
                GenCross_2Lines = CType(PictureBox1.BackgroundImage, Bitmap)

            Case "36_G"

                GenCross = CType(PictureBox4_cross.InitialImage, Bitmap)
                GenCross_2Lines = CType(PictureBox6.ErrorImage, Bitmap)
                GenCross_1LineBIG = CType(PictureBox6.BackgroundImage, Bitmap)
                GenCross_1LineTail = CType(PictureBox6.InitialImage, Bitmap)

            Case "48_G_Dravotra"

                GenCross = CType(PictureBox4.BackgroundImage, Bitmap)
                GenCross_1LineBIG = CType(PictureBox3.BackgroundImage, Bitmap)
                GenCross_1LineTail = CType(PictureBox2.BackgroundImage, Bitmap)
                GenCross_2Lines = CType(PictureBox1.BackgroundImage, Bitmap)

            Case "48_G_BelteFen"

                ' With the fixed key, the cross image comes from PictureBox4 and the three text
                ' layouts from PictureBox3, PictureBox2 and PictureBox1.
                GenCross = CType(PictureBox4.BackgroundImage, Bitmap)
                GenCross_1LineBIG = CType(PictureBox3.BackgroundImage, Bitmap)
                GenCross_1LineTail = CType(PictureBox2.BackgroundImage, Bitmap)
                GenCross_2Lines = CType(PictureBox1.BackgroundImage, Bitmap)

        End Select

        ' Shows the bare cross until a library item or font layout replaces it.
        PictureBoxAnimationPreview.BackgroundImage = GenCross
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reads Animations.ini, where each line names an Anim&lt;n&gt;.cadf file with a description,
    ''' and stores a parsed object per file in animationFile at slot n - 1.
    ''' </summary>
    Private Sub loadAnimationFiles()


        If My.Computer.FileSystem.FileExists(Application.StartupPath + "\Animations\Animations.ini") Then

            ' A hidden multiline TextBox is used only to split the file text into lines through
            ' its Lines property.
            Dim animFiles As New TextBox()
            animFiles.Multiline = True
            animFiles.Text = My.Computer.FileSystem.ReadAllText(Application.StartupPath & "\Animations\Animations.ini", System.Text.Encoding.Default)

            For ii As Int16 = 0 To animFiles.Lines.Length - 1

                Dim curLine As String = animFiles.Lines(ii)

                Try
                    Dim animNo As Short
                    Dim animDescription As String

                    ' For "Anim12=Fire.cadf", '=' is at index 6, so the number is Substring(4, 2)
                    ' = "12" and the description is Substring(7, 11 - 6 - 1) = "Fire".
                    animNo = CShort(curLine.Substring(4, curLine.IndexOf("=") - 4))
                    animDescription = curLine.Substring(curLine.IndexOf("=") + 1, curLine.IndexOf(".cadf") - curLine.IndexOf("=") - 1)

                    ' The checksum of the raw file bytes decides below whether this file must be
                    ' parsed again.
                    Dim AnimByteArrayAsReadFromFile As Byte() = My.Computer.FileSystem.ReadAllBytes(Application.StartupPath + "\Animations\Anim" + CStr(animNo) + ".cadf")
                    Dim crcCalc As New clsCRC32
                    Dim animCheckSum As Integer = crcCalc.GetCrc32(AnimByteArrayAsReadFromFile)

                    Dim existingCRC As Integer
                    ' Reads the CRC of the entry at line position ii, not at animNo - 1; an empty
                    ' slot throws and -1 is used instead, so the file is loaded unless its
                    ' checksum happens to equal -1.
                    Try
                        existingCRC = animationFile(ii).CRC
                    Catch ex As Exception
                        existingCRC = -1
                    End Try

                    ' A matching checksum keeps the existing object, so a repeat call reparses
                    ' only changed files.
                    If animCheckSum = existingCRC Then

                        'No need to load the same file again

                    Else

                        'Create the animation object
                        Dim aniFileObj As New clsAnimationFile(Application.StartupPath + "\Animations\Anim" + CStr(animNo) + ".cadf", False)
                        aniFileObj.CRC = animCheckSum
                        aniFileObj.Description = animDescription
                        ' The zoom factor comes from the preview box width, playback is fixed at
                        ' 10 frames per second, and framesCount copies FRAMES.Count for the
                        ' duration calculation in the library handler.
                        aniFileObj.ZoomFactor = PictureBoxAnimationPreview.Width
                        aniFileObj.frameRate = 10
                        aniFileObj.framesCount = aniFileObj.FRAMES.Count
                        ' Stored by the number in the line, so Anim3 lands in slot 2 whatever the
                        ' line order.
                        animationFile(animNo - 1) = aniFileObj

                    End If

                Catch ex As Exception

                    ' Any failure stops reading the rest of the list, including a blank line, a
                    ' line missing '=' or the extension, or a missing .cadf file; entries already
                    ' stored are kept.
                    Exit For

                End Try
            Next

        Else
            MsgBox("Δεν Βρέθηκε το Αρχείο!", MsgBoxStyle.Exclamation)
        End If

        endLoading = True

    End Sub

    ''' <summary>
    ''' Parses the .madf list the same way, but with no checksum test, so each call rebuilds every
    ''' listed template object.
    ''' </summary>
    Private Sub loadAnimationFiles_small()


        If My.Computer.FileSystem.FileExists(Application.StartupPath + "\Animations\Animations_Small.ini") Then

            Dim animFiles As New TextBox()
            animFiles.Multiline = True
            animFiles.Text = My.Computer.FileSystem.ReadAllText(Application.StartupPath + "\Animations\Animations_Small.ini", System.Text.Encoding.Default)

            For ii As Short = 0 To animFiles.Lines.Length - 1

                Dim curLine As String = animFiles.Lines(ii)

                Try
                    Dim animNo As Short
                    Dim animDescription As String

                    ' For "AnimSmall3=Arrow.madf", '=' is at index 10, so the number is
                    ' Substring(9, 1) = "3", the description is "Arrow" and the object goes to
                    ' slot 2.
                    animNo = CShort(curLine.Substring(9, curLine.IndexOf("=") - 9))
                    animDescription = curLine.Substring(curLine.IndexOf("=") + 1, curLine.IndexOf(".madf") - curLine.IndexOf("=") - 1)

                    'Create the animation object
                    Dim aniFileObj As New clsAnimationFile(Application.StartupPath + "\Animations\AnimSmall" + CStr(animNo) + ".madf", True)
                    aniFileObj.Description = animDescription
                    aniFileObj.ZoomFactor = PictureBoxAnimationPreview.Width
                    aniFileObj.frameRate = 10
                    aniFileObj.framesCount = aniFileObj.FRAMES.Count
                    animationFile_small(animNo - 1) = aniFileObj

                Catch ex As Exception

                    ' As in the large loader, the first bad line or missing file ends the loop and
                    ' keeps what is already stored.
                    Exit For

                End Try
            Next

        Else
            MsgBox("Δεν Βρέθηκε το Αρχείο!", MsgBoxStyle.Exclamation)
        End If


    End Sub

    ''' <summary>
    ''' The selection handlers read slot SelectedIndex - 1, so combo item k matches array slot k - 1
    ''' only when exactly one item precedes the descriptions added here.
    ''' </summary>
    Private Sub loadAnimes()
        ' iiLoader is not reset here, so a later call continues after the last slot already
        ' listed; a gap in the numbering hides every animation after it.
        While animationFile(iiLoader) IsNot Nothing

            ToolStripStatusLabel1.Text = "Φόρτωση Απικονίσεων"
            ComboBoxAnimationLibrary.Items.Add(animationFile(iiLoader).Description)
            iiLoader = iiLoader + 1

        End While
        While animationFile_small(iiLoader_small) IsNot Nothing
            ToolStripStatusLabel1.Text = "Φόρτωση Απικονίσεων"
            ComboBoxTemplate.Items.Add(animationFile_small(iiLoader_small).Description)
            iiLoader_small = iiLoader_small + 1
        End While
        ToolStripStatusLabel1.Text = "Φόρτωση Ολοκληρώθηκε"
        ToolStripProgressBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Running the effect preview timer and the scenario previews are kept mutually exclusive by
    ''' disabling the scenario boxes while it is checked.
    ''' </summary>
    Private Sub CheckBoxPreviewEffect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxPreviewEffect.CheckedChanged
        CheckBoxPreviewScenarioOpen.Enabled = Not CheckBoxPreviewEffect.Checked
        CheckBoxPreviewScenarioClosed.Enabled = Not CheckBoxPreviewEffect.Checked
        CheckBoxPreviewScenarioOnDuty.Enabled = Not CheckBoxPreviewEffect.Checked
        TmrPreview.Enabled = CheckBoxPreviewEffect.Checked
        ' Clears any frame left on top of the background image.
        PictureBoxAnimationPreview.Image = Nothing
    End Sub

    Private Sub ComboBoxAnimationLibrary_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxAnimationLibrary.SelectedIndexChanged
        ' Item 0 selects a text layout instead of a stored animation; every other item maps to
        ' animationFile(SelectedIndex - 1).
        If ComboBoxAnimationLibrary.SelectedIndex = 0 Then

            animationFileToPreview = Nothing
            PictureBoxAnimationPreview.Image = Nothing
            ComboBoxFont.Visible = True
            lblFont.Visible = True

            Dim enableDisableFeatures As String
            enableDisableFeatures = "48_G_BelteFen"
            Select Case enableDisableFeatures

                Case "36_BG"
                    ComboBoxFont.SelectedIndex = 2
                    ComboBoxFont.Enabled = False
                    CheckBoxBlueFrame.Visible = True
                    ComboBoxTemplate.Visible = True
                    lblTemplate.Visible = True
                    CheckBoxBlueFrame.Text = "Μπλέ Πλαίσιο"

                Case "48_G"
                    ComboBoxTemplate.Visible = True
                    lblTemplate.Visible = True

                Case "48_G_Advance"
                    ComboBoxTemplate.Visible = True
                    lblTemplate.Visible = True

                Case "36_G"
                    ComboBoxFont.Items.Item(0) = "1 Γραμμή(8χ8), Κεφ."
                    ComboBoxTemplate.Visible = True
                    lblTemplate.Visible = True

                Case "48_G_Dravotra"
                    ComboBoxTemplate.Visible = True
                    lblTemplate.Visible = True

                Case "48_G_BelteFen"
                    ComboBoxTemplate.Visible = True
                    lblTemplate.Visible = True

            End Select

            ' Text layouts default to a duration of 10.
            lblDuration.Visible = True
            NumericUpDownDuration.Visible = True
            NumericUpDownDuration.Value = 10

        Else

            ' Errors are swallowed: a cleared selection (index -1) reads slot -2 and throws, and
            ' an empty slot throws at frameRate, leaving the earlier duration in place.
            Try
                PictureBoxAnimationPreview.BackgroundImage = GenCross
                ' Clearing the font selection fires ComboBoxFont_SelectedIndexChanged with -1,
                ' which matches no case and changes nothing.
                ComboBoxFont.Text = ""
                ComboBoxFont.SelectedIndex = -1
                ComboBoxFont.Visible = False
                ComboBoxTemplate.Visible = False
                ' Setting -1 fires the template handler with index -2, which clears
                ' animationFileToPreview and the preview image. The library file must therefore be
                ' assigned after this line.
                ComboBoxTemplate.SelectedIndex = -1
                lblFont.Visible = False
                lblTemplate.Visible = False
                TextBoxLine1.Visible = False
                TextBoxLine2.Visible = False
                Label2.Visible = False
                CheckBoxFlashing.Visible = False
                CheckBox1.Visible = False
                btnTime1.Visible = False
                btnDate1.Visible = False
                btnTemperature1.Visible = False
                CheckBoxBlueFrame.Visible = False

                animationFileToPreview = animationFile(ComboBoxAnimationLibrary.SelectedIndex - 1) ' Select
                ' Restarts the preview from the first frame of the new animation.
                iiPreviewer = 0

                lblDuration.Visible = True
                NumericUpDownDuration.Visible = True
                ' The duration covers two play-throughs in seconds, rounded up: 25 frames at 10
                ' fps gives 1/10 * 25 * 2 = 5, and 23 frames gives 4.6, shown as 5.
                NumericUpDownDuration.Value = CDec(Math.Ceiling(1 / animationFileToPreview.frameRate * animationFileToPreview.framesCount * 2))
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Switches the text-layout controls and the matching background bitmap; the three indices are
    ''' a two-line layout, one line on the tail image, and one big line.
    ''' </summary>
    Private Sub ComboBoxFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFont.SelectedIndexChanged

        Select Case ComboBoxFont.SelectedIndex

            ' 2 lines ..
            Case 0

                ' Both lines get sample text and every text control is shown, including the second
                ' line box and CheckBox1.
                TextBoxLine1.Text = "TEXT HERE"
                TextBoxLine2.Text = "TEXT HERE"


                ' ========== Small Font Configuration ===============
                PictureBoxAnimationPreview.BackgroundImage = GenCross_2Lines
                TextBoxLine1.Visible = True
                TextBoxLine2.Visible = True
                Label2.Visible = True
                CheckBoxFlashing.Visible = True
                CheckBox1.Visible = True
                btnTime1.Visible = True
                btnDate1.Visible = True
                btnTemperature1.Visible = True

                Dim enableDisableFeatures As String
                enableDisableFeatures = "48_G_BelteFen"
                Select Case enableDisableFeatures

                    Case "36_BG"

                    Case "48_G"

                    Case "48_G_Advance"

                    Case "36_G"
                        TextBoxLine2.Visible = False
                        CheckBox1.Visible = False

                    Case "48_G_Dravotra"

                    Case "48_G_BelteFen"

                End Select

            ' Only the first line is used here, so the second line is emptied and hidden along
            ' with CheckBox1.
            Case 1

                TextBoxLine1.Text = "MyTxt"
                TextBoxLine2.Text = ""
                TextBoxLine2.Visible = False


                ' ========== BIG Font Configuration =================
                PictureBoxAnimationPreview.BackgroundImage = GenCross_1LineTail
                TextBoxLine1.Visible = True
                Label2.Visible = True
                CheckBoxFlashing.Visible = True
                CheckBox1.Visible = False
                btnTime1.Visible = True
                btnDate1.Visible = True
                btnTemperature1.Visible = True

                Dim enableDisableFeatures As String
                enableDisableFeatures = "48_G_BelteFen"
                Select Case enableDisableFeatures

                    Case "36_BG"

                    Case "48_G"

                    Case "48_G_Advance"

                    Case "36_G"

                    Case "48_G_Dravotra"

                    Case "48_G_BelteFen"

                End Select

            ' Same controls as index 1, but drawn over the big single-line bitmap with different
            ' sample text.
            Case 2

                TextBoxLine1.Text = "TEXT"
                TextBoxLine2.Text = ""
                TextBoxLine2.Visible = False


                ' ========== BIG Font Configuration =================
                PictureBoxAnimationPreview.BackgroundImage = GenCross_1LineBIG
                TextBoxLine1.Visible = True
                Label2.Visible = True
                CheckBoxFlashing.Visible = True
                CheckBox1.Visible = False
                btnTime1.Visible = True
                btnDate1.Visible = True
                btnTemperature1.Visible = True

                Dim enableDisableFeatures As String
                enableDisableFeatures = "48_G_BelteFen"
                Select Case enableDisableFeatures

                    Case "36_BG"

                    Case "48_G"

                    Case "48_G_Advance"

                    Case "36_G"

                    Case "48_G_Dravotra"

                    Case "48_G_BelteFen"

                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Loads a small template animation to play in the preview, using the same SelectedIndex - 1
    ''' mapping as the library combo.
    ''' </summary>
    Private Sub ComboBoxTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTemplate.SelectedIndexChanged
        Try
            ' Index 0 reads slot -1, which throws into the Catch that clears the preview, so the
            ' first item means no template; an empty slot does not throw, leaving
            ' animationFileToPreview Nothing with the old image still shown.
            animationFileToPreview = animationFile_small(ComboBoxTemplate.SelectedIndex - 1) ' Select
            iiPreviewer = 0
        Catch ex As Exception
            animationFileToPreview = Nothing
            PictureBoxAnimationPreview.Image = Nothing
        End Try
    End Sub

End Class
