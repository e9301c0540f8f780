Imports System.IO

''' <summary>
''' The animation library and the three scenarios, composed in the window, kept, and sent to the
''' stand-in sign.
''' </summary>
<Collection("sign")>
Public Class ScenarioTests

    Private Shared Function Scenario(ByVal main As LEDCross.frmMain, ByVal list As String) As ArrayList
        ' The list named, such as MMDLsOpen or MMDLsOnDuty, holds the clsSelectedAnim entries
        ' whose buildMMDL text an upload sends.
        Return CType(Ui.Field(main, list), ArrayList)
    End Function

    ''' <summary>
    ''' Adds library entry index (1 on: an animation) for the given seconds to the shown tab.
    ''' </summary>
    Private Shared Sub AddAnimation(ByVal main As LEDCross.frmMain, ByVal index As Integer, ByVal seconds As Integer)
        ' Index 0 is the text entry, so callers pass 1 (Αναβόσβημα) or 2 (Κύλιση φωτός), the order
        ' LibraryIsListedAfterTheTextEntry checks.
        main.ComboBoxAnimationLibrary.SelectedIndex = index
        main.NumericUpDownDuration.Value = seconds
        main.ButtonAdd.PerformClick()
    End Sub

    ''' <summary>
    ''' Selects one entry, as a click does.
    ''' </summary>
    Private Shared Sub Pick(ByVal list As ListView, ByVal index As Integer)
        ' Without the clear, picking a second entry would add it to the selection on a
        ' multi-select list instead of replacing the first.
        list.SelectedItems.Clear()
        list.Items(index).Selected = True
    End Sub

    Private Shared Sub ChooseText(ByVal main As LEDCross.frmMain, ByVal line1 As String, ByVal line2 As String)
        main.ComboBoxAnimationLibrary.SelectedIndex = 0
        main.ComboBoxFont.SelectedIndex = 0
        ' Template 1 is Σταυρός, the only one after Κανένα; entry names then read Κείμενο - 2
        ' Γραμμές (8χ8) - Σταυρός followed by both lines in brackets.
        main.ComboBoxTemplate.SelectedIndex = 1
        main.TextBoxLine1.Text = line1
        main.TextBoxLine2.Text = line2
    End Sub

    <Fact>
    Public Sub LibraryIsListedAfterTheTextEntry()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ' The text entry comes first, then the library's animations in file order; the template
        ' list holds Κανένα and one template.
        Assert.Equal(New Object() {"Κείμενο", "Αναβόσβημα", "Κύλιση φωτός"}, main.ComboBoxAnimationLibrary.Items.Cast(Of Object)().ToArray())
        Assert.Equal(New Object() {"Κανένα", "Σταυρός"}, main.ComboBoxTemplate.Items.Cast(Of Object)().ToArray())
        ' No file-not-found warning means every listed animation file was read.
        Assert.DoesNotContain("Δεν Βρέθηκε το Αρχείο!", Ui.Messages)
    End Sub

    <Fact>
    Public Sub PreviewPlaysTheAnimationThenTheTextTemplate()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        main.ComboBoxAnimationLibrary.SelectedIndex = 2
        main.CheckBoxPreviewEffect.Checked = True
        Dim frames As ArrayList = main.animationFileToPreview.FRAMES
        Dim seen As New HashSet(Of Integer)
        ' Frames are compared by reference, so the check passes only when the picture box has
        ' shown each very bitmap of the loaded animation.
        Ui.WaitFor(Function()
                       For i As Integer = 0 To frames.Count - 1
                           If main.PictureBoxAnimationPreview.Image Is CType(frames(i), LEDCross.clsFrame).frameImage Then seen.Add(i)
                       Next
                       Return seen.Count = frames.Count
                   End Function, 10)
        main.ComboBoxAnimationLibrary.SelectedIndex = 0
        ' Picking the text entry shows the font list, and a chosen font then shows the second line
        ' box.
        Assert.True(main.ComboBoxFont.Visible)
        main.ComboBoxFont.SelectedIndex = 0
        Assert.True(main.TextBoxLine2.Visible)
        main.ComboBoxTemplate.SelectedIndex = 1
        Assert.Equal("Σταυρός", main.animationFileToPreview.Description)
        Dim template As LEDCross.clsAnimationFile = main.animationFileToPreview
        ' Choosing a template makes it the previewed file; reaching its frame 1 shows the template
        ' preview moves past its first frame.
        Ui.WaitFor(Function() main.PictureBoxAnimationPreview.Image Is CType(template.FRAMES(1), LEDCross.clsFrame).frameImage, 10)
    End Sub

    <Fact>
    Public Sub TextEntryTakesTagsAndFlashingAndTheChecksRefuse()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ChooseText(main, "GOOD DAY", "")
        main.CheckBoxFlashing.Checked = True
        main.TextBoxLine2.Focus()
        main.btnTime1.PerformClick()
        main.ButtonAdd.PerformClick()
        Assert.Equal("Κείμενο - 2 Γραμμές (8χ8) - Σταυρός (GOOD DAY)(#TIME#)", main.ListViewScenarioOpen.Items(0).Text)
        Dim entry As String = CType(Scenario(main, "MMDLsOpen")(0), LEDCross.clsSelectedAnim).buildMMDL()
        Assert.Contains("[f51,99,48,3,1,4GOOD DAY]", entry)
        Assert.Contains("[f51,99,48,3,2,3%H%%%M]", entry)
        ' A tag takes the place of the selected word only.
        main.TextBoxLine1.Text = "DAY BY DAY"
        main.TextBoxLine1.Focus()
        ' Characters 7 to 9 are the last DAY, so the first one stays as it was.
        main.TextBoxLine1.Select(7, 3)
        main.btnDate1.PerformClick()
        Assert.Equal("DAY BY #DATE#", main.TextBoxLine1.Text)
        For Each refused As String() In {New String() {"[GOOD]", "[αγκύλες]"}, New String() {"A\B", "ανάποδη κάθετο"}, New String() {New String("A"c, 121), "120 χαρακτήρες"}}
            main.TextBoxLine1.Text = refused(0)
            main.ButtonAdd.PerformClick()
            Ui.WaitFor(Function() Ui.Messages.Exists(Function(m) m.Contains(refused(1))), 5)
        Next
        ' With no font chosen the warning names the font; the count of one shows none of the
        ' refused adds reached the list.
        main.ComboBoxFont.SelectedIndex = -1
        main.TextBoxLine1.Text = "GOOD DAY"
        main.ButtonAdd.PerformClick()
        Ui.WaitFor(Function() Ui.Messages.Exists(Function(m) m.Contains("γραμματοσειρά")), 5)
        Assert.Equal(1, main.ListViewScenarioOpen.Items.Count)
    End Sub

    <Fact>
    Public Sub EachTabAddsEditsOrdersRemovesAndPreviews()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        For Each tab As String In {"Open", "Closed", "OnDuty"}
            ' The names are built from the tab so one loop body covers all three; the leading
            ' underscore matches the field VB keeps behind a WithEvents control.
            Dim list As ListView = CType(Ui.Field(main, "_ListViewScenario" & tab), ListView)
            Dim click As Action(Of String) = Sub(name) CType(Ui.Field(main, "_Button" & name & tab), Button).PerformClick()
            ' Sub-item 1 is the duration, and the durations 1, 2 and 3 tell the entries apart.
            Dim order As Func(Of String) = Function() String.Join(",", list.Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems(1).Text))
            ' The tab's index is its place in this array: Open 0, Closed 1, OnDuty 2.
            main.tabPagesMode.SelectedIndex = Array.IndexOf(New String() {"Open", "Closed", "OnDuty"}, tab)
            AddAnimation(main, 1, 1)
            AddAnimation(main, 2, 2)
            AddAnimation(main, 1, 3)
            Assert.Equal("1,2,3", order())
            ' Selecting an entry edits it; Update replaces it, Cancel leaves it.
            Pick(list, 1)
            ' An edit turns Add into Ενημέρωση (Update); the new 5 seconds replace the 2 of the
            ' middle entry.
            Assert.Equal("Ενημέρωση", main.ButtonAdd.Text)
            main.NumericUpDownDuration.Value = 5
            main.ButtonAdd.PerformClick()
            Assert.Equal("1,5,3", order())
            Pick(list, 0)
            main.btnCancel.PerformClick()
            ' Cancel turns the button back to Προσθήκη (Add) and leaves entry 0 as it was.
            Assert.Equal("Προσθήκη", main.ButtonAdd.Text)
            ' The moves follow the 3-second entry, which stays selected: Up from the bottom gives
            ' 1,3,5, Top 3,1,5, Down 1,3,5, Bottom 1,5,3.
            Pick(list, 2)
            click("Up")
            Assert.Equal("1,3,5", order())
            click("Top")
            Assert.Equal("3,1,5", order())
            click("Down")
            Assert.Equal("1,3,5", order())
            click("Bottom")
            Assert.Equal("1,5,3", order())
            ' Preview cycles the entries: the second (Κύλιση φωτός) comes after the first second.
            Dim preview As CheckBox = CType(Ui.Field(main, "_CheckBoxPreviewScenario" & tab), CheckBox)
            preview.Checked = True
            Assert.True(main.TmrPreview.Enabled)
            Ui.WaitFor(Function() main.animationFileToPreview IsNot Nothing AndAlso main.animationFileToPreview.Description = "Κύλιση φωτός", 10)
            preview.Checked = False
            Pick(list, 0)
            ' Remove takes the picked first entry, leaving 5,3; RemoveAll then empties the tab.
            click("Remove")
            Assert.Equal("5,3", order())
            click("RemoveAll")
            Assert.Equal("", order())
            ' A text entry brings its flashing lines back into the editor.
            ChooseText(main, "A", "B")
            main.CheckBox1.Checked = True
            main.ButtonAdd.PerformClick()
            ' Clearing the box before the pick shows the checked state comes back from the stored
            ' entry, not from the control.
            main.CheckBox1.Checked = False
            Pick(list, 0)
            Assert.True(main.CheckBox1.Checked)
            ' Cancel ends the edit the pick began, so the next tab's first Add adds instead of
            ' updating.
            main.btnCancel.PerformClick()
            click("RemoveAll")
        Next
    End Sub

    <Fact>
    Public Sub ScenariosAreKeptFromOneStartToTheNext()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ' Tab 0 is shown at start, so the 7-second Κύλιση φωτός goes to Open; the text then goes
        ' to OnDuty, index 2.
        AddAnimation(main, 2, 7)
        main.tabPagesMode.SelectedIndex = 2
        ChooseText(main, "ON DUTY", "TODAY")
        main.ButtonAdd.PerformClick()
        main.Close()
        ' Closing leaves loader.tmp in the program folder, and a new window shows both entries
        ' again.
        Assert.True(File.Exists(Path.Combine(Ui.Folder, "loader.tmp")))
        main = Ui.StartMain()
        Assert.Equal("Κύλιση φωτός", main.ListViewScenarioOpen.Items(0).Text)
        Assert.Equal("7", main.ListViewScenarioOpen.Items(0).SubItems(1).Text)
        Assert.StartsWith("Κείμενο - 2 Γραμμές (8χ8) - Σταυρός (ON DUTY)(TODAY)", main.ListViewScenarioOnDuty.Items(0).Text)
        ' The library still lists its three entries after the restart.
        Assert.Equal(3, main.ComboBoxAnimationLibrary.Items.Count)
    End Sub

    <Fact>
    Public Sub UploadSendsEachScenarioAsItsTextFile()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign("2")
        ' Two signs at 01 and 02 and two devices in the settings, so each upload is expected to
        ' reach 2 of 2.
        LEDCross.My.Settings.NoOfDevices = 2
        Dim main As LEDCross.frmMain = Ui.StartMain()
        AddAnimation(main, 1, 4)
        AddAnimation(main, 2, 6)
        main.tabPagesMode.SelectedIndex = 1
        AddAnimation(main, 2, 8)
        main.tabPagesMode.SelectedIndex = 2
        ChooseText(main, "NIGHT", "")
        main.ButtonAdd.PerformClick()
        Dim onDuty As String = CType(Scenario(main, "MMDLsOnDuty")(0), LEDCross.clsSelectedAnim).buildMMDL()
        ' The button, the Communication menu and the tray each send the scenario of their tab.
        main.UploadScenarioToDeviceToolStripMenuItem.PerformClick()
        Ui.SignSaid("[02] stored text file TC03: " & onDuty & vbLf)
        main.tabPagesMode.SelectedIndex = 1
        main.ButtonUploadScenarioOpen.PerformClick()
        ' With tab 1 shown the button sends the Closed scenario, file 02, its 8 seconds as pt80.
        Ui.SignSaid("[02] stored text file TC02: [pt80o0][xy,1,1,160,16][jp2][jl2][a2]" & vbLf)
        main.ToolStripMenuItemOpen.PerformClick()
        ' The tray item sends Open as file 01, the 4- and 6-second entries joined in list order,
        ' and switches the window to tab 0.
        Ui.SignSaid("[01] stored text file TC01: [pt40o0][xy,1,1,160,16][jp2][jl2][a1][pt60o0][xy,1,1,160,16][jp2][jl2][a2]" & vbLf)
        ' Sign 02's activation is the last frame of the last upload.
        Ui.SignSaid("[02] activated")
        Assert.Equal(0, main.tabPagesMode.SelectedIndex)
        ' Each of the three uploads reported all 2 of 2 signs.
        Assert.Equal(3, Ui.Messages.FindAll(Function(m) m = "Το σενάριο στάλθηκε με επιτυχία σε 2/2 συσκευές.").Count)
        ' The send loop leaves the address at 02; the base 01 is back by the end.
        Assert.Equal("01", LEDCross.frmMain.device.Address)
    End Sub

    <Fact>
    Public Sub GreekTextReachesTheSignWholeUnderTheGreekCulture()
        If Ui.Delegated(Me) Then Return
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("el-GR")
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ChooseText(main, "ΦΑΡΜΑΚΕΙΟ", "OPEN")
        main.ButtonAdd.PerformClick()
        main.ButtonUploadScenarioOpen.PerformClick()
        Ui.SignSaid("[01] activated")
        ' The sign reads one character per byte and logs them as code page 1253, so an exact match
        ' means each Greek letter went out as its one 1253 byte, and no dropped line means the
        ' checksums were summed over those same bytes.
        Assert.Contains("[01] stored text file TC01: " & CType(Scenario(main, "MMDLsOpen")(0), LEDCross.clsSelectedAnim).buildMMDL() & vbLf, Ui.SignLog())
        Assert.DoesNotContain("dropped", Ui.SignLog())
    End Sub

    <Fact>
    Public Sub TrayHidesAndRestoresTheWindowAndExitKeepsTheScenarios()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ' Minimised (File > Minimise), the window goes to the tray; the tray brings it back.
        main.ToolStripMenuItem1.PerformClick()
        ' Minimising hides the taskbar button and shows the tray icon; the tray's item and, below,
        ' a double-click on the icon undo it.
        Ui.WaitFor(Function() main.NotifyIconLEDCross.Visible And Not main.ShowInTaskbar, 10)
        main.ToolStripMenuItemLEDCross.PerformClick()
        Ui.WaitFor(Function() main.WindowState = FormWindowState.Normal And Not main.NotifyIconLEDCross.Visible, 10)
        ' Setting WindowState directly sends the window to the tray the same way as the menu.
        main.WindowState = FormWindowState.Minimized
        Ui.WaitFor(Function() main.NotifyIconLEDCross.Visible, 10)
        Ui.Raise(main, "NotifyIconLEDCross_MouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Ui.WaitFor(Function() main.WindowState = FormWindowState.Normal And Not main.NotifyIconLEDCross.Visible, 10)
        Dim icon As Icon = main.NotifyIconLEDCross.Icon
        Dim log As String = Ui.SignLog()
        ' The Auto item swaps the tray icon for a new object and sends nothing to the sign, as the
        ' unchanged log shows.
        main.ToolStripMenuItemAuto.PerformClick()
        Assert.NotSame(icon, main.NotifyIconLEDCross.Icon)
        Assert.Equal(log, Ui.SignLog())
        AddAnimation(main, 1, 9)
        ' Exit from the tray closes the window and keeps the 9-second entry for the next start.
        main.ToolStripMenuItemExit.PerformClick()
        Ui.WaitFor(Function() Not main.Visible, 10)
        main = Ui.StartMain()
        Assert.Equal("9", main.ListViewScenarioOpen.Items(0).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub NewAnimationIsCopiedListedAndUploaded()
        If Ui.Delegated(Me) Then Return
        ' The sign at address 0B (channel 2): the upload frames carry it as hex.
        Ui.StartSign("11")
        ' Eleven signs get addresses 01 to 0B, since Hex(11) is B padded to 0B, so the channel
        ' address 0B has a sign to answer.
        LEDCross.My.Settings.ChannelAddress = "0B"
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ' A Greek file name checks that the name survives into Animations.ini and the library
        ' list.
        Dim picked As String = Path.Combine(Path.GetTempPath(), "Φάρος.cadf")
        File.Copy(Path.Combine(Ui.Folder, "Animations", "Anim2.cadf"), picked, True)
        Dim openButton As Button = CType(Ui.Field(main.ofdFirmwareFile, "openSaveButton"), Button)
        Ui.When(Function() openButton.Visible, Sub()
                                                 CType(Ui.Field(main.ofdFirmwareFile, "fileNameComboBox"), ComboBox).Text = picked
                                                 openButton.PerformClick()
                                             End Sub)
        main.AddNewAnimationFileToolStripMenuItem.PerformClick()
        Assert.Contains("Επιτυχής εισαγωγή νέου κινούμενου γραφικού στη βιβλιοθήκη", Ui.Messages)
        Assert.DoesNotContain("System.EventArgs", Ui.Messages)
        ' The picked file is copied byte for byte as Anim3.cadf, the next number after Anim1 and
        ' Anim2, and listed under its own name in Animations.ini.
        Assert.Equal(File.ReadAllBytes(picked), File.ReadAllBytes(Path.Combine(Ui.Folder, "Animations", "Anim3.cadf")))
        Assert.Contains("Anim3=Φάρος.cadf", File.ReadAllText(Path.Combine(Ui.Folder, "Animations", "Animations.ini")))
        ' The library shows the name without .cadf, after the three existing entries.
        Assert.Equal("Φάρος", main.ComboBoxAnimationLibrary.Items(3))
        Dim crc As Integer = New LEDCross.clsCRC32().GetCrc32(File.ReadAllBytes(picked))
        ' The sign logs a named file when its last block, FFFF, arrives, with its size and CRC;
        ' the match ties clsCRC32 to the sign's check.
        Ui.SignSaid("[0B] stored file flash:\G\3.adf: 6452 bytes, CRC " & Hex(crc))
    End Sub

    <Fact>
    Public Sub RemovedAnimationAndTemplateLeaveTheLibraryForGood()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        Dim ini As Func(Of String, String) = Function(name) File.ReadAllText(Path.Combine(Ui.Folder, "Animations", name))
        ' Entry 2 is Κύλιση φωτός; removing it rewrites Animations.ini down to the Anim1 line.
        main.ComboBoxAnimationLibrary.SelectedIndex = 2
        main.RemoveAnimationFileToolStripMenuItem.PerformClick()
        Assert.Equal(New Object() {"Κείμενο", "Αναβόσβημα"}, main.ComboBoxAnimationLibrary.Items.Cast(Of Object)().ToArray())
        Assert.Equal("Anim1=Αναβόσβημα.cadf" & vbCrLf, ini("Animations.ini"))
        ' With the text entry picked, its template is the one removed.
        main.ComboBoxAnimationLibrary.SelectedIndex = 0
        main.ComboBoxTemplate.SelectedIndex = 1
        ' Removing the template empties Animations_Small.ini and leaves only Κανένα.
        main.RemoveAnimationFileToolStripMenuItem.PerformClick()
        Assert.Equal(New Object() {"Κανένα"}, main.ComboBoxTemplate.Items.Cast(Of Object)().ToArray())
        Assert.Equal("", ini("Animations_Small.ini"))
        main.ExitToolStripMenuItem1.PerformClick()
        Ui.WaitFor(Function() Not main.Visible, 10)
        ' After a restart both removals still hold.
        main = Ui.StartMain()
        Assert.Equal(New Object() {"Κείμενο", "Αναβόσβημα"}, main.ComboBoxAnimationLibrary.Items.Cast(Of Object)().ToArray())
        Assert.Equal(1, main.ComboBoxTemplate.Items.Count)
    End Sub

    <Fact>
    Public Sub SyncTellsWhetherTheSignHoldsTheLibrary()
        If Ui.Delegated(Me) Then Return
        Ui.StartSign()
        Dim main As LEDCross.frmMain = Ui.StartMain()
        ' The sign takes the library's files the way Add new animation sends them: first Anim1 only.
        For i As Integer = 1 To 2
            ' connectDevice logs in before the private uploadFileToDevice is invoked by
            ' reflection, and disconnectDevice ends the session before each sync.
            LEDCross.frmMain.device.connectDevice(True, True)
            main.GetType().GetMethod("uploadFileToDevice", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, New Object() {Path.Combine(Ui.Folder, "Animations", "Anim" & i & ".cadf"), "flash:\G\" & i & ".adf"})
            LEDCross.frmMain.device.disconnectDevice(True)
            main.SychnorizeAnimationLibraryToolStripMenuItem.PerformClick()
        Next
        ' After 1.adf alone the sign lacks 2.adf, and Act answers a bare GR for a missing file, so
        ' the first sync reports not synchronised; after 2.adf the second reports synchronised.
        Assert.Equal({"Η βιβλιοθήκη κινούμενων γραφικών δεν είναι συγχρονισμένη με τη συσκευή.",
                      "Η βιβλιοθήκη κινούμενων γραφικών είναι συγχρονισμένη με τη συσκευή."}, Ui.Messages.Skip(1).ToArray())
    End Sub

End Class
