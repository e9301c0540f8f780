' Manages three display scenarios (open, closed and on duty), each a list of clsSelectedAnim
' entries held in MMDLsOpen, MMDLsClosed and MMDLsOnDuty. Entries are edited through the editor
' controls, and loadAnimationList mirrors each list into one ListView per mode. ButtonAdd_Click
' builds an entry from the editor and either appends it or, after a list selection has put the
' editor in update mode, replaces the selected entry. Timers fill the library combo box from
' animationFile, play the frames of one animation and step through the current tab's scenario for
' preview. Device probing sets the status label and upload button, and the scenario is serialized
' when the form closes.
Imports System.Drawing.Imaging
Imports System.IO.Ports
Imports System.Threading
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "MMDL"

    ''' <summary>
    ''' Builds an entry from the editor and stores it in the list of the selected tab (0 open, 1
    ''' closed, 2 on duty). With the caption "Προσθήκη" the entry is appended. With "Ενημέρωση",
    ''' which a list selection sets, it replaces the selected row and the editor returns to add
    ''' mode. The outer Try swallows every exception, so a failed update leaves the lists and the
    ''' button state unchanged.
    ''' </summary>
    Private Sub ButtonAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAdd.Click
        Dim currAnim As New clsSelectedAnim

        Try
            ' Nothing is selected, so there is nothing to add. Index 0 is the custom text entry,
            ' and any later index n refers to animationFile(n - 1).
            If ComboBoxAnimationLibrary.SelectedIndex < 0 Then Exit Sub
            currAnim.animIndex = ComboBoxAnimationLibrary.SelectedIndex
            Try
                currAnim.Description = ComboBoxAnimationLibrary.Text
            Catch ex As Exception
                ' If reading the text fails, the entry still gets a placeholder description.
                currAnim.Description = "TEXT"
            End Try
            ' CInt rounds the spinner's Decimal to whole seconds. The preview treats 0 as shown
            ' indefinitely.
            currAnim.duration = CInt(NumericUpDownDuration.Value)

            'Get custom data we need
            Try
                ' Only the custom text entry needs a font and a template; library animations pass
                ' even with nothing selected there. Exit Sub inside this Try leaves the whole
                ' handler, so nothing is stored.
                If (ComboBoxFont.SelectedIndex < 0 Or ComboBoxTemplate.SelectedIndex < 0) _
                AndAlso currAnim.animIndex = 0 Then
                    MsgBox("Παρακαλώ επιβεβαιώστε οτι έχετε επιλέξει γραμματοσειρά και συνοδευτικό γραφικό.")
                    Exit Sub
                End If
                currAnim.FontIndex = ComboBoxFont.SelectedIndex
                currAnim.TemplateIndex = ComboBoxTemplate.SelectedIndex
                ' Square brackets and backslashes are rejected in both lines before any text is
                ' copied into the entry.
                If TextBoxLine1.Text.IndexOf("[") > -1 Or TextBoxLine1.Text.IndexOf("]") > -1 _
                Or TextBoxLine2.Text.IndexOf("[") > -1 Or TextBoxLine2.Text.IndexOf("]") > -1 Then
                    MsgBox("Παρακαλώ μην χρησιμοποιείται [αγκύλες] στο κείμενό σας.")
                    Exit Sub
                End If
                If TextBoxLine1.Text.IndexOf("\") > -1 Or TextBoxLine2.Text.IndexOf("\") > -1 Then
                    MsgBox("Παρακαλώ μην χρησιμοποιείται ανάποδη κάθετο \ στο κείμενό σας.")
                    Exit Sub
                End If
                If TextBoxLine1.Text.Length > 120 Then
                    MsgBox("Το κείμενο σας είναι πολύ μεγάλο. Επιτρεπόμενο όριο μέχρι 120 χαρακτήρες.")
                    Exit Sub
                End If
                currAnim.line1Data = TextBoxLine1.Text
                currAnim.line2Data = TextBoxLine2.Text
                currAnim.line1Flashing = CheckBoxFlashing.Checked
                currAnim.line2Flashing = CheckBox1.Checked
                currAnim.BlueFrame = CheckBoxBlueFrame.Checked

                'Composite description to easily inform of the enabled properties
                Select Case "48_G_GreenPharmacy"
                    Case "36_BG"
                        If currAnim.animIndex = 0 Then

                            If currAnim.BlueFrame = True Then
                                currAnim.Description += " - " + ComboBoxFont.Text + " - " _
                                + ComboBoxTemplate.Text + " - " _
                                 + "Μπλέ Πλαίσιο" + " - " _
                                 + "(" & currAnim.line1Data & ")"
                            Else
                                currAnim.Description += " - " + ComboBoxFont.Text + " - " _
                                + ComboBoxTemplate.Text + " - " _
                                 + "(" & currAnim.line1Data & ")"
                            End If

                        End If
                    Case "48_G"
                        If currAnim.animIndex = 0 Then
                            currAnim.Description += " - " + ComboBoxFont.Text + " - " _
                                + ComboBoxTemplate.Text + " " _
                                 + "(" & currAnim.line1Data & ")" _
                                  + "(" & currAnim.line2Data & ")"
                        End If
                    Case "48_G_Advance"
                        If currAnim.animIndex = 0 Then
                            currAnim.Description += " - " + ComboBoxFont.Text + " - " _
                                + ComboBoxTemplate.Text + " " _
                                 + "(" & currAnim.line1Data & ")" _
                                  + "(" & currAnim.line2Data & ")"
                        End If
                    Case "36_G"
                        If currAnim.animIndex = 0 Then
                            currAnim.Description += " - " + ComboBoxFont.Text + " - " _
                                + ComboBoxTemplate.Text + " " _
                                 + "(" & currAnim.line1Data & ")" _
                                   + "(" & currAnim.line2Data & ")"
                        End If
                    Case "48_G_Dravotra"
                        If currAnim.animIndex = 0 Then
                            currAnim.Description += " - " + ComboBoxFont.Text + " - " _
                                + ComboBoxTemplate.Text + " " _
                                 + "(" & currAnim.line1Data & ")" _
                                   + "(" & currAnim.line2Data & ")"
                        End If
                    Case "48_G_GreenPharmacy"
                        If currAnim.animIndex = 0 Then
                            currAnim.Description += " - " + ComboBoxFont.Text + " - " _
                                + ComboBoxTemplate.Text + " " _
                                 + "(" & currAnim.line1Data & ")" _
                                   + "(" & currAnim.line2Data & ")"
                        End If
                End Select

            Catch ex As Exception

            End Try

            'if the operation requested is addition
            If ButtonAdd.Text = "Προσθήκη" Then

                ' An exception in the inner checks is swallowed there, so the entry is still
                ' stored with whatever fields were set before it. A tab index outside 0 to 2
                ' stores nothing.
                Select Case tabPagesMode.SelectedIndex
                    Case 0
                        MMDLsOpen.Add(currAnim)
                    Case 1
                        MMDLsClosed.Add(currAnim)
                    Case 2
                        MMDLsOnDuty.Add(currAnim)
                End Select

            ElseIf ButtonAdd.Text = "Ενημέρωση" Then
                Select Case tabPagesMode.SelectedIndex
                    Case 0
                        ' Replaces the entry at the first selected row, which relies on row i
                        ' matching list index i. With no selection, SelectedIndices(0) throws and
                        ' the outer catch leaves update mode active.
                        MMDLsOpen(ListViewScenarioOpen.SelectedIndices(0)) = currAnim
                    Case 1
                        MMDLsClosed(ListViewScenarioClosed.SelectedIndices(0)) = currAnim
                    Case 2
                        MMDLsOnDuty(ListViewScenarioOnDuty.SelectedIndices(0)) = currAnim
                End Select


                ' Returns the editor to add mode: it hides cancel, unlocks the library choice that
                ' the selection locked, and restores the caption and the green colour.
                btnCancel.Visible = False
                ComboBoxAnimationLibrary.Enabled = True
                ButtonAdd.Text = "Προσθήκη"
                GroupBox1.BackColor = Color.DarkGreen
            End If
            ' All three views are rebuilt, not only the one that was edited.
            loadAnimationList(1)
            loadAnimationList(2)
            loadAnimationList(3)

        Catch ex As Exception

        End Try

    End Sub

    'Load animation in Lists for every mode
    Private Sub loadAnimationList(ByVal mode As Integer)
        ' Modes 1, 2 and 3 refresh the open, closed and on-duty views, which is the tab index plus
        ' one. Each rebuild clears the view and re-adds one row per entry in list order, so row i
        ' always matches list index i; the selection handlers and the move functions rely on this.
        ' Any other mode value does nothing.
        Select Case mode
            Case 1
                ListViewScenarioOpen.Items.Clear()
                For i As Integer = 0 To MMDLsOpen.Count - 1
                    Dim anim As clsSelectedAnim = MMDLsOpen(i)
                    ' The duration goes into the second column and is converted to text
                    ' implicitly.
                    ListViewScenarioOpen.Items.Add(anim.Description).SubItems.Add(anim.duration)
                Next
            Case 2
                ListViewScenarioClosed.Items.Clear()
                For i As Integer = 0 To MMDLsClosed.Count - 1
                    Dim anim As clsSelectedAnim = MMDLsClosed(i)
                    ListViewScenarioClosed.Items.Add(anim.Description).SubItems.Add(anim.duration)
                Next
            Case 3
                ListViewScenarioOnDuty.Items.Clear()
                For i As Integer = 0 To MMDLsOnDuty.Count - 1
                    Dim anim As clsSelectedAnim = MMDLsOnDuty(i)
                    ListViewScenarioOnDuty.Items.Add(anim.Description).SubItems.Add(anim.duration)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Copies descriptions from animationFile into the library combo box, starting at iiLoader. The
    ''' loop stops at the first empty slot and the timer restarts, so a later tick resumes at that
    ''' same slot. For example, if slots 0 to 4 are filled and slot 5 is empty, iiLoader stays at 5
    ''' for the next tick.
    ''' </summary>
    Private Sub TimerLoading_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLoading.Tick
        ' Stopping first keeps ticks from overlapping while DoEvents pumps messages.
        TimerLoading.Stop()

        Application.DoEvents()
        While Not animationFile(iiLoader) Is Nothing
            ToolStripStatusLabel1.Text = "Φόρτωση Απικονίσεων"
            ComboBoxAnimationLibrary.Items.Add(animationFile(iiLoader).Description)
            iiLoader += 1

            If endLoading = True Then
                ' 255 is the completion marker tested below. endLoading finishes loading even if
                ' more slots are filled, and counting up to 255 finishes it too.
                iiLoader = 255
                Exit While
            End If
        End While
        If iiLoader >= 255 Then
            ToolStripStatusLabel1.Text = "Φόρτωση Ολοκληρώθηκε"
            ToolStripProgressBar1.Visible = False
        Else
            TimerLoading.Start()
        End If
    End Sub

    ''' <summary>
    ''' Shows one frame of animationFileToPreview per tick and sets the next interval to that
    ''' frame's own time, so frames play at their stored pace. iiPreviewer wraps to 0 at
    ''' framesCount, which loops the animation.
    ''' </summary>
    Private Sub TmrPreview_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrPreview.Tick
        TmrPreview.Stop()

        If Not animationFileToPreview Is Nothing Then
            If iiPreviewer >= animationFileToPreview.framesCount Then iiPreviewer = 0
            Dim Frame As clsFrame = animationFileToPreview.FRAMES(iiPreviewer)
            ' A time over 10000 ms is replaced by 105 in the frame object itself, so the change
            ' persists for later loops.
            If Frame.frameTime > 10000 Then Frame.frameTime = 105
            TmrPreview.Interval = Frame.frameTime
            PictureBoxAnimationPreview.Image = Frame.frameImage
            iiPreviewer += 1
        End If

        ' Restarted on every path, so ticking continues while no animation is loaded.
        TmrPreview.Start()

    End Sub

    'This Timer is responsible for the animation of the scenario.
    Private Sub TimerPreviewScenario_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPreviewScenario.Tick
        ' Each tick picks entry iiPreviewerScenario from the selected tab's list, points the frame
        ' timer at its animation and background, and adds 100 to iiPreviewerScenarioCycleTime.
        ' When that passes duration * 1000, the index moves on. Running past the end of the list
        ' makes the indexer throw, and the catch resets the index to 0, which restarts the
        ' scenario.
        TimerPreviewScenario.Stop()
        TmrPreview.Enabled = True
        Try
            Dim Anim As clsSelectedAnim
            Select Case tabPagesMode.SelectedIndex
                Case 0
                    Anim = MMDLsOpen(iiPreviewerScenario)
                Case 1
                    Anim = MMDLsClosed(iiPreviewerScenario)
                Case 2
                    Anim = MMDLsOnDuty(iiPreviewerScenario)
            End Select

            ' A custom entry takes its background from FontIndex and a small template animation
            ' with TemplateIndex offset by one, so template 1 plays animationFile_small(0).
            If Anim.animIndex = 0 Then
                Try
                    Select Case Anim.FontIndex
                        Case 0
                            PictureBoxAnimationPreview.BackgroundImage = GenCross_2Lines
                        Case 1
                            PictureBoxAnimationPreview.BackgroundImage = GenCross_1LineTail
                        Case 2
                            PictureBoxAnimationPreview.BackgroundImage = GenCross_1LineBIG
                    End Select
                Catch ex As Exception

                End Try
                Try
                    animationFileToPreview = animationFile_small(Anim.TemplateIndex - 1)
                Catch ex As Exception
                    ' If the template lookup throws, the preview is cleared rather than keeping
                    ' the previous animation.
                    animationFileToPreview = Nothing
                    PictureBoxAnimationPreview.Image = Nothing
                End Try
            Else
                PictureBoxAnimationPreview.BackgroundImage = GenCross
                ' Library entry n plays animationFile(n - 1), matching the combo box, where index
                ' 0 is the custom entry.
                animationFileToPreview = animationFile(Anim.animIndex - 1)
            End If

            iiPreviewerScenarioCycleTime += 100

            ' A duration of 0 means the entry stays up indefinitely, as Integer.MaxValue seconds;
            ' the stored entry keeps its 0. CLng is needed because Integer.MaxValue * 1000 would
            ' overflow an Integer.
            Dim shownFor As Integer = If(Anim.duration = 0, Integer.MaxValue, Anim.duration)
            ' Example: a duration of 5 gives 5000. After 51 ticks the count is 5100, which is
            ' above 5000, so the index advances and the count restarts at 0.
            If iiPreviewerScenarioCycleTime > CLng(shownFor) * 1000 Then
                iiPreviewerScenario += 1
                iiPreviewerScenarioCycleTime = 0
            End If
        Catch ex As Exception
            ' Also reached when the tab index is outside 0 to 2 and Anim stays Nothing.
            iiPreviewerScenario = 0
        End Try
        TimerPreviewScenario.Start()
    End Sub


    Private Sub TimerPeriodicDeviceTest_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPeriodicDeviceTest.Tick
        ' Runs the full address probe on every tick, which also repaints the status label.
        ButtonUploadScenarioOpen.Enabled = TstDeviceConnected()
    End Sub


    'Returns animation's typcd based on animation's number
    Private Function calcTypecd(ByVal str As String) As String
        ' Returns the second-to-last character as a one-character string; for example, "1234"
        ' gives "3". A string shorter than two characters makes the index negative and throws.
        Return str(str.Length - 2)
    End Function

    'Convert Hex int to HEX string of specific digits ex. 1 -> (dig:2) -> "01"
    Public Function convHex(ByVal val As String, ByVal dig As Integer) As String
        ' Left-pads with zeros up to dig characters; longer values come back unchanged. For
        ' example, "A" with dig 2 gives "0A", and "1F3" stays "1F3". If an exception occurs, the
        ' message box appears and the function returns Nothing.
        Try
            While val.Length < dig
                val = "0" & val
            End While
            Return val
        Catch ex As Exception
            MsgBox(ex.Message, , "Error Code:C0018x0")
        End Try
    End Function

#End Region

#Region "MainMenu"
    'Device Settings
    Private Sub DeviceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeviceToolStripMenuItem.Click
        ' Greys the form while the modal settings dialog is open and restores the green theme
        ' afterwards. Only OK re-tests the devices, under a wait cursor, and the cursor is reset
        ' on every path.
        Dim DlgSettings As New frmSettingDevice
        Dim Dlgresult As MsgBoxResult

        Me.BackColor = Color.Gray
        GroupBoxAnimations.BackColor = Color.Gray
        GroupBox1.BackColor = Color.Gray
        GroupBoxScenarioWhenPharmacyOpen.BackColor = Color.Gray
        GroupBoxScenarioWhenPharmacyClosed.BackColor = Color.Gray
        GroupBoxScenarioWhenPharmacyOnDuty.BackColor = Color.Gray


        'Keep the device status color so it can be restored at the end
        Dim lblBackColor As Color = lblDeviceInfo.BackColor
        lblDeviceInfo.BackColor = Color.Gray
        DlgSettings.StartPosition = FormStartPosition.CenterParent
        Dlgresult = DlgSettings.ShowDialog()
        Me.Refresh()
        Me.BackColor = Color.DarkGreen
        GroupBoxAnimations.BackColor = Color.DarkGreen
        GroupBox1.BackColor = Color.DarkGreen
        GroupBoxScenarioWhenPharmacyOpen.BackColor = Color.DarkGreen
        GroupBoxScenarioWhenPharmacyClosed.BackColor = Color.DarkGreen
        GroupBoxScenarioWhenPharmacyOnDuty.BackColor = Color.DarkGreen
        lblDeviceInfo.BackColor = lblBackColor
        Select Case Dlgresult
            Case Microsoft.VisualBasic.MsgBoxResult.Ok
                Me.Cursor = Cursors.WaitCursor
                ButtonUploadScenarioOpen.Enabled = TstDeviceConnected()
            Case Microsoft.VisualBasic.MsgBoxResult.Cancel

        End Select
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Probes device.No consecutive addresses starting at device.Address, read as a hex number. For
    ''' example, address "0A" with No = 3 tests "0A", "0B" and "0C". The result is True only when
    ''' every address answers: the label then turns green, otherwise maroon, and the signal-strength
    ''' menu follows the same result. The Boolean kept in Tag is what gets returned. With No = 0 the
    ''' loop is skipped, and 0 = 0 counts as success.
    ''' </summary>
    Private Function TstDeviceConnected(Optional ByVal noMessages As Boolean = False) As Boolean
        Dim count As Integer
        Dim original As String
        Dim j As Short
        count = 0
        original = device.Address
        For j = 0 To device.No - 1
            ' Hex followed by convHex keeps at least two digits; past FF the address grows, so
            ' "FF" + 1 gives "100".
            device.Address = convHex(Hex(CInt("&H" & original) + j), 2)
            If device.testDeviceConnection(noMessages) = True Then
                count += 1
            End If
            ' Restoring after each probe keeps every offset based on the original address and
            ' leaves device at that address after the loop.
            device.Address = original
        Next
        If count = device.No Then
            lblDeviceInfo.BackColor = Color.Green
            lblDeviceInfo.Text = count & "/" & device.No & " ΣΥΣΚΕΥΕΣ ΑΝΙΧΝΕΥΤΗΚΑΝ ΚΑΙ ΛΕΙΤΟΥΡΓΟΥΝ"
            lblDeviceInfo.Tag = True
            CheckSignalStrengthToolStripMenuItem.Enabled = True

        Else
            lblDeviceInfo.BackColor = Color.Maroon
            lblDeviceInfo.Text = count & "/" & device.No & " ΣΥΣΚΕΥΕΣ ΑΝΙΧΝΕΥΤΗΚΑΝ! Οι υπόλοιπες δεν μπορούν να ανιχνευτούν."
            lblDeviceInfo.Tag = False
            CheckSignalStrengthToolStripMenuItem.Enabled = False

        End If

        Return CBool(lblDeviceInfo.Tag)
    End Function
#End Region

#Region "TrayIcon_Menu"
    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        ' ExitFlag is set before Application.Exit, so it already holds when the forms begin
        ' closing.
        ExitFlag = True
        Application.Exit()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

        Me.WindowState = FormWindowState.Minimized

    End Sub
#End Region

#Region "ExitForm"

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close passes the startup folder and "loader" to serializeScenario, then saves the
        ' user settings.
        serializeScenario(Application.StartupPath, "loader")
        My.Settings.Save()
    End Sub

#End Region

#Region "OpeningMode"
    'Opening mode scenario
    Private Sub ButtonUpOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpOpen.Click
        performUPOpen()
    End Sub
    Private Sub ButtonDownOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDownOpen.Click
        performDOWNOpen()
    End Sub
    Private Sub ButtonTopOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTopOpen.Click
        ' Moves up until performUPOpen returns False at row 0. Each step reselects the moved row,
        ' so the next step starts from it.
        Do While performUPOpen()
        Loop
    End Sub
    Private Sub ButtonBottomOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBottomOpen.Click
        Do While performDOWNOpen()
        Loop
    End Sub
    Private Sub ButtonRemoveOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveOpen.Click
        Try
            ' Removes the entry at the selected row. With no selection, SelectedIndices(0) throws
            ' and nothing changes.
            MMDLsOpen.RemoveAt(ListViewScenarioOpen.SelectedIndices(0))
            btnCancel_Click(New Object, New EventArgs)
            loadAnimationList(1)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ButtonRemoveAllOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveAllOpen.Click
        Try
            Dim amount As Integer = MMDLsOpen.Count
            ' RemoveRange(0, Count) empties the list, and this also works when the list is already
            ' empty.
            MMDLsOpen.RemoveRange(0, amount)
            btnCancel_Click(New Object, New EventArgs)
            loadAnimationList(1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected entry with the one above, rebuilds the view and reselects the moved row.
    ''' At row 0, or with no selection, the lookup throws and the function returns False, which ends
    ''' the Top loop.
    ''' </summary>
    Private Function performUPOpen() As Boolean
        Try

            Dim sItem As Integer = ListViewScenarioOpen.SelectedIndices(0)
            Dim anim As clsSelectedAnim = MMDLsOpen(sItem - 1)
            MMDLsOpen(sItem - 1) = MMDLsOpen(sItem)
            MMDLsOpen(sItem) = anim
            loadAnimationList(1)
            ListViewScenarioOpen.Items(sItem - 1).Selected = True
            ListViewScenarioOpen.Focus()
            Return True
        Catch ex As Exception
            ListViewScenarioOpen.Focus()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mirror of the upward move. For example, with three entries and row 2 selected, MMDLsOpen(3)
    ''' throws and the function returns False.
    ''' </summary>
    Private Function performDOWNOpen() As Boolean
        Try

            Dim sItem As Integer = ListViewScenarioOpen.SelectedIndices(0)
            Dim anim As clsSelectedAnim = MMDLsOpen(sItem + 1)
            MMDLsOpen(sItem + 1) = MMDLsOpen(sItem)
            MMDLsOpen(sItem) = anim
            loadAnimationList(1)
            ListViewScenarioOpen.Items(sItem + 1).Selected = True
            ListViewScenarioOpen.Focus()
            Return True
        Catch ex As Exception
            ListViewScenarioOpen.Focus()
            Return False
        End Try
    End Function

    Private Sub ListViewScenarioOpen_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewScenarioOpen.ItemSelectionChanged
        ' Focus is a method call here: it tries to focus the list, and the editor is loaded only
        ' if that succeeds. The selected entry is copied into the editor, the library choice is
        ' locked and the button switches to update mode. When the selection is empty,
        ' SelectedIndices(0) throws and the catch leaves the editor as it is.
        If ListViewScenarioOpen.Focus Then
            Try
                Dim sItem As Integer = ListViewScenarioOpen.SelectedIndices(0)
                Dim anim As clsSelectedAnim = MMDLsOpen(sItem)
                ComboBoxAnimationLibrary.SelectedIndex = anim.animIndex
                ' Font, template, text, frame and flashing are restored only for the custom text
                ' entry.
                If ComboBoxAnimationLibrary.SelectedIndex = 0 Then
                    ComboBoxFont.SelectedIndex = anim.FontIndex
                    ComboBoxTemplate.SelectedIndex = anim.TemplateIndex
                    TextBoxLine1.Text = anim.line1Data
                    TextBoxLine2.Text = anim.line2Data
                    CheckBoxBlueFrame.Checked = anim.BlueFrame
                    CheckBoxFlashing.Checked = anim.line1Flashing
                    CheckBox1.Checked = anim.line2Flashing
                End If
                ' The duration is restored for every entry, including library animations.
                NumericUpDownDuration.Value = anim.duration
                ComboBoxAnimationLibrary.Enabled = False
                btnCancel.Visible = True
                ButtonAdd.Text = "Ενημέρωση"
                GroupBox1.BackColor = Color.Gray
            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region

#Region "ClosedMode"
    ''' <summary>
    ''' The closed-mode handlers mirror the open-mode ones, using MMDLsClosed,
    ''' ListViewScenarioClosed and loadAnimationList(2).
    ''' </summary>
    Private Sub ButtonUpClosed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpClosed.Click
        performUPClosed()
    End Sub
    Private Sub ButtonDownClosed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDownClosed.Click
        performDOWNClosed()
    End Sub
    Private Sub ButtonTopClosed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTopClosed.Click
        Do While performUPClosed()
        Loop
    End Sub
    Private Sub ButtonBottomClosed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBottomClosed.Click
        Do While performDOWNClosed()
        Loop
    End Sub
    Private Sub ButtonRemoveClosed_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveClosed.Click
        Try
            ' Removes the entry at the selected row. With no selection, the lookup throws and the
            ' list stays as it is.
            MMDLsClosed.RemoveAt(ListViewScenarioClosed.SelectedIndices(0))
            btnCancel_Click(New Object, New EventArgs)
            loadAnimationList(2)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ButtonRemoveAllClosed_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveAllClosed.Click
        Try
            Dim amount As Integer = MMDLsClosed.Count
            MMDLsClosed.RemoveRange(0, amount)
            btnCancel_Click(New Object, New EventArgs)
            loadAnimationList(2)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Swaps with the entry above. At row 0, index -1 throws and the function returns False, which
    ''' ends the Top loop.
    ''' </summary>
    Private Function performUPClosed() As Boolean
        Try

            Dim sItem As Integer = ListViewScenarioClosed.SelectedIndices(0)
            Dim anim As clsSelectedAnim = MMDLsClosed(sItem - 1)
            MMDLsClosed(sItem - 1) = MMDLsClosed(sItem)
            MMDLsClosed(sItem) = anim
            loadAnimationList(2)
            ListViewScenarioClosed.Items(sItem - 1).Selected = True
            ListViewScenarioClosed.Focus()
            Return True
        Catch ex As Exception
            ListViewScenarioClosed.Focus()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Swaps with the entry below. At the last row, the lookup past the end throws and the function
    ''' returns False.
    ''' </summary>
    Private Function performDOWNClosed() As Boolean
        Try

            Dim sItem As Integer = ListViewScenarioClosed.SelectedIndices(0)
            Dim anim As clsSelectedAnim = MMDLsClosed(sItem + 1)
            MMDLsClosed(sItem + 1) = MMDLsClosed(sItem)
            MMDLsClosed(sItem) = anim
            loadAnimationList(2)
            ListViewScenarioClosed.Items(sItem + 1).Selected = True
            ListViewScenarioClosed.Focus()
            Return True
        Catch ex As Exception
            ListViewScenarioClosed.Focus()
            Return False
        End Try
    End Function

    Private Sub ListViewScenarioClosed_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewScenarioClosed.ItemSelectionChanged
        ' Loads the selected closed-mode entry into the editor and switches to update mode, only
        ' if the list accepted focus.
        If ListViewScenarioClosed.Focus Then
            Try
                Dim sItem As Integer = ListViewScenarioClosed.SelectedIndices(0)
                Dim anim As clsSelectedAnim = MMDLsClosed(sItem)
                ComboBoxAnimationLibrary.SelectedIndex = anim.animIndex
                If ComboBoxAnimationLibrary.SelectedIndex = 0 Then
                    ComboBoxFont.SelectedIndex = anim.FontIndex
                    ComboBoxTemplate.SelectedIndex = anim.TemplateIndex
                    TextBoxLine1.Text = anim.line1Data
                    TextBoxLine2.Text = anim.line2Data
                    CheckBoxBlueFrame.Checked = anim.BlueFrame
                    CheckBoxFlashing.Checked = anim.line1Flashing
                    CheckBox1.Checked = anim.line2Flashing
                End If
                NumericUpDownDuration.Value = anim.duration
                ComboBoxAnimationLibrary.Enabled = False
                btnCancel.Visible = True
                ButtonAdd.Text = "Ενημέρωση"
                GroupBox1.BackColor = Color.Gray
            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region

#Region "OnDutyMode"
    Private Sub ButtonUpOnDuty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpOnDuty.Click
        performUPOnDuty()
    End Sub
    Private Sub ButtonDownOnDuty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDownOnDuty.Click
        performDOWNOnDuty()
    End Sub
    ''' <summary>
    ''' Top and Bottom repeat the single step until it returns False.
    ''' </summary>
    Private Sub ButtonTopOnDuty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTopOnDuty.Click
        Do While performUPOnDuty()
        Loop
    End Sub
    Private Sub ButtonBottomOnDuty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBottomOnDuty.Click
        Do While performDOWNOnDuty()
        Loop
    End Sub
    ''' <summary>
    ''' On-duty removal works on MMDLsOnDuty and refreshes view 3. With no selection, the lookup
    ''' throws and nothing changes.
    ''' </summary>
    Private Sub ButtonRemoveOnDuty_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveOnDuty.Click
        Try
            MMDLsOnDuty.RemoveAt(ListViewScenarioOnDuty.SelectedIndices(0))
            btnCancel_Click(New Object, New EventArgs)
            loadAnimationList(3)
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
