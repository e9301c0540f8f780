<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSignalStrength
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSignalStrength))
        Me.btnStartTesting = New System.Windows.Forms.Button()
        Me.btnStopTesting = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblSignalEstimation = New System.Windows.Forms.Label()
        Me.lblTransmitionStrength = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.TimerSignalStrength = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBoxSelectDevice = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStartTesting
        '
        Me.btnStartTesting.AccessibleDescription = Nothing
        Me.btnStartTesting.AccessibleName = Nothing
        resources.ApplyResources(Me.btnStartTesting, "btnStartTesting")
        Me.btnStartTesting.BackgroundImage = Nothing
        Me.btnStartTesting.Font = Nothing
        Me.btnStartTesting.Name = "btnStartTesting"
        Me.btnStartTesting.UseVisualStyleBackColor = True
        '
        'btnStopTesting
        '
        Me.btnStopTesting.AccessibleDescription = Nothing
        Me.btnStopTesting.AccessibleName = Nothing
        resources.ApplyResources(Me.btnStopTesting, "btnStopTesting")
        Me.btnStopTesting.BackgroundImage = Nothing
        Me.btnStopTesting.Font = Nothing
        Me.btnStopTesting.Name = "btnStopTesting"
        Me.btnStopTesting.UseVisualStyleBackColor = True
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
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.lblSignalEstimation)
        Me.GroupBox1.Controls.Add(Me.lblTransmitionStrength)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Font = Nothing
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'lblSignalEstimation
        '
        Me.lblSignalEstimation.AccessibleDescription = Nothing
        Me.lblSignalEstimation.AccessibleName = Nothing
        resources.ApplyResources(Me.lblSignalEstimation, "lblSignalEstimation")
        Me.lblSignalEstimation.BackColor = System.Drawing.Color.DarkGreen
        Me.lblSignalEstimation.ForeColor = System.Drawing.Color.Red
        Me.lblSignalEstimation.Name = "lblSignalEstimation"
        '
        'lblTransmitionStrength
        '
        Me.lblTransmitionStrength.AccessibleDescription = Nothing
        Me.lblTransmitionStrength.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTransmitionStrength, "lblTransmitionStrength")
        Me.lblTransmitionStrength.Name = "lblTransmitionStrength"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.AccessibleDescription = Nothing
        Me.ProgressBar1.AccessibleName = Nothing
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.BackgroundImage = Nothing
        Me.ProgressBar1.Font = Nothing
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'TimerSignalStrength
        '
        Me.TimerSignalStrength.Interval = 10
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
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Name = "Label3"
        '
        'ProgressBar2
        '
        Me.ProgressBar2.AccessibleDescription = Nothing
        Me.ProgressBar2.AccessibleName = Nothing
        resources.ApplyResources(Me.ProgressBar2, "ProgressBar2")
        Me.ProgressBar2.BackColor = System.Drawing.Color.DarkRed
        Me.ProgressBar2.BackgroundImage = Nothing
        Me.ProgressBar2.Font = Nothing
        Me.ProgressBar2.ForeColor = System.Drawing.Color.DarkRed
        Me.ProgressBar2.Maximum = 10
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'frmSignalStrength
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGreen
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.ComboBoxSelectDevice)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnStopTesting)
        Me.Controls.Add(Me.btnStartTesting)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = Nothing
        Me.Name = "frmSignalStrength"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnStartTesting As System.Windows.Forms.Button
    Friend WithEvents btnStopTesting As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTransmitionStrength As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblSignalEstimation As System.Windows.Forms.Label
    Friend WithEvents TimerSignalStrength As System.Windows.Forms.Timer
    Friend WithEvents ComboBoxSelectDevice As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
End Class
