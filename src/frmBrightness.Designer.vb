<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBrightness
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBrightness))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TrackBarManualBrightnessLevel = New System.Windows.Forms.TrackBar
        Me.RadioButtonManual = New System.Windows.Forms.RadioButton
        Me.RadioButtonAutomatic = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TrackBarAutoMaxLevel = New System.Windows.Forms.TrackBar
        Me.TrackBarAutoMinLevel = New System.Windows.Forms.TrackBar
        Me.btnSetBrightness = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.ComboBoxSelectDevice = New System.Windows.Forms.ComboBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.TrackBarManualBrightnessLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.TrackBarAutoMaxLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarAutoMinLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.TrackBarManualBrightnessLevel)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TrackBarManualBrightnessLevel
        '
        Me.TrackBarManualBrightnessLevel.AccessibleDescription = Nothing
        Me.TrackBarManualBrightnessLevel.AccessibleName = Nothing
        resources.ApplyResources(Me.TrackBarManualBrightnessLevel, "TrackBarManualBrightnessLevel")
        Me.TrackBarManualBrightnessLevel.BackgroundImage = Nothing
        Me.TrackBarManualBrightnessLevel.Font = Nothing
        Me.TrackBarManualBrightnessLevel.LargeChange = 3
        Me.TrackBarManualBrightnessLevel.Maximum = 16
        Me.TrackBarManualBrightnessLevel.Minimum = 1
        Me.TrackBarManualBrightnessLevel.Name = "TrackBarManualBrightnessLevel"
        Me.TrackBarManualBrightnessLevel.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TrackBarManualBrightnessLevel.Value = 1
        '
        'RadioButtonManual
        '
        Me.RadioButtonManual.AccessibleDescription = Nothing
        Me.RadioButtonManual.AccessibleName = Nothing
        resources.ApplyResources(Me.RadioButtonManual, "RadioButtonManual")
        Me.RadioButtonManual.BackgroundImage = Nothing
        Me.RadioButtonManual.Font = Nothing
        Me.RadioButtonManual.ForeColor = System.Drawing.Color.White
        Me.RadioButtonManual.Name = "RadioButtonManual"
        Me.RadioButtonManual.UseVisualStyleBackColor = True
        '
        'RadioButtonAutomatic
        '
        Me.RadioButtonAutomatic.AccessibleDescription = Nothing
        Me.RadioButtonAutomatic.AccessibleName = Nothing
        resources.ApplyResources(Me.RadioButtonAutomatic, "RadioButtonAutomatic")
        Me.RadioButtonAutomatic.BackgroundImage = Nothing
        Me.RadioButtonAutomatic.Font = Nothing
        Me.RadioButtonAutomatic.ForeColor = System.Drawing.Color.White
        Me.RadioButtonAutomatic.Name = "RadioButtonAutomatic"
        Me.RadioButtonAutomatic.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleDescription = Nothing
        Me.GroupBox2.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.BackgroundImage = Nothing
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TrackBarAutoMaxLevel)
        Me.GroupBox2.Controls.Add(Me.TrackBarAutoMinLevel)
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'TrackBarAutoMaxLevel
        '
        Me.TrackBarAutoMaxLevel.AccessibleDescription = Nothing
        Me.TrackBarAutoMaxLevel.AccessibleName = Nothing
        resources.ApplyResources(Me.TrackBarAutoMaxLevel, "TrackBarAutoMaxLevel")
        Me.TrackBarAutoMaxLevel.BackgroundImage = Nothing
        Me.TrackBarAutoMaxLevel.Font = Nothing
        Me.TrackBarAutoMaxLevel.LargeChange = 3
        Me.TrackBarAutoMaxLevel.Maximum = 16
        Me.TrackBarAutoMaxLevel.Minimum = 1
        Me.TrackBarAutoMaxLevel.Name = "TrackBarAutoMaxLevel"
        Me.TrackBarAutoMaxLevel.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.TrackBarAutoMaxLevel.Value = 16
        '
        'TrackBarAutoMinLevel
        '
        Me.TrackBarAutoMinLevel.AccessibleDescription = Nothing
        Me.TrackBarAutoMinLevel.AccessibleName = Nothing
        resources.ApplyResources(Me.TrackBarAutoMinLevel, "TrackBarAutoMinLevel")
        Me.TrackBarAutoMinLevel.BackgroundImage = Nothing
        Me.TrackBarAutoMinLevel.Font = Nothing
        Me.TrackBarAutoMinLevel.LargeChange = 3
        Me.TrackBarAutoMinLevel.Maximum = 16
        Me.TrackBarAutoMinLevel.Minimum = 1
        Me.TrackBarAutoMinLevel.Name = "TrackBarAutoMinLevel"
        Me.TrackBarAutoMinLevel.Value = 1
        '
        'btnSetBrightness
        '
        Me.btnSetBrightness.AccessibleDescription = Nothing
        Me.btnSetBrightness.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSetBrightness, "btnSetBrightness")
        Me.btnSetBrightness.BackColor = System.Drawing.Color.Green
        Me.btnSetBrightness.BackgroundImage = Nothing
        Me.btnSetBrightness.ForeColor = System.Drawing.Color.White
        Me.btnSetBrightness.Name = "btnSetBrightness"
        Me.btnSetBrightness.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.AccessibleDescription = Nothing
        Me.btnClose.AccessibleName = Nothing
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.BackgroundImage = Nothing
        Me.btnClose.Font = Nothing
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Name = "Label3"
        '
        'btnRefresh
        '
        Me.btnRefresh.AccessibleDescription = Nothing
        Me.btnRefresh.AccessibleName = Nothing
        resources.ApplyResources(Me.btnRefresh, "btnRefresh")
        Me.btnRefresh.BackColor = System.Drawing.Color.Green
        Me.btnRefresh.BackgroundImage = Nothing
        Me.btnRefresh.ForeColor = System.Drawing.Color.White
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'ComboBoxSelectDevice
        '
        Me.ComboBoxSelectDevice.AccessibleDescription = Nothing
        Me.ComboBoxSelectDevice.AccessibleName = Nothing
        resources.ApplyResources(Me.ComboBoxSelectDevice, "ComboBoxSelectDevice")
        Me.ComboBoxSelectDevice.BackgroundImage = Nothing
        Me.ComboBoxSelectDevice.Font = Nothing
        Me.ComboBoxSelectDevice.FormattingEnabled = True
        Me.ComboBoxSelectDevice.Items.AddRange(New Object() {resources.GetString("ComboBoxSelectDevice.Items"), resources.GetString("ComboBoxSelectDevice.Items1"), resources.GetString("ComboBoxSelectDevice.Items2"), resources.GetString("ComboBoxSelectDevice.Items3"), resources.GetString("ComboBoxSelectDevice.Items4"), resources.GetString("ComboBoxSelectDevice.Items5"), resources.GetString("ComboBoxSelectDevice.Items6"), resources.GetString("ComboBoxSelectDevice.Items7"), resources.GetString("ComboBoxSelectDevice.Items8")})
        Me.ComboBoxSelectDevice.Name = "ComboBoxSelectDevice"
        '
        'frmBrightness
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGreen
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.ComboBoxSelectDevice)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSetBrightness)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.RadioButtonAutomatic)
        Me.Controls.Add(Me.RadioButtonManual)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBrightness"
        Me.Opacity = 0.95
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TrackBarManualBrightnessLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.TrackBarAutoMaxLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarAutoMinLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonManual As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents TrackBarManualBrightnessLevel As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TrackBarAutoMaxLevel As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarAutoMinLevel As System.Windows.Forms.TrackBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSetBrightness As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents ComboBoxSelectDevice As System.Windows.Forms.ComboBox
End Class
