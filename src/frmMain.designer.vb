Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeviceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirmwareUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetPasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommunicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetTimeDateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemResetDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.UploadScenarioToDeviceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SychnorizeAnimationLibraryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewAnimationFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAnimationFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckSignalStrengthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItemPharmacyOnDuty = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnimatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PharmacyOnDutyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBoxAnimations = New System.Windows.Forms.GroupBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ButtonAdd = New System.Windows.Forms.Button()
        Me.CheckBoxPreviewEffect = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxBlueFrame = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxFlashing = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnTemperature1 = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDate1 = New System.Windows.Forms.Button()
        Me.btnTime1 = New System.Windows.Forms.Button()
        Me.ComboBoxTemplate = New System.Windows.Forms.ComboBox()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.TextBoxLine2 = New System.Windows.Forms.TextBox()
        Me.TextBoxLine1 = New System.Windows.Forms.TextBox()
        Me.ComboBoxFont = New System.Windows.Forms.ComboBox()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.NumericUpDownDuration = New System.Windows.Forms.NumericUpDown()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.ComboBoxAnimationLibrary = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TimerLoading = New System.Windows.Forms.Timer(Me.components)
        Me.TmrPreview = New System.Windows.Forms.Timer(Me.components)
        Me.TimerPreviewScenario = New System.Windows.Forms.Timer(Me.components)
        Me.lblDeviceInfo = New System.Windows.Forms.Label()
        Me.ofdFirmwareFile = New System.Windows.Forms.OpenFileDialog()
        Me.tabPagesMode = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBoxScenarioWhenPharmacyOpen = New System.Windows.Forms.GroupBox()
        Me.ButtonRemoveAllOpen = New System.Windows.Forms.Button()
        Me.ButtonRemoveOpen = New System.Windows.Forms.Button()
        Me.ButtonBottomOpen = New System.Windows.Forms.Button()
        Me.ButtonTopOpen = New System.Windows.Forms.Button()
        Me.ButtonDownOpen = New System.Windows.Forms.Button()
        Me.ButtonUpOpen = New System.Windows.Forms.Button()
        Me.ListViewScenarioOpen = New System.Windows.Forms.ListView()
        Me.ColumnHeaderSelectedAnimations = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderDuration = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CheckBoxPreviewScenarioOpen = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBoxScenarioWhenPharmacyClosed = New System.Windows.Forms.GroupBox()
        Me.ListViewScenarioClosed = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ButtonRemoveAllClosed = New System.Windows.Forms.Button()
        Me.ButtonRemoveClosed = New System.Windows.Forms.Button()
        Me.ButtonBottomClosed = New System.Windows.Forms.Button()
        Me.ButtonTopClosed = New System.Windows.Forms.Button()
        Me.ButtonDownClosed = New System.Windows.Forms.Button()
        Me.ButtonUpClosed = New System.Windows.Forms.Button()
        Me.CheckBoxPreviewScenarioClosed = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBoxScenarioWhenPharmacyOnDuty = New System.Windows.Forms.GroupBox()
        Me.ListViewScenarioOnDuty = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ButtonRemoveAllOnDuty = New System.Windows.Forms.Button()
        Me.ButtonRemoveOnDuty = New System.Windows.Forms.Button()
        Me.ButtonBottomOnDuty = New System.Windows.Forms.Button()
        Me.ButtonTopOnDuty = New System.Windows.Forms.Button()
        Me.ButtonDownOnDuty = New System.Windows.Forms.Button()
        Me.ButtonUpOnDuty = New System.Windows.Forms.Button()
        Me.CheckBoxPreviewScenarioOnDuty = New System.Windows.Forms.CheckBox()
        Me.ButtonUploadScenarioOpen = New System.Windows.Forms.Button()
        Me.NotifyIconLEDCross = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStripSystemTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemLEDCross = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemClosed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemOnDuty = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerPeriodicDeviceTest = New System.Windows.Forms.Timer(Me.components)
        Me.tmrFrameRate = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxAnimationPreview = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4_cross = New System.Windows.Forms.PictureBox()
        Me.PictureBox_text = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBoxAnimations.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDownDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPagesMode.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBoxScenarioWhenPharmacyOpen.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBoxScenarioWhenPharmacyClosed.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBoxScenarioWhenPharmacyOnDuty.SuspendLayout()
        Me.ContextMenuStripSystemTray.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxAnimationPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4_cross, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.CommunicationToolStripMenuItem, Me.AboutToolStripMenuItem, Me.ToolsToolStripMenuItemPharmacyOnDuty})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.CloseToolStripMenuItem, Me.ToolStripSeparator6, Me.ToolStripMenuItem1, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem1})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        resources.ApplyResources(Me.OpenToolStripMenuItem, "OpenToolStripMenuItem")
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        resources.ApplyResources(Me.CloseToolStripMenuItem, "CloseToolStripMenuItem")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        resources.ApplyResources(Me.ExitToolStripMenuItem1, "ExitToolStripMenuItem1")
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeviceToolStripMenuItem, Me.FirmwareUpdateToolStripMenuItem, Me.SetPasswordToolStripMenuItem, Me.SummerToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        resources.ApplyResources(Me.SettingsToolStripMenuItem, "SettingsToolStripMenuItem")
        '
        'DeviceToolStripMenuItem
        '
        Me.DeviceToolStripMenuItem.Name = "DeviceToolStripMenuItem"
        resources.ApplyResources(Me.DeviceToolStripMenuItem, "DeviceToolStripMenuItem")
        '
        'FirmwareUpdateToolStripMenuItem
        '
        Me.FirmwareUpdateToolStripMenuItem.Name = "FirmwareUpdateToolStripMenuItem"
        resources.ApplyResources(Me.FirmwareUpdateToolStripMenuItem, "FirmwareUpdateToolStripMenuItem")
        '
        'SetPasswordToolStripMenuItem
        '
        Me.SetPasswordToolStripMenuItem.Name = "SetPasswordToolStripMenuItem"
        resources.ApplyResources(Me.SetPasswordToolStripMenuItem, "SetPasswordToolStripMenuItem")
        '
        'SummerToolStripMenuItem
        '
        Me.SummerToolStripMenuItem.Checked = True
        Me.SummerToolStripMenuItem.CheckOnClick = True
        Me.SummerToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SummerToolStripMenuItem.Name = "SummerToolStripMenuItem"
        resources.ApplyResources(Me.SummerToolStripMenuItem, "SummerToolStripMenuItem")
        '
        'CommunicationToolStripMenuItem
        '
        Me.CommunicationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTimeDateToolStripMenuItem, Me.SetToolStripMenuItem, Me.ToolStripSeparator7, Me.ToolStripMenuItemResetDevice, Me.ToolStripSeparator3, Me.UploadScenarioToDeviceToolStripMenuItem, Me.ToolStripSeparator4, Me.SychnorizeAnimationLibraryToolStripMenuItem, Me.AddNewAnimationFileToolStripMenuItem, Me.RemoveAnimationFileToolStripMenuItem, Me.ToolStripSeparator8, Me.CheckSignalStrengthToolStripMenuItem})
        Me.CommunicationToolStripMenuItem.Name = "CommunicationToolStripMenuItem"
        resources.ApplyResources(Me.CommunicationToolStripMenuItem, "CommunicationToolStripMenuItem")
        '
        'SetTimeDateToolStripMenuItem
        '
        Me.SetTimeDateToolStripMenuItem.Name = "SetTimeDateToolStripMenuItem"
        resources.ApplyResources(Me.SetTimeDateToolStripMenuItem, "SetTimeDateToolStripMenuItem")
        '
        'SetToolStripMenuItem
        '
        Me.SetToolStripMenuItem.Name = "SetToolStripMenuItem"
        resources.ApplyResources(Me.SetToolStripMenuItem, "SetToolStripMenuItem")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'ToolStripMenuItemResetDevice
        '
        Me.ToolStripMenuItemResetDevice.Name = "ToolStripMenuItemResetDevice"
        resources.ApplyResources(Me.ToolStripMenuItemResetDevice, "ToolStripMenuItemResetDevice")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'UploadScenarioToDeviceToolStripMenuItem
        '
        Me.UploadScenarioToDeviceToolStripMenuItem.Name = "UploadScenarioToDeviceToolStripMenuItem"
        resources.ApplyResources(Me.UploadScenarioToDeviceToolStripMenuItem, "UploadScenarioToDeviceToolStripMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'SychnorizeAnimationLibraryToolStripMenuItem
        '
        Me.SychnorizeAnimationLibraryToolStripMenuItem.Name = "SychnorizeAnimationLibraryToolStripMenuItem"
        resources.ApplyResources(Me.SychnorizeAnimationLibraryToolStripMenuItem, "SychnorizeAnimationLibraryToolStripMenuItem")
        '
        'AddNewAnimationFileToolStripMenuItem
        '
        Me.AddNewAnimationFileToolStripMenuItem.Name = "AddNewAnimationFileToolStripMenuItem"
        resources.ApplyResources(Me.AddNewAnimationFileToolStripMenuItem, "AddNewAnimationFileToolStripMenuItem")
        '
        'RemoveAnimationFileToolStripMenuItem
        '
        Me.RemoveAnimationFileToolStripMenuItem.Name = "RemoveAnimationFileToolStripMenuItem"
        resources.ApplyResources(Me.RemoveAnimationFileToolStripMenuItem, "RemoveAnimationFileToolStripMenuItem")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'CheckSignalStrengthToolStripMenuItem
        '
        resources.ApplyResources(Me.CheckSignalStrengthToolStripMenuItem, "CheckSignalStrengthToolStripMenuItem")
        Me.CheckSignalStrengthToolStripMenuItem.Name = "CheckSignalStrengthToolStripMenuItem"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem1})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'AboutToolStripMenuItem1
        '
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        resources.ApplyResources(Me.AboutToolStripMenuItem1, "AboutToolStripMenuItem1")
        '
        'ToolsToolStripMenuItemPharmacyOnDuty
        '
        Me.ToolsToolStripMenuItemPharmacyOnDuty.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnimatorToolStripMenuItem, Me.PharmacyOnDutyToolStripMenuItem})
        Me.ToolsToolStripMenuItemPharmacyOnDuty.Name = "ToolsToolStripMenuItemPharmacyOnDuty"
        resources.ApplyResources(Me.ToolsToolStripMenuItemPharmacyOnDuty, "ToolsToolStripMenuItemPharmacyOnDuty")
        '
        'AnimatorToolStripMenuItem
        '
        resources.ApplyResources(Me.AnimatorToolStripMenuItem, "AnimatorToolStripMenuItem")
        Me.AnimatorToolStripMenuItem.Name = "AnimatorToolStripMenuItem"
        '
        'PharmacyOnDutyToolStripMenuItem
        '
        resources.ApplyResources(Me.PharmacyOnDutyToolStripMenuItem, "PharmacyOnDutyToolStripMenuItem")
        Me.PharmacyOnDutyToolStripMenuItem.Name = "PharmacyOnDutyToolStripMenuItem"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Maximum = 1000
        Me.ToolStripProgressBar1.Minimum = 1
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        resources.ApplyResources(Me.ToolStripProgressBar1, "ToolStripProgressBar1")
        Me.ToolStripProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ToolStripProgressBar1.Value = 1
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        '
        'GroupBoxAnimations
        '
        Me.GroupBoxAnimations.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBoxAnimations.Controls.Add(Me.btnCancel)
        Me.GroupBoxAnimations.Controls.Add(Me.ButtonAdd)
        Me.GroupBoxAnimations.Controls.Add(Me.CheckBoxPreviewEffect)
        Me.GroupBoxAnimations.Controls.Add(Me.GroupBox1)
        Me.GroupBoxAnimations.Controls.Add(Me.ComboBoxAnimationLibrary)
        Me.GroupBoxAnimations.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GroupBoxAnimations, "GroupBoxAnimations")
        Me.GroupBoxAnimations.ForeColor = System.Drawing.Color.White
        Me.GroupBoxAnimations.Name = "GroupBoxAnimations"
        Me.GroupBoxAnimations.TabStop = False
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.ForeColor = System.Drawing.Color.Blue
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ButtonAdd
        '
        resources.ApplyResources(Me.ButtonAdd, "ButtonAdd")
        Me.ButtonAdd.ForeColor = System.Drawing.Color.Blue
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.UseVisualStyleBackColor = True
        '
        'CheckBoxPreviewEffect
        '
        resources.ApplyResources(Me.CheckBoxPreviewEffect, "CheckBoxPreviewEffect")
        Me.CheckBoxPreviewEffect.Name = "CheckBoxPreviewEffect"
        Me.CheckBoxPreviewEffect.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.DarkGreen
        Me.GroupBox1.Controls.Add(Me.CheckBoxBlueFrame)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.CheckBoxFlashing)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnTemperature1)
        Me.GroupBox1.Controls.Add(Me.btnDate1)
        Me.GroupBox1.Controls.Add(Me.btnTime1)
        Me.GroupBox1.Controls.Add(Me.ComboBoxTemplate)
        Me.GroupBox1.Controls.Add(Me.lblTemplate)
        Me.GroupBox1.Controls.Add(Me.TextBoxLine2)
        Me.GroupBox1.Controls.Add(Me.TextBoxLine1)
        Me.GroupBox1.Controls.Add(Me.ComboBoxFont)
        Me.GroupBox1.Controls.Add(Me.lblFont)
        Me.GroupBox1.Controls.Add(Me.NumericUpDownDuration)
        Me.GroupBox1.Controls.Add(Me.lblDuration)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'CheckBoxBlueFrame
        '
        resources.ApplyResources(Me.CheckBoxBlueFrame, "CheckBoxBlueFrame")
        Me.CheckBoxBlueFrame.Checked = True
        Me.CheckBoxBlueFrame.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxBlueFrame.Name = "CheckBoxBlueFrame"
        Me.CheckBoxBlueFrame.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBoxFlashing
        '
        resources.ApplyResources(Me.CheckBoxFlashing, "CheckBoxFlashing")
        Me.CheckBoxFlashing.Name = "CheckBoxFlashing"
        Me.CheckBoxFlashing.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnTemperature1
        '
        resources.ApplyResources(Me.btnTemperature1, "btnTemperature1")
        Me.btnTemperature1.ImageList = Me.ImageList1
        Me.btnTemperature1.Name = "btnTemperature1"
        Me.btnTemperature1.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Clock.ico")
        Me.ImageList1.Images.SetKeyName(1, "Calendar Week.ico")
        Me.ImageList1.Images.SetKeyName(2, "Thermometer.ico")
        Me.ImageList1.Images.SetKeyName(3, "Calendar Month.ico")
        '
        'btnDate1
        '
        resources.ApplyResources(Me.btnDate1, "btnDate1")
        Me.btnDate1.ImageList = Me.ImageList1
        Me.btnDate1.Name = "btnDate1"
        Me.btnDate1.UseVisualStyleBackColor = True
        '
        'btnTime1
        '
        resources.ApplyResources(Me.btnTime1, "btnTime1")
        Me.btnTime1.ImageList = Me.ImageList1
        Me.btnTime1.Name = "btnTime1"
        Me.btnTime1.UseVisualStyleBackColor = True
        '
        'ComboBoxTemplate
        '
        Me.ComboBoxTemplate.FormattingEnabled = True
        Me.ComboBoxTemplate.Items.AddRange(New Object() {resources.GetString("ComboBoxTemplate.Items")})
        resources.ApplyResources(Me.ComboBoxTemplate, "ComboBoxTemplate")
        Me.ComboBoxTemplate.Name = "ComboBoxTemplate"
        '
        'lblTemplate
        '
        resources.ApplyResources(Me.lblTemplate, "lblTemplate")
        Me.lblTemplate.Name = "lblTemplate"
        '
        'TextBoxLine2
        '
        resources.ApplyResources(Me.TextBoxLine2, "TextBoxLine2")
        Me.TextBoxLine2.Name = "TextBoxLine2"
        '
        'TextBoxLine1
        '
        resources.ApplyResources(Me.TextBoxLine1, "TextBoxLine1")
        Me.TextBoxLine1.Name = "TextBoxLine1"
        '
        'ComboBoxFont
        '
        Me.ComboBoxFont.FormattingEnabled = True
        Me.ComboBoxFont.Items.AddRange(New Object() {resources.GetString("ComboBoxFont.Items"), resources.GetString("ComboBoxFont.Items1"), resources.GetString("ComboBoxFont.Items2")})
        resources.ApplyResources(Me.ComboBoxFont, "ComboBoxFont")
        Me.ComboBoxFont.Name = "ComboBoxFont"
        '
        'lblFont
        '
        resources.ApplyResources(Me.lblFont, "lblFont")
        Me.lblFont.Name = "lblFont"
        '
        'NumericUpDownDuration
        '
        resources.ApplyResources(Me.NumericUpDownDuration, "NumericUpDownDuration")
        Me.NumericUpDownDuration.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NumericUpDownDuration.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownDuration.Name = "NumericUpDownDuration"
        Me.NumericUpDownDuration.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblDuration
        '
        resources.ApplyResources(Me.lblDuration, "lblDuration")
        Me.lblDuration.Name = "lblDuration"
        '
        'ComboBoxAnimationLibrary
        '
        Me.ComboBoxAnimationLibrary.BackColor = System.Drawing.Color.White
        Me.ComboBoxAnimationLibrary.FormattingEnabled = True
        Me.ComboBoxAnimationLibrary.Items.AddRange(New Object() {resources.GetString("ComboBoxAnimationLibrary.Items")})
        resources.ApplyResources(Me.ComboBoxAnimationLibrary, "ComboBoxAnimationLibrary")
        Me.ComboBoxAnimationLibrary.Name = "ComboBoxAnimationLibrary"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TimerLoading
        '
        Me.TimerLoading.Interval = 500
        '
        'TmrPreview
        '
        Me.TmrPreview.Interval = 10
        '
        'lblDeviceInfo
        '
        Me.lblDeviceInfo.BackColor = System.Drawing.Color.DarkGreen
        resources.ApplyResources(Me.lblDeviceInfo, "lblDeviceInfo")
        Me.lblDeviceInfo.ForeColor = System.Drawing.Color.White
        Me.lblDeviceInfo.Name = "lblDeviceInfo"
        '
        'ofdFirmwareFile
        '
        Me.ofdFirmwareFile.DefaultExt = "cadf"
        Me.ofdFirmwareFile.FileName = "Open Animation File"
        resources.ApplyResources(Me.ofdFirmwareFile, "ofdFirmwareFile")
        '
        'tabPagesMode
        '
        resources.ApplyResources(Me.tabPagesMode, "tabPagesMode")
        Me.tabPagesMode.Controls.Add(Me.TabPage1)
        Me.tabPagesMode.Controls.Add(Me.TabPage2)
        Me.tabPagesMode.Controls.Add(Me.TabPage3)
        Me.tabPagesMode.Name = "tabPagesMode"
        Me.tabPagesMode.SelectedIndex = 0
        Me.tabPagesMode.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.DarkGreen
        Me.TabPage1.Controls.Add(Me.GroupBoxScenarioWhenPharmacyOpen)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBoxScenarioWhenPharmacyOpen
        '
        Me.GroupBoxScenarioWhenPharmacyOpen.Controls.Add(Me.ButtonRemoveAllOpen)
        Me.GroupBoxScenarioWhenPharmacyOpen.Controls.Add(Me.ButtonRemoveOpen)
        Me.GroupBoxScenarioWhenPharmacyOpen.Controls.Add(Me.ButtonBottomOpen)
        Me.GroupBoxScenarioWhenPharmacyOpen.Controls.Add(Me.ButtonTopOpen)
        Me.GroupBoxScenarioWhenPharmacyOpen.Controls.Add(Me.ButtonDownOpen)
        Me.GroupBoxScenarioWhenPharmacyOpen.Controls.Add(Me.ButtonUpOpen)
        Me.GroupBoxScenarioWhenPharmacyOpen.Controls.Add(Me.ListViewScenarioOpen)
        Me.GroupBoxScenarioWhenPharmacyOpen.Controls.Add(Me.CheckBoxPreviewScenarioOpen)
        resources.ApplyResources(Me.GroupBoxScenarioWhenPharmacyOpen, "GroupBoxScenarioWhenPharmacyOpen")
        Me.GroupBoxScenarioWhenPharmacyOpen.ForeColor = System.Drawing.Color.White
        Me.GroupBoxScenarioWhenPharmacyOpen.Name = "GroupBoxScenarioWhenPharmacyOpen"
        Me.GroupBoxScenarioWhenPharmacyOpen.TabStop = False
        '
        'ButtonRemoveAllOpen
        '
        resources.ApplyResources(Me.ButtonRemoveAllOpen, "ButtonRemoveAllOpen")
        Me.ButtonRemoveAllOpen.ForeColor = System.Drawing.Color.Black
        Me.ButtonRemoveAllOpen.Name = "ButtonRemoveAllOpen"
        Me.ButtonRemoveAllOpen.UseVisualStyleBackColor = True
        '
        'ButtonRemoveOpen
        '
        resources.ApplyResources(Me.ButtonRemoveOpen, "ButtonRemoveOpen")
        Me.ButtonRemoveOpen.ForeColor = System.Drawing.Color.Black
        Me.ButtonRemoveOpen.Name = "ButtonRemoveOpen"
        Me.ButtonRemoveOpen.UseVisualStyleBackColor = True
        '
        'ButtonBottomOpen
        '
        resources.ApplyResources(Me.ButtonBottomOpen, "ButtonBottomOpen")
        Me.ButtonBottomOpen.ForeColor = System.Drawing.Color.Black
        Me.ButtonBottomOpen.Name = "ButtonBottomOpen"
        Me.ButtonBottomOpen.UseVisualStyleBackColor = True
        '
        'ButtonTopOpen
        '
        resources.ApplyResources(Me.ButtonTopOpen, "ButtonTopOpen")
        Me.ButtonTopOpen.ForeColor = System.Drawing.Color.Black
        Me.ButtonTopOpen.Name = "ButtonTopOpen"
        Me.ButtonTopOpen.UseVisualStyleBackColor = True
        '
        'ButtonDownOpen
        '
        resources.ApplyResources(Me.ButtonDownOpen, "ButtonDownOpen")
        Me.ButtonDownOpen.ForeColor = System.Drawing.Color.Black
        Me.ButtonDownOpen.Name = "ButtonDownOpen"
        Me.ButtonDownOpen.UseVisualStyleBackColor = True
        '
        'ButtonUpOpen
        '
        resources.ApplyResources(Me.ButtonUpOpen, "ButtonUpOpen")
        Me.ButtonUpOpen.ForeColor = System.Drawing.Color.Black
        Me.ButtonUpOpen.Name = "ButtonUpOpen"
        Me.ButtonUpOpen.UseVisualStyleBackColor = True
        '
        'ListViewScenarioOpen
        '
        resources.ApplyResources(Me.ListViewScenarioOpen, "ListViewScenarioOpen")
        Me.ListViewScenarioOpen.BackColor = System.Drawing.Color.White
        Me.ListViewScenarioOpen.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderSelectedAnimations, Me.ColumnHeaderDuration})
        Me.ListViewScenarioOpen.FullRowSelect = True
        Me.ListViewScenarioOpen.GridLines = True
        Me.ListViewScenarioOpen.Name = "ListViewScenarioOpen"
        Me.ListViewScenarioOpen.UseCompatibleStateImageBehavior = False
        Me.ListViewScenarioOpen.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderSelectedAnimations
        '
        resources.ApplyResources(Me.ColumnHeaderSelectedAnimations, "ColumnHeaderSelectedAnimations")
        '
        'ColumnHeaderDuration
        '
        resources.ApplyResources(Me.ColumnHeaderDuration, "ColumnHeaderDuration")
        '
        'CheckBoxPreviewScenarioOpen
        '
        resources.ApplyResources(Me.CheckBoxPreviewScenarioOpen, "CheckBoxPreviewScenarioOpen")
        Me.CheckBoxPreviewScenarioOpen.Name = "CheckBoxPreviewScenarioOpen"
        Me.CheckBoxPreviewScenarioOpen.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.DarkGreen
        Me.TabPage2.Controls.Add(Me.GroupBoxScenarioWhenPharmacyClosed)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBoxScenarioWhenPharmacyClosed
        '
        Me.GroupBoxScenarioWhenPharmacyClosed.Controls.Add(Me.ListViewScenarioClosed)
        Me.GroupBoxScenarioWhenPharmacyClosed.Controls.Add(Me.ButtonRemoveAllClosed)
        Me.GroupBoxScenarioWhenPharmacyClosed.Controls.Add(Me.ButtonRemoveClosed)
        Me.GroupBoxScenarioWhenPharmacyClosed.Controls.Add(Me.ButtonBottomClosed)
        Me.GroupBoxScenarioWhenPharmacyClosed.Controls.Add(Me.ButtonTopClosed)
        Me.GroupBoxScenarioWhenPharmacyClosed.Controls.Add(Me.ButtonDownClosed)
        Me.GroupBoxScenarioWhenPharmacyClosed.Controls.Add(Me.ButtonUpClosed)
        Me.GroupBoxScenarioWhenPharmacyClosed.Controls.Add(Me.CheckBoxPreviewScenarioClosed)
        resources.ApplyResources(Me.GroupBoxScenarioWhenPharmacyClosed, "GroupBoxScenarioWhenPharmacyClosed")
        Me.GroupBoxScenarioWhenPharmacyClosed.ForeColor = System.Drawing.Color.White
        Me.GroupBoxScenarioWhenPharmacyClosed.Name = "GroupBoxScenarioWhenPharmacyClosed"
        Me.GroupBoxScenarioWhenPharmacyClosed.TabStop = False
        '
        'ListViewScenarioClosed
        '
        resources.ApplyResources(Me.ListViewScenarioClosed, "ListViewScenarioClosed")
        Me.ListViewScenarioClosed.BackColor = System.Drawing.Color.White
        Me.ListViewScenarioClosed.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListViewScenarioClosed.FullRowSelect = True
        Me.ListViewScenarioClosed.GridLines = True
        Me.ListViewScenarioClosed.Name = "ListViewScenarioClosed"
        Me.ListViewScenarioClosed.UseCompatibleStateImageBehavior = False
        Me.ListViewScenarioClosed.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ButtonRemoveAllClosed
        '
        resources.ApplyResources(Me.ButtonRemoveAllClosed, "ButtonRemoveAllClosed")
        Me.ButtonRemoveAllClosed.ForeColor = System.Drawing.Color.Black
        Me.ButtonRemoveAllClosed.Name = "ButtonRemoveAllClosed"
        Me.ButtonRemoveAllClosed.UseVisualStyleBackColor = True
        '
        'ButtonRemoveClosed
        '
        resources.ApplyResources(Me.ButtonRemoveClosed, "ButtonRemoveClosed")
        Me.ButtonRemoveClosed.ForeColor = System.Drawing.Color.Black
        Me.ButtonRemoveClosed.Name = "ButtonRemoveClosed"
        Me.ButtonRemoveClosed.UseVisualStyleBackColor = True
        '
        'ButtonBottomClosed
        '
        resources.ApplyResources(Me.ButtonBottomClosed, "ButtonBottomClosed")
        Me.ButtonBottomClosed.ForeColor = System.Drawing.Color.Black
        Me.ButtonBottomClosed.Name = "ButtonBottomClosed"
        Me.ButtonBottomClosed.UseVisualStyleBackColor = True
        '
        'ButtonTopClosed
        '
        resources.ApplyResources(Me.ButtonTopClosed, "ButtonTopClosed")
        Me.ButtonTopClosed.ForeColor = System.Drawing.Color.Black
        Me.ButtonTopClosed.Name = "ButtonTopClosed"
        Me.ButtonTopClosed.UseVisualStyleBackColor = True
        '
        'ButtonDownClosed
        '
        resources.ApplyResources(Me.ButtonDownClosed, "ButtonDownClosed")
        Me.ButtonDownClosed.ForeColor = System.Drawing.Color.Black
        Me.ButtonDownClosed.Name = "ButtonDownClosed"
        Me.ButtonDownClosed.UseVisualStyleBackColor = True
        '
        'ButtonUpClosed
        '
        resources.ApplyResources(Me.ButtonUpClosed, "ButtonUpClosed")
        Me.ButtonUpClosed.ForeColor = System.Drawing.Color.Black
        Me.ButtonUpClosed.Name = "ButtonUpClosed"
        Me.ButtonUpClosed.UseVisualStyleBackColor = True
        '
        'CheckBoxPreviewScenarioClosed
        '
        resources.ApplyResources(Me.CheckBoxPreviewScenarioClosed, "CheckBoxPreviewScenarioClosed")
        Me.CheckBoxPreviewScenarioClosed.Name = "CheckBoxPreviewScenarioClosed"
        Me.CheckBoxPreviewScenarioClosed.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.DarkGreen
        Me.TabPage3.Controls.Add(Me.GroupBoxScenarioWhenPharmacyOnDuty)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBoxScenarioWhenPharmacyOnDuty
        '
        Me.GroupBoxScenarioWhenPharmacyOnDuty.Controls.Add(Me.ListViewScenarioOnDuty)
        Me.GroupBoxScenarioWhenPharmacyOnDuty.Controls.Add(Me.ButtonRemoveAllOnDuty)
        Me.GroupBoxScenarioWhenPharmacyOnDuty.Controls.Add(Me.ButtonRemoveOnDuty)
        Me.GroupBoxScenarioWhenPharmacyOnDuty.Controls.Add(Me.ButtonBottomOnDuty)
        Me.GroupBoxScenarioWhenPharmacyOnDuty.Controls.Add(Me.ButtonTopOnDuty)
        Me.GroupBoxScenarioWhenPharmacyOnDuty.Controls.Add(Me.ButtonDownOnDuty)
        Me.GroupBoxScenarioWhenPharmacyOnDuty.Controls.Add(Me.ButtonUpOnDuty)
        Me.GroupBoxScenarioWhenPharmacyOnDuty.Controls.Add(Me.CheckBoxPreviewScenarioOnDuty)
        resources.ApplyResources(Me.GroupBoxScenarioWhenPharmacyOnDuty, "GroupBoxScenarioWhenPharmacyOnDuty")
        Me.GroupBoxScenarioWhenPharmacyOnDuty.ForeColor = System.Drawing.Color.White
        Me.GroupBoxScenarioWhenPharmacyOnDuty.Name = "GroupBoxScenarioWhenPharmacyOnDuty"
        Me.GroupBoxScenarioWhenPharmacyOnDuty.TabStop = False
        '
        'ListViewScenarioOnDuty
        '
        resources.ApplyResources(Me.ListViewScenarioOnDuty, "ListViewScenarioOnDuty")
        Me.ListViewScenarioOnDuty.BackColor = System.Drawing.Color.White
        Me.ListViewScenarioOnDuty.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListViewScenarioOnDuty.FullRowSelect = True
        Me.ListViewScenarioOnDuty.GridLines = True
        Me.ListViewScenarioOnDuty.Name = "ListViewScenarioOnDuty"
        Me.ListViewScenarioOnDuty.UseCompatibleStateImageBehavior = False
        Me.ListViewScenarioOnDuty.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ButtonRemoveAllOnDuty
        '
        resources.ApplyResources(Me.ButtonRemoveAllOnDuty, "ButtonRemoveAllOnDuty")
        Me.ButtonRemoveAllOnDuty.ForeColor = System.Drawing.Color.Black
        Me.ButtonRemoveAllOnDuty.Name = "ButtonRemoveAllOnDuty"
        Me.ButtonRemoveAllOnDuty.UseVisualStyleBackColor = True
        '
        'ButtonRemoveOnDuty
        '
        resources.ApplyResources(Me.ButtonRemoveOnDuty, "ButtonRemoveOnDuty")
        Me.ButtonRemoveOnDuty.ForeColor = System.Drawing.Color.Black
        Me.ButtonRemoveOnDuty.Name = "ButtonRemoveOnDuty"
        Me.ButtonRemoveOnDuty.UseVisualStyleBackColor = True
        '
        'ButtonBottomOnDuty
        '
        resources.ApplyResources(Me.ButtonBottomOnDuty, "ButtonBottomOnDuty")
        Me.ButtonBottomOnDuty.ForeColor = System.Drawing.Color.Black
        Me.ButtonBottomOnDuty.Name = "ButtonBottomOnDuty"
        Me.ButtonBottomOnDuty.UseVisualStyleBackColor = True
        '
        'ButtonTopOnDuty
        '
        resources.ApplyResources(Me.ButtonTopOnDuty, "ButtonTopOnDuty")
        Me.ButtonTopOnDuty.ForeColor = System.Drawing.Color.Black
        Me.ButtonTopOnDuty.Name = "ButtonTopOnDuty"
        Me.ButtonTopOnDuty.UseVisualStyleBackColor = True
        '
        'ButtonDownOnDuty
        '
        resources.ApplyResources(Me.ButtonDownOnDuty, "ButtonDownOnDuty")
        Me.ButtonDownOnDuty.ForeColor = System.Drawing.Color.Black
        Me.ButtonDownOnDuty.Name = "ButtonDownOnDuty"
        Me.ButtonDownOnDuty.UseVisualStyleBackColor = True
        '
        'ButtonUpOnDuty
        '
        resources.ApplyResources(Me.ButtonUpOnDuty, "ButtonUpOnDuty")
        Me.ButtonUpOnDuty.ForeColor = System.Drawing.Color.Black
        Me.ButtonUpOnDuty.Name = "ButtonUpOnDuty"
        Me.ButtonUpOnDuty.UseVisualStyleBackColor = True
        '
        'CheckBoxPreviewScenarioOnDuty
        '
        resources.ApplyResources(Me.CheckBoxPreviewScenarioOnDuty, "CheckBoxPreviewScenarioOnDuty")
        Me.CheckBoxPreviewScenarioOnDuty.Name = "CheckBoxPreviewScenarioOnDuty"
        Me.CheckBoxPreviewScenarioOnDuty.UseVisualStyleBackColor = True
        '
        'ButtonUploadScenarioOpen
        '
        resources.ApplyResources(Me.ButtonUploadScenarioOpen, "ButtonUploadScenarioOpen")
        Me.ButtonUploadScenarioOpen.ForeColor = System.Drawing.Color.Blue
        Me.ButtonUploadScenarioOpen.Name = "ButtonUploadScenarioOpen"
        Me.ButtonUploadScenarioOpen.UseVisualStyleBackColor = True
        '
        'NotifyIconLEDCross
        '
        Me.NotifyIconLEDCross.ContextMenuStrip = Me.ContextMenuStripSystemTray
        resources.ApplyResources(Me.NotifyIconLEDCross, "NotifyIconLEDCross")
        '
        'ContextMenuStripSystemTray
        '
        Me.ContextMenuStripSystemTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemLEDCross, Me.ToolStripSeparator2, Me.ToolStripMenuItemOpen, Me.ToolStripMenuItemClosed, Me.ToolStripMenuItemOnDuty, Me.ToolStripMenuItemAuto, Me.ToolStripSeparator5, Me.ToolStripMenuItemExit})
        Me.ContextMenuStripSystemTray.Name = "ContextMenuStripSystemTray"
        resources.ApplyResources(Me.ContextMenuStripSystemTray, "ContextMenuStripSystemTray")
        '
        'ToolStripMenuItemLEDCross
        '
        resources.ApplyResources(Me.ToolStripMenuItemLEDCross, "ToolStripMenuItemLEDCross")
        Me.ToolStripMenuItemLEDCross.Name = "ToolStripMenuItemLEDCross"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ToolStripMenuItemOpen
        '
        Me.ToolStripMenuItemOpen.CheckOnClick = True
        resources.ApplyResources(Me.ToolStripMenuItemOpen, "ToolStripMenuItemOpen")
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        '
        'ToolStripMenuItemClosed
        '
        Me.ToolStripMenuItemClosed.CheckOnClick = True
        resources.ApplyResources(Me.ToolStripMenuItemClosed, "ToolStripMenuItemClosed")
        Me.ToolStripMenuItemClosed.Name = "ToolStripMenuItemClosed"
        '
        'ToolStripMenuItemOnDuty
        '
        Me.ToolStripMenuItemOnDuty.CheckOnClick = True
        resources.ApplyResources(Me.ToolStripMenuItemOnDuty, "ToolStripMenuItemOnDuty")
        Me.ToolStripMenuItemOnDuty.Name = "ToolStripMenuItemOnDuty"
        '
        'ToolStripMenuItemAuto
        '
        Me.ToolStripMenuItemAuto.CheckOnClick = True
        resources.ApplyResources(Me.ToolStripMenuItemAuto, "ToolStripMenuItemAuto")
        Me.ToolStripMenuItemAuto.Name = "ToolStripMenuItemAuto"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ToolStripMenuItemExit
        '
        Me.ToolStripMenuItemExit.Name = "ToolStripMenuItemExit"
        resources.ApplyResources(Me.ToolStripMenuItemExit, "ToolStripMenuItemExit")
        '
        'TimerPeriodicDeviceTest
        '
        Me.TimerPeriodicDeviceTest.Interval = 10000
        '
        'PictureBox5
        '
        resources.ApplyResources(Me.PictureBox5, "PictureBox5")
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabStop = False
        '
        'PictureBoxAnimationPreview
        '
        resources.ApplyResources(Me.PictureBoxAnimationPreview, "PictureBoxAnimationPreview")
        Me.PictureBoxAnimationPreview.InitialImage = Nothing
        Me.PictureBoxAnimationPreview.Name = "PictureBoxAnimationPreview"
        Me.PictureBoxAnimationPreview.TabStop = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        '
        'PictureBox4_cross
        '
        resources.ApplyResources(Me.PictureBox4_cross, "PictureBox4_cross")
        Me.PictureBox4_cross.Name = "PictureBox4_cross"
        Me.PictureBox4_cross.TabStop = False
        '
        'PictureBox_text
        '
        Me.PictureBox_text.BackgroundImage = My.Resources.Resources.SimCross_V2__TEXT
        resources.ApplyResources(Me.PictureBox_text, "PictureBox_text")
        Me.PictureBox_text.InitialImage = My.Resources.Resources.SimCross_V2__TEXT_noFrame
        Me.PictureBox_text.Name = "PictureBox_text"
        Me.PictureBox_text.TabStop = False
        '
        'PictureBox6
        '
        resources.ApplyResources(Me.PictureBox6, "PictureBox6")
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.TabStop = False
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGreen
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.ButtonUploadScenarioOpen)
        Me.Controls.Add(Me.GroupBoxAnimations)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tabPagesMode)
        Me.Controls.Add(Me.lblDeviceInfo)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox4_cross)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBoxAnimationPreview)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox_text)
        Me.Controls.Add(Me.PictureBox1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBoxAnimations.ResumeLayout(False)
        Me.GroupBoxAnimations.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDownDuration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPagesMode.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBoxScenarioWhenPharmacyOpen.ResumeLayout(False)
        Me.GroupBoxScenarioWhenPharmacyOpen.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBoxScenarioWhenPharmacyClosed.ResumeLayout(False)
        Me.GroupBoxScenarioWhenPharmacyClosed.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBoxScenarioWhenPharmacyOnDuty.ResumeLayout(False)
        Me.GroupBoxScenarioWhenPharmacyOnDuty.PerformLayout()
        Me.ContextMenuStripSystemTray.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxAnimationPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4_cross, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
