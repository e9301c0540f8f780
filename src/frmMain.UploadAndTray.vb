' Edits the on-duty scenario list, saves and loads scenarios, uploads animation files to the
' device and drives the tray menu. Animations for the on-duty scenario live in MMDLsOnDuty, whose
' order matches the rows of ListViewScenarioOnDuty. Selecting a row puts the editor into an update
' mode that btnCancel_Click leaves. New animation files are copied into the Animations folder,
' recorded in an ini file and sent by uploadFileToDevice, which splits the frames from clsPacket
' into Chr(4)-ended packets and waits for a counter reply to each one. Scenario upload runs
' through frmProgress with the list chosen by tabFlag, which tabPagesMode_SelectedIndexChanged
' keeps in step with the tab, and the tray items select a tab and start that upload.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Threading
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Empties the on-duty list, leaves update mode through btnCancel_Click and rebuilds the list
    ''' view with loadAnimationList(3); any exception is swallowed, so the form stays as it was at
    ''' the point of failure.
    ''' </summary>
    Private Sub ButtonRemoveAllOnDuty_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ButtonRemoveAllOnDuty.Click
        Try
            Dim amount As Integer = MMDLsOnDuty.Count
            ' RemoveRange(0, Count) clears every entry; with an empty list the count is 0 and
            ' nothing is removed.
            MMDLsOnDuty.RemoveRange(0, amount)
            btnCancel_Click(New Object, New System.EventArgs())
            loadAnimationList(3)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Swaps the selected on-duty entry with the one above it and returns True. It returns False
    ''' when nothing is selected or the first row is selected, because SelectedIndices(0) or
    ''' MMDLsOnDuty(-1) throws before any element is changed.
    ''' </summary>
    Private Function performUPOnDuty() As Boolean
        Try

            Dim index As Integer
            ' The ListView row index is used directly as the MMDLsOnDuty index, so the list view
            ' must show the entries in list order.
            index = ListViewScenarioOnDuty.SelectedIndices(0)

            Dim temp As clsSelectedAnim

            ' Three-step swap through temp; for index 3, entries 2 and 3 trade places.
            temp = MMDLsOnDuty(index - 1)
            MMDLsOnDuty(index - 1) = MMDLsOnDuty(index)
            MMDLsOnDuty(index) = temp

            ' The moved entry is selected at its new row after the rebuild, so a further move acts
            ' on the same item.
            loadAnimationList(3)

            ListViewScenarioOnDuty.Items(index - 1).Selected = True
            ListViewScenarioOnDuty.Focus()


            Return True
        Catch ex As Exception
            ListViewScenarioOnDuty.Focus()
            Return False

        End Try

    End Function




    ''' <summary>
    ''' Mirror of performUPOnDuty that swaps with the entry below; on the last row MMDLsOnDuty(index
    ''' + 1) throws before any change, and the function returns False.
    ''' </summary>
    Private Function performDOWNOnDuty() As Boolean
        Try

            Dim index As Integer
            index = ListViewScenarioOnDuty.SelectedIndices(0)

            Dim temp As clsSelectedAnim

            temp = MMDLsOnDuty(index + 1)
            MMDLsOnDuty(index + 1) = MMDLsOnDuty(index)
            MMDLsOnDuty(index) = temp

            loadAnimationList(3)

            ListViewScenarioOnDuty.Items(index + 1).Selected = True
            ListViewScenarioOnDuty.Focus()


            Return True
        Catch ex As Exception
            ListViewScenarioOnDuty.Focus()

            Return False
        End Try

    End Function


    Private Sub ListViewScenarioOnDuty_ItemSelectionChanged(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) _
    Handles ListViewScenarioOnDuty.ItemSelectionChanged

        ' Focus() is called here, not read: it tries to give the list view focus, and the editor
        ' is loaded only when that succeeds.
        If ListViewScenarioOnDuty.Focus Then
            Try
                Dim sItem As Integer
                ' When no row is selected, SelectedIndices(0) throws and the empty Catch leaves
                ' the editor unchanged.
                sItem = Me.ListViewScenarioOnDuty.SelectedIndices(0)
                Dim anim As clsSelectedAnim
                anim = MMDLsOnDuty(sItem)

                ' Setting SelectedIndex raises the combo box's own SelectedIndexChanged handler
                ' when the index changes, before the remaining fields below are restored.
                ComboBoxAnimationLibrary.SelectedIndex = anim.animIndex
                ' Font, template, text lines, frame and flashing are restored only for library
                ' entry 0.
                If ComboBoxAnimationLibrary.SelectedIndex = 0 Then
                    ComboBoxFont.SelectedIndex = anim.FontIndex
                    ComboBoxTemplate.SelectedIndex = anim.TemplateIndex
                    TextBoxLine1.Text = anim.line1Data
                    TextBoxLine2.Text = anim.line2Data
                    CheckBoxBlueFrame.Checked = anim.BlueFrame
                    CheckBoxFlashing.Checked = anim.line1Flashing
                    CheckBox1.Checked = anim.line2Flashing
                End If
                ' NumericUpDown.Value throws when duration lies outside the control's Minimum and
                ' Maximum; the Catch then skips the update-mode steps below.
                NumericUpDownDuration.Value = anim.duration
                ' These steps enter update mode: the library cannot be changed, Cancel is shown,
                ' the add button gets its other caption and the group box turns gray;
                ' btnCancel_Click undoes each of them.
                ComboBoxAnimationLibrary.Enabled = False
                btnCancel.Visible = True
                ButtonAdd.Text = "Ενημέρωση"
                GroupBox1.BackColor = System.Drawing.Color.Gray

            Catch ex As Exception

            End Try
        End If

    End Sub


    ''' <summary>
    ''' Writes both animation file tables and the three scenario lists into path\name.tmp through
    ''' the shared serializer. File.Create replaces an existing file of that name, and any error is
    ''' shown in a message box rather than raised.
    ''' </summary>
    Private Sub serializeScenario(ByVal path As String, ByVal name As String)
        Try


            Dim ser As New clsToSerialize
            ser.Ser_animationFile = animationFile
            ser.Ser_animationFile_small = animationFile_small
            ser.Ser_MMDLsOpen = MMDLsOpen
            ser.Ser_MMDLsClosed = MMDLsClosed
            ser.Ser_MMDLsOnDuty = MMDLsOnDuty

            ' myFileStream is a form field shared with deserializeScenario.
            myFileStream = File.Create(path + "\" + name + ".tmp")


            serializer.Serialize(myFileStream, ser)


            ' Close the file.
            myFileStream.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverse of serializeScenario on the same path\fileName.tmp naming. An error from opening or
    ''' reading the file reaches the caller, and the five fields are assigned only after Deserialize
    ''' and the cast both succeed.
    ''' </summary>
    Private Sub deserializeScenario(ByVal path As String, ByVal fileName As String)
        ' Open the file containing the data that you want to deserialize.


        myFileStream = File.OpenRead(path + "\" + fileName + ".tmp")

        Try
            Dim ser As clsToSerialize = CType(serializer.Deserialize(myFileStream), clsToSerialize)
            ' The fields are replaced by the deserialized objects, not merged, so entries added
            ' before loading are dropped.
            animationFile = ser.Ser_animationFile
            animationFile_small = ser.Ser_animationFile_small
            MMDLsOpen = ser.Ser_MMDLsOpen
            MMDLsClosed = ser.Ser_MMDLsClosed
            MMDLsOnDuty = ser.Ser_MMDLsOnDuty
        Finally
            ' Close the file, also when it cannot be read.
            myFileStream.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the #TIME# tag into whichever line text box last had focus, as recorded in
    ''' txtboxLineSelected by the GotFocus handlers; any other value does nothing.
    ''' </summary>
    Private Sub btnTime1_Click(sender As Object, e As System.EventArgs) Handles btnTime1.Click
        Select Case txtboxLineSelected

            Case 1
                ' Example: with "Hello world", SelectionStart 6 and SelectionLength 5, the result
                ' is "Hello #TIME#"; with nothing selected, Remove takes 0 characters.
                Try
                    ' The tag takes the place of the selected text only, or goes in at the caret
                    ' when nothing is selected.
                    Me.TextBoxLine1.Text = TextBoxLine1.Text.Remove(TextBoxLine1.SelectionStart, TextBoxLine1.SelectionLength).Insert(TextBoxLine1.SelectionStart, "#TIME#")
                Catch ex As Exception
                    Me.TextBoxLine1.Text = TextBoxLine1.Text.Insert(TextBoxLine1.SelectionStart, "#TIME#")
                End Try

            Case 2
                Try
                    Me.TextBoxLine2.Text = TextBoxLine2.Text.Remove(TextBoxLine2.SelectionStart, TextBoxLine2.SelectionLength).Insert(TextBoxLine2.SelectionStart, "#TIME#")
                Catch ex As Exception
                    Me.TextBoxLine2.Text = TextBoxLine2.Text.Insert(TextBoxLine2.SelectionStart, "#TIME#")
                End Try

        End Select


    End Sub

    ''' <summary>
    ''' Same as btnTime1_Click, with the #DATE# tag.
    ''' </summary>
    Private Sub btnDate1_Click(sender As Object, e As System.EventArgs) Handles btnDate1.Click
        Select Case txtboxLineSelected

            Case 1
                Try
                    Me.TextBoxLine1.Text = TextBoxLine1.Text.Remove(TextBoxLine1.SelectionStart, TextBoxLine1.SelectionLength).Insert(TextBoxLine1.SelectionStart, "#DATE#")
                Catch ex As Exception
                    Me.TextBoxLine1.Text = TextBoxLine1.Text.Insert(TextBoxLine1.SelectionStart, "#DATE#")
                End Try

            Case 2
                Try
                    Me.TextBoxLine2.Text = TextBoxLine2.Text.Remove(TextBoxLine2.SelectionStart, TextBoxLine2.SelectionLength).Insert(TextBoxLine2.SelectionStart, "#DATE#")
                Catch ex As Exception
                    Me.TextBoxLine2.Text = TextBoxLine2.Text.Insert(TextBoxLine2.SelectionStart, "#DATE#")
                End Try

        End Select
    End Sub

    ''' <summary>
    ''' Same as btnTime1_Click, with the #TEMP# tag.
    ''' </summary>
    Private Sub btnTemperature1_Click(sender As Object, e As System.EventArgs) Handles btnTemperature1.Click
        Select Case txtboxLineSelected

            Case 1
                Try
                    Me.TextBoxLine1.Text = TextBoxLine1.Text.Remove(TextBoxLine1.SelectionStart, TextBoxLine1.SelectionLength).Insert(TextBoxLine1.SelectionStart, "#TEMP#")
                Catch ex As Exception
                    Me.TextBoxLine1.Text = TextBoxLine1.Text.Insert(TextBoxLine1.SelectionStart, "#TEMP#")
                End Try

            Case 2
                Try
                    Me.TextBoxLine2.Text = TextBoxLine2.Text.Remove(TextBoxLine2.SelectionStart, TextBoxLine2.SelectionLength).Insert(TextBoxLine2.SelectionStart, "#TEMP#")
                Catch ex As Exception
                    Me.TextBoxLine2.Text = TextBoxLine2.Text.Insert(TextBoxLine2.SelectionStart, "#TEMP#")
                End Try

        End Select
    End Sub

    ''' <summary>
    ''' Checks every animation i from 1 to 100 (slot i - 1) against the device by asking for the
    ''' file G\i.adf. It fails unless the reply contains the stored CRC in hex.
    ''' </summary>
    Private Function SyncAnimationsWithCross() As Boolean
        Try
            ' Any failure in connecting, reading or matching lands in the Catch, which disconnects
            ' and returns False.
            device.connectDevice(True, False)

            Dim i As Integer
            Dim j As Short
            ' Slots with no loaded animation are skipped, so an empty library returns True without
            ' any reply being checked.
            For i = 1 To 100
                If animationFile(i - 1) IsNot Nothing Then
                    ' The query names the file by the 1-based number i, the same numbering that
                    ' AddNewAnimationFileToolStripMenuItem_Click uses for large animations.
                    Dim askCRC As String = Chr(1) & "Z00" & Chr(2) & "G" & Chr(82) _
                                & "flash:\" & "G" & Chr(92) & CStr(i) & ".adf" & Chr(4)
                    Dim reply As String = ""
                    ' With j starting at 2, the command is sent at most three times: failed
                    ' replies at j = 2 and j = 1 are retried, and a third failure at j = 0 throws.
                    j = 2 ' you will try the command j times
                    Do
                        reply = device.readFromDevice(askCRC)

                        ' The match must start after position 0, so a reply that begins with the
                        ' CRC text is not counted.
                        If reply.IndexOf(Hex(animationFile(i - 1).CRC)) > 0 Then Exit Do
                        If j = 0 Then
                            Throw New System.Exception("Animation library is not sychronized with the device.")
                        End If
                        j -= 1
                    Loop
                End If
            Next i
            ' Reached only after every non-empty slot has matched.
            device.disconnectDevice(True)
            Return True
        Catch ex As Exception
            device.disconnectDevice(True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows a wait cursor during the blocking check and reports the result in a message box.
    ''' </summary>
    Private Sub SychnorizeAnimationLibraryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SychnorizeAnimationLibraryToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        If SyncAnimationsWithCross() Then
            MsgBox("Η βιβλιοθήκη κινούμενων γραφικών είναι συγχρονισμένη με τη συσκευή.", MsgBoxStyle.Information)
        Else
            MsgBox("Η βιβλιοθήκη κινούμενων γραφικών δεν είναι συγχρονισμένη με τη συσκευή.", MsgBoxStyle.Exclamation)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' txtboxLineSelected keeps the last focused line even after focus moves to the tag buttons,
    ''' which is how those buttons find their target.
    ''' </summary>
    Private Sub TextBoxLine1_GotFocus(sender As Object, e As System.EventArgs) Handles TextBoxLine1.GotFocus
        txtboxLineSelected = 1
    End Sub

    Private Sub TextBoxLine2_GotFocus(sender As Object, e As System.EventArgs) Handles TextBoxLine2.GotFocus
        txtboxLineSelected = 2
    End Sub


    ''' <summary>
    ''' Sends a file to deviceFilePath on the device packet by packet. Each packet must be
    ''' acknowledged by a reply holding "SP" followed by the expected counter, and six failed tries
    ''' on one packet raise an exception that ends the upload.
    ''' </summary>
    Private Sub uploadFileToDevice(ByVal path As String, ByVal deviceFilePath As String)

        '*** Variables ***
        Dim frames As String
        Dim command As String
        Dim rfPieceLength As Integer
        Dim askCounter As String
        Dim resetCounter As String
        Dim pck As New clsPacket
        Dim idSP As Short
        Dim rfPiece As String
        Dim i As Integer
        Dim data() As Byte
        Dim hexData As String
        Dim chunk As String
        Dim response As String
        Dim RetriesNumber As Short

        ' The whole file is read into memory before any packet is built.
        data = My.Computer.FileSystem.ReadAllBytes(path)
        hexData = ""
        '------------
        'hexData holds the bytes of the file.
        '------------

        For i = 0 To data.Length - 1
            ' Each byte's Hex text is passed through convHex with width 2 and appended in file
            ' order.
            hexData = hexData + convHex(Hex(data(i)), 2)
        Next
        ' FrameCreationW gets the device address parsed as hex, the type code and the hex payload,
        ' and returns one string of packets, which the loop below takes apart at each Chr(4).
        frames = pck.FrameCreationW(CShort("&H" & device.Address), calcTypecd(device.DeviceType), hexData, _
        1, Chr(78), Chr(67), deviceFilePath)

        ' The "SP" command is written once before any packet. The "GP" command in askCounter is
        ' what asks the device for the reply that is checked below.
        resetCounter = Chr(1) & "Z" & convHex(device.Address, 2) & Chr(2) & "SP" & Chr(4)

        askCounter = Chr(1) & "Z" & convHex(device.Address, 2) & Chr(2) & "GP" & Chr(4)

        device.writeToDevice(resetCounter)
        ' idSP is the counter expected in the next acknowledgement. It starts at 2, goes up by 2
        ' after an accepted packet and by 1 after each rejected try. Example: if the first packet
        ' is accepted at once, the second expects 4; if that try fails, its retry expects 5.
        idSP = 2
        ' Reset to 5 after each accepted packet. The check comes before the decrement, giving six
        ' tries per packet: failures at 5, 4, 3, 2 and 1 are retried, and a failure at 0 throws.
        RetriesNumber = 5
        ' RF transmissions are cut into pieces of this many characters.
        rfPieceLength = 240
        While frames.Length > 0 'split into command packets
            ' Takes the first packet up to and including its Chr(4); frames itself is shortened
            ' only after the packet is acknowledged.
            chunk = frames.Substring(0, frames.IndexOf(Chr(4)) + 1)
            command = chunk
            Do
                response = "" 'initialize response: where device replies
                If device.RFCommunication = True Then
                    ' Example: a 500-character packet goes out as pieces of 240, 240 and 20
                    ' characters.
                    While chunk.Length > 0
                        Try
                            ' Substring throws when fewer than 240 characters are left, and the
                            ' Catch then sends the remainder as the last piece.
                            rfPiece = chunk.Substring(0, rfPieceLength)
                            chunk = chunk.Remove(0, rfPieceLength)
                        Catch ex As Exception
                            rfPiece = chunk
                            chunk = ""
                        End Try
                        device.writeToDevice(rfPiece)
                        ' Every write waits 100 ms, plus 600 ms more when the saved
                        ' RFCommunication setting is on; device.RFCommunication chooses this
                        ' branch, while My.Settings.RFCommunication only lengthens the waits.
                        Thread.Sleep(100)
                        If My.Settings.RFCommunication = True Then
                            Thread.Sleep(600)
                        End If
                    End While

                    ' The piece loop consumed chunk, so it is restored from command for a retry of
                    ' the same packet.
                    chunk = command
                    response = device.readFromDevice(askCounter)
                    Thread.Sleep(100)
                    If My.Settings.RFCommunication = True Then
                        Thread.Sleep(600)
                    End If
                Else
                    ' Without RF, the packet and the counter query go out together in one call.
                    response = device.readFromDevice(chunk & askCounter)
                    Thread.Sleep(100)

                End If
                ' Only a reply containing the expected counter text accepts the packet.
                If response.IndexOf("SP" & device.convHex(Hex(idSP), 4)) >= 0 Then
                    idSP += 2
                    RetriesNumber = 5
                    Exit Do
                Else
                    idSP += 1
                End If

                If RetriesNumber = 0 Then
                    Throw New System.Exception("Could Not Upload File To Device")
                End If
                RetriesNumber -= 1
                Thread.Sleep(100)
                If My.Settings.RFCommunication = True Then
                    Thread.Sleep(600)
                End If

            Loop
            ' Drops the acknowledged packet from the front, so the next pass takes the following
            ' one.
            frames = frames.Remove(0, (frames.IndexOf(Chr(4)) + 1))

        End While

    End Sub

    ''' <summary>
    ''' Lets the user pick a .cadf or .madf file, stores it in the Animations folder under the next
    ''' number, appends its entry to the matching ini file, uploads it to the device and reloads the
    ''' libraries. Any error closes the communication and shows a failure message.
    ''' </summary>
    Private Sub AddNewAnimationFileToolStripMenuItem_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles AddNewAnimationFileToolStripMenuItem.Click
        Try
            Dim ini_flnm As String = ""
            Dim anim_seq As String = ""
            Dim file_type As String = ""
            Dim lastIndex As Integer
            If ofdFirmwareFile.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' IndexOf > 0 means the extension text must appear after the first character of
                ' the file name.
                If ofdFirmwareFile.SafeFileName.IndexOf(".cadf") > 0 Then
                    ini_flnm = "Animations.ini"

                    anim_seq = "Anim"
                    file_type = ".cadf"
                ElseIf ofdFirmwareFile.SafeFileName.IndexOf(".madf") > 0 Then
                    ini_flnm = "Animations_Small.ini"
                    anim_seq = "AnimSmall"
                    file_type = ".madf"
                End If

                Select Case anim_seq
                    Case "Anim"
                        ' The new number is the current item count: with 5 entries in the library
                        ' combo, lastIndex is 4, and the file becomes Anim5.cadf with the ini line
                        ' Anim5=name.
                        lastIndex = ComboBoxAnimationLibrary.Items.Count - 1

                    Case "AnimSmall"
                        ' Small animations are numbered from ComboBoxTemplate's count instead.
                        lastIndex = ComboBoxTemplate.Items.Count - 1

                End Select

                ' CopyFile overwrites a file already at that path; WriteAllText with True appends
                ' the ini line.
                My.Computer.FileSystem.CopyFile(ofdFirmwareFile.FileName, _
                System.Windows.Forms.Application.StartupPath + "\Animations\" + anim_seq + CStr(lastIndex + 1) + file_type, True)
                My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + _
                "\Animations\" + ini_flnm, anim_seq + CStr(lastIndex + 1) + "=" + ofdFirmwareFile.SafeFileName + vbNewLine, True)

                MsgBox("Παρακαλώ περιμένετε μέχρι να ολοκληρωθεί η διαδικασία", _
                MsgBoxStyle.Information)

                Me.Cursor = Cursors.WaitCursor


                ' The device is connected only for the upload; the success path disconnects, while
                ' the Catch uses justCloseCommunication.
                device.connectDevice(True, False)


                Select Case anim_seq
                    Case "Anim"
                        uploadFileToDevice(ofdFirmwareFile.FileName, "flash:\" + "G" + Chr(92) + _
                        CStr(lastIndex + 1) + ".adf")
                    Case "AnimSmall"
                        ' Small animations go to device number 100 + count, so with 3 template
                        ' entries the file is 103.adf.
                        uploadFileToDevice(ofdFirmwareFile.FileName, "flash:\" + "G" + Chr(92) + _
                        CStr(100 + lastIndex + 1) + ".adf")
                End Select
                ' Reached only when the upload returned without an exception.
                loadAnimationFiles()
                loadAnimationFiles_small()
                loadAnimes()

                device.disconnectDevice(True)
                Me.Cursor = Cursors.Default
                MsgBox("Επιτυχής εισαγωγή νέου κινούμενου γραφικού στη βιβλιοθήκη", _
                MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            device.justCloseCommunication()
            Me.Cursor = Cursors.Default
            MsgBox("Σφάλμα στην εισαγωγή νέου κινούμενου γραφικού στη βιβλιοθήκη!", _
            MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves the update mode entered by ListViewScenarioOnDuty_ItemSelectionChanged by restoring
    ''' the library combo, the add caption and the green group box; the editor's field values are
    ''' left as they are.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        btnCancel.Visible = False
        ComboBoxAnimationLibrary.Enabled = True
        ButtonAdd.Text = "Προσθήκη"
        GroupBox1.BackColor = System.Drawing.Color.DarkGreen
    End Sub


    ''' <summary>
    ''' The three preview checkboxes exclude one another: checking one disables the other two and
    ''' the effect preview, resets the preview counters and starts both preview timers, and
    ''' unchecking reverses this. Only this handler also reruns
    ''' ComboBoxAnimationLibrary_SelectedIndexChanged.
    ''' </summary>
    Private Sub CheckBoxPreviewScenarioOpen_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles CheckBoxPreviewScenarioOpen.CheckedChanged

        Me.CheckBoxPreviewEffect.Enabled = Not Me.CheckBoxPreviewScenarioOpen.Checked
        Me.CheckBoxPreviewScenarioOnDuty.Enabled = Not Me.CheckBoxPreviewScenarioOpen.Checked
        Me.CheckBoxPreviewScenarioClosed.Enabled = Not Me.CheckBoxPreviewScenarioOpen.Checked

        iiPreviewerScenario = 0
        iiPreviewerScenarioCycleTime = 0
        Me.TimerPreviewScenario.Enabled = Me.CheckBoxPreviewScenarioOpen.Checked
        Me.TmrPreview.Enabled = Me.CheckBoxPreviewScenarioOpen.Checked
        ' Clears the shown frame and the animation being previewed.
        Me.PictureBoxAnimationPreview.Image = Nothing
        animationFileToPreview = Nothing

        ComboBoxAnimationLibrary_SelectedIndexChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Same pattern as the open-scenario checkbox, for the on-duty preview.
    ''' </summary>
    Private Sub CheckBoxPreviewScenarioOnDuty_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles CheckBoxPreviewScenarioOnDuty.CheckedChanged

        Me.CheckBoxPreviewEffect.Enabled = Not Me.CheckBoxPreviewScenarioOnDuty.Checked
        Me.CheckBoxPreviewScenarioOpen.Enabled = Not Me.CheckBoxPreviewScenarioOnDuty.Checked
        Me.CheckBoxPreviewScenarioClosed.Enabled = Not Me.CheckBoxPreviewScenarioOnDuty.Checked
        iiPreviewerScenario = 0
        iiPreviewerScenarioCycleTime = 0
        Me.TimerPreviewScenario.Enabled = Me.CheckBoxPreviewScenarioOnDuty.Checked
        Me.TmrPreview.Enabled = Me.CheckBoxPreviewScenarioOnDuty.Checked
        Me.PictureBoxAnimationPreview.Image = Nothing
        animationFileToPreview = Nothing

    End Sub

    ''' <summary>
    ''' Same pattern as the open-scenario checkbox, for the closed preview.
    ''' </summary>
    Private Sub CheckBoxPreviewScenarioClosed_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles CheckBoxPreviewScenarioClosed.CheckedChanged

        Me.CheckBoxPreviewEffect.Enabled = Not Me.CheckBoxPreviewScenarioClosed.Checked
        Me.CheckBoxPreviewScenarioOpen.Enabled = Not Me.CheckBoxPreviewScenarioClosed.Checked
        Me.CheckBoxPreviewScenarioOnDuty.Enabled = Not Me.CheckBoxPreviewScenarioClosed.Checked
        iiPreviewerScenario = 0
        iiPreviewerScenarioCycleTime = 0
        Me.TimerPreviewScenario.Enabled = Me.CheckBoxPreviewScenarioClosed.Checked
        Me.TmrPreview.Enabled = Me.CheckBoxPreviewScenarioClosed.Checked
        Me.PictureBoxAnimationPreview.Image = Nothing
        animationFileToPreview = Nothing

    End Sub

    ''' <summary>
    ''' Unchecking a checked preview box raises its CheckedChanged handler, which stops the preview
    ''' timers. tabFlag maps tabs 0, 1 and 2 to 1, 2 and 3, the values
    ''' ButtonUploadScenarioOpen_Click uses to pick the open, closed or on-duty list.
    ''' </summary>
    Private Sub tabPagesMode_SelectedIndexChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles tabPagesMode.SelectedIndexChanged

        Me.CheckBoxPreviewScenarioOpen.Checked = False
        Me.CheckBoxPreviewScenarioClosed.Checked = False
        Me.CheckBoxPreviewScenarioOnDuty.Checked = False
        tabFlag = Me.tabPagesMode.SelectedIndex + 1

    End Sub

    ''' <summary>
    ''' Serves both the upload button and the menu item. Uploads the current tab's list through the
    ''' modal frmProgress with the form disabled and grayed, then restores the colours, the device
    ''' address and the timer states.
    ''' </summary>
    Private Sub ButtonUploadScenarioOpen_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ButtonUploadScenarioOpen.Click, UploadScenarioToDeviceToolStripMenuItem.Click

        '*** Variables ***
        Dim StoredLabelColor As Color
        Dim tmpAddress As String
        Dim tmpTimer As Boolean
        Dim tmpPreviewTimer As Boolean
        Dim tmpPreviewScenarioTimer As Boolean
        Dim tmpPeriodicTestingTimer As Boolean
        '*** End of Variables ***

        tmpTimer = TimerLoading.Enabled
        ' The four timer states are saved here and put back at the end, so the saved value
        ' overrides the TmrPreview.Start that follows the dialog.
        tmpPreviewTimer = TmrPreview.Enabled
        tmpPreviewScenarioTimer = TimerPreviewScenario.Enabled
        tmpPeriodicTestingTimer = TimerPeriodicDeviceTest.Enabled

        Dim DlgProgress As New frmProgress

        ' When tabFlag is outside 1 to 3, MMDLs_All is not set.
        Select Case tabFlag
            Case 1
                DlgProgress.MMDLs_All = MMDLsOpen
            Case 2
                DlgProgress.MMDLs_All = MMDLsClosed
            Case 3
                DlgProgress.MMDLs_All = MMDLsOnDuty
        End Select
        DlgProgress.scenarioTypeFlag = tabFlag

        Me.Enabled = False
        Me.BackColor = System.Drawing.Color.Gray
        Me.GroupBoxAnimations.BackColor = System.Drawing.Color.Gray
        Me.GroupBox1.BackColor = System.Drawing.Color.Gray
        Me.GroupBoxScenarioWhenPharmacyOpen.BackColor = System.Drawing.Color.Gray
        Me.GroupBoxScenarioWhenPharmacyClosed.BackColor = System.Drawing.Color.Gray
        Me.GroupBoxScenarioWhenPharmacyOnDuty.BackColor = System.Drawing.Color.Gray

        ' The label colour is saved and restored, instead of being set to DarkGreen like the group
        ' boxes.
        StoredLabelColor = Me.lblDeviceInfo.BackColor
        Me.lblDeviceInfo.BackColor = System.Drawing.Color.Gray
        If Me.WindowState = FormWindowState.Minimized Then
            DlgProgress.StartPosition = FormStartPosition.CenterScreen
        Else
            DlgProgress.StartPosition = FormStartPosition.CenterParent
        End If
        ' device.Address is saved before the dialog and written back after it, so whatever address
        ' frmProgress leaves does not carry over.
        tmpAddress = device.Address

        TmrPreview.Stop()
        ' ShowDialog blocks until frmProgress closes, so everything below runs after the upload
        ' ends.
        DlgProgress.ShowDialog()
        DlgProgress.Dispose()
        TmrPreview.Start()
        device.Address = tmpAddress

        Me.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBoxAnimations.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBox1.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBoxScenarioWhenPharmacyOpen.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBoxScenarioWhenPharmacyClosed.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBoxScenarioWhenPharmacyOnDuty.BackColor = System.Drawing.Color.DarkGreen

        Me.lblDeviceInfo.BackColor = StoredLabelColor
        Me.Enabled = True
        TimerLoading.Enabled = tmpTimer
        TmrPreview.Enabled = tmpPreviewTimer
        TimerPreviewScenario.Enabled = tmpPreviewScenarioTimer
        TimerPeriodicDeviceTest.Enabled = tmpPeriodicTestingTimer

    End Sub

    ''' <summary>
    ''' Restores the window from the tray: hides the tray icon and shows the form in the taskbar at
    ''' normal size.
    ''' </summary>
    Private Sub NotifyIconLEDCross_MouseDoubleClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIconLEDCross.MouseDoubleClick
        Me.NotifyIconLEDCross.Visible = False
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
        Me.Show()

    End Sub

    Private Sub ToolStripMenuItemLEDCross_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ToolStripMenuItemLEDCross.Click
        ' Builds the tray icon from the menu item's image through an HICON.
        Dim bmp As New System.Drawing.Bitmap(Me.ToolStripMenuItemLEDCross.Image)
        Me.NotifyIconLEDCross.Icon = System.Drawing.Icon.FromHandle(bmp.GetHicon())
        Me.NotifyIconLEDCross.Visible = False
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
        Me.Show()
    End Sub

    ''' <summary>
    ''' Tray choice for the open scenario: unchecks the other mode items, shows this item's image as
    ''' the tray icon, switches to tab 0 and runs the same upload as the button. The tray menu stays
    ''' disabled during the upload, so no second choice can start while it runs.
    ''' </summary>
    Private Sub ToolStripMenuItemOpen_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ToolStripMenuItemOpen.Click
        Me.ToolStripMenuItemClosed.Checked = False
        Me.ToolStripMenuItemOnDuty.Checked = False
        Me.ToolStripMenuItemAuto.Checked = False
        Me.ContextMenuStripSystemTray.Enabled = False
        Dim bmp As New System.Drawing.Bitmap(Me.ToolStripMenuItemOpen.Image)
        Me.NotifyIconLEDCross.Icon = System.Drawing.Icon.FromHandle(bmp.GetHicon())
        ' Changing SelectedIndex raises tabPagesMode_SelectedIndexChanged when the index differs,
        ' which sets the tabFlag the upload reads.
        tabPagesMode.SelectedIndex = 0
        ButtonUploadScenarioOpen_Click(sender, e)
        Me.ContextMenuStripSystemTray.Enabled = True
    End Sub

    ''' <summary>
    ''' Same as ToolStripMenuItemOpen_Click, for the closed scenario on tab 1.
    ''' </summary>
    Private Sub ToolStripMenuItemClosed_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ToolStripMenuItemClosed.Click
        Me.ToolStripMenuItemOpen.Checked = False
        Me.ToolStripMenuItemOnDuty.Checked = False
        Me.ToolStripMenuItemAuto.Checked = False
        Me.ContextMenuStripSystemTray.Enabled = False
        Me.ContextMenuStripSystemTray.Enabled = False
        Dim bmp As New System.Drawing.Bitmap(Me.ToolStripMenuItemClosed.Image)
        Me.NotifyIconLEDCross.Icon = System.Drawing.Icon.FromHandle(bmp.GetHicon())
        tabPagesMode.SelectedIndex = 1
        ButtonUploadScenarioOpen_Click(sender, e)
        Me.ContextMenuStripSystemTray.Enabled = True
    End Sub

    ''' <summary>
    ''' Same as ToolStripMenuItemOpen_Click, for the on-duty scenario on tab 2.
    ''' </summary>
    Private Sub ToolStripMenuItemOnDuty_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ToolStripMenuItemOnDuty.Click
        Me.ToolStripMenuItemOpen.Checked = False
        Me.ToolStripMenuItemClosed.Checked = False
        Me.ToolStripMenuItemAuto.Checked = False
        Me.ContextMenuStripSystemTray.Enabled = False
        Dim bmp As New System.Drawing.Bitmap(Me.ToolStripMenuItemOnDuty.Image)
        Me.NotifyIconLEDCross.Icon = System.Drawing.Icon.FromHandle(bmp.GetHicon())
        tabPagesMode.SelectedIndex = 2
        ButtonUploadScenarioOpen_Click(sender, e)
        Me.ContextMenuStripSystemTray.Enabled = True

    End Sub

    ''' <summary>
    ''' Only switches the checks and the tray icon; unlike the other three items, it selects no tab
    ''' and uploads nothing.
    ''' </summary>
    Private Sub ToolStripMenuItemAuto_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ToolStripMenuItemAuto.Click
        Me.ToolStripMenuItemOpen.Checked = False
        Me.ToolStripMenuItemClosed.Checked = False
        Me.ToolStripMenuItemOnDuty.Checked = False
        Me.ContextMenuStripSystemTray.Enabled = False
        Dim bmp As New System.Drawing.Bitmap(Me.ToolStripMenuItemAuto.Image)
        Me.NotifyIconLEDCross.Icon = System.Drawing.Icon.FromHandle(bmp.GetHicon())
        Me.ContextMenuStripSystemTray.Enabled = True
    End Sub


    ''' <summary>
    ''' Exiting from the tray runs the same code as the main menu's exit item.
    ''' </summary>
    Private Sub ToolStripMenuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExit.Click
        ExitToolStripMenuItem1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Refresh repaints the form before the blocking clock sync.
    ''' </summary>
    Private Sub SetTimeDateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTimeDateToolStripMenuItem.Click
        Me.Refresh()
        If device.syncTimeDate Then
            MsgBox("Το ρολόι της συσκευής συγχρονίστηκε με το ρολόι του υπολογιστή σας.")

        Else
            MsgBox("Δεν ήταν δυνατός ο συγχρονισμός του ρολογιού της συσκευής. Ελέξτε τις ρυθμίσεις επικοινωνίας.")
        End If
    End Sub

    ''' <summary>
    ''' Shows frmBrightness modally with the main form disabled and grayed, then restores the green
    ''' colours and the saved label colour.
    ''' </summary>
    Private Sub SetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor

        Dim DlgBrightness As New frmBrightness

        Me.Enabled = False
        Me.BackColor = System.Drawing.Color.Gray
        Me.GroupBoxAnimations.BackColor = System.Drawing.Color.Gray
        Me.GroupBox1.BackColor = System.Drawing.Color.Gray
        Me.GroupBoxScenarioWhenPharmacyOpen.BackColor = System.Drawing.Color.Gray
        Me.GroupBoxScenarioWhenPharmacyClosed.BackColor = System.Drawing.Color.Gray
        Me.GroupBoxScenarioWhenPharmacyOnDuty.BackColor = System.Drawing.Color.Gray
        Dim StoredLabelColor As Color = Me.lblDeviceInfo.BackColor
        Me.lblDeviceInfo.BackColor = System.Drawing.Color.Gray
        DlgBrightness.StartPosition = FormStartPosition.CenterParent
        DlgBrightness.ShowDialog()
        Me.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBoxAnimations.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBox1.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBoxScenarioWhenPharmacyOpen.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBoxScenarioWhenPharmacyClosed.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBoxScenarioWhenPharmacyOnDuty.BackColor = System.Drawing.Color.DarkGreen
        Me.lblDeviceInfo.BackColor = StoredLabelColor
        Me.Enabled = True
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Unchecks every preview box before removeAnim runs; the three scenario boxes stop their
    ''' timers through their CheckedChanged handlers.
    ''' </summary>
    Private Sub RemoveAnimationFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveAnimationFileToolStripMenuItem.Click
        CheckBoxPreviewEffect.Checked = False
        CheckBoxPreviewScenarioOpen.Checked = False
        CheckBoxPreviewScenarioClosed.Checked = False
        CheckBoxPreviewScenarioOnDuty.Checked = False
        removeAnim()
    End Sub
End Class
