Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary 'For serialization
Imports System.Threading


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The check skips cleanup when called from the finalizer (disposing False) and when the
        ' form holds no components that need disposing, so components can be Nothing here.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on both paths, whether or not components was disposed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CheckSignalStrengthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxFlashing As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmrFrameRate As System.Windows.Forms.Timer
    Friend WithEvents SummerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox4_cross As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_text As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBoxBlueFrame As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Public, so other forms can set the animation to preview directly. A Nothing value must be
    ''' expected wherever it is read.
    ''' </summary>
    Public animationFileToPreview As clsAnimationFile 'Object to preview at PictureBoxAnimationPreview
    Public animationFileToPreview_small As clsAnimationFile

    ''' <summary>
    ''' Frame index for the single-animation preview. It starts at 0 with the form.
    ''' </summary>
    Dim iiPreviewer As Integer 'Index that go across the frames of the animations previewed in Preview Animation GroupBox
    Dim iiPreviewerScenario As Integer 'Index that go across the animations in  scenario previewed in Preview scenario GroupBox
    ''' <summary>
    ''' Sum of the durations of all animations in the previewed scenario, used to know when the
    ''' scenario cycle ends. For example, entries of 5, 10 and 3 give 18.
    ''' </summary>
    Dim iiPreviewerScenarioCycleTime As Integer 'keeps the total duration of the animations in scenario previewed in Preview scenario GroupBox

    ''' <summary>
    ''' These bitmaps are Shared, so every frmMain instance uses the same four objects. The Dispose
    ''' above releases only components, so closing the form does not free them.
    ''' </summary>
    Public Shared GenCross As System.Drawing.Bitmap
    Public Shared GenCross_1LineBIG As System.Drawing.Bitmap
    Public Shared GenCross_1LineTail As System.Drawing.Bitmap
    Public Shared GenCross_2Lines As System.Drawing.Bitmap

    ''' <summary>
    ''' Disposing the form does not close this stream, so whoever opens it has to close it.
    ''' </summary>
    Dim myFileStream As Stream  'for serialization

End Class
