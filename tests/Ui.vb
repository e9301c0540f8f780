Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

''' <summary>
''' Runs the tests of the window as the program runs: each in a child process of this assembly, in
''' its own folder, where the program finds its files (Application.StartupPath) and COM1. Starts
''' the sign stand-in, closes the message boxes the program shows (keeping their texts) and acts on
''' a dialog when it opens.
''' </summary>
Public Class Ui

    Public Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public Shared Messages As New List(Of String)
    Private Shared inChild As Boolean = False
    Private Shared pending As New List(Of KeyValuePair(Of Func(Of Boolean), Action))
    Private Shared WithEvents watch As Timer
    Private Shared invoker As Control
    Private Shared failure As Exception
    Private Shared answered As New List(Of Form)

    ''' <summary>
    ''' The child process: runs one test on a fresh program state; exit code 1 on failure.
    ''' </summary>
    <STAThread>
    Public Shared Function Main(ByVal args() As String) As Integer
        inChild = True
        Environment.CurrentDirectory = Folder
        ' Mono's Settings.Reset keeps the saved values, so each default is set by hand.
        For Each setting As System.Configuration.SettingsProperty In LEDCross.My.Settings.Properties
            LEDCross.My.Settings(setting.Name) = ComponentModel.TypeDescriptor.GetConverter(setting.PropertyType).ConvertFromInvariantString(CStr(setting.DefaultValue))
        Next
        File.Delete(Path.Combine(Folder, "loader.tmp"))
        ' The library as it ships, whatever an earlier test added or removed.
        Directory.Delete(Path.Combine(Folder, "Animations"), True)
        Directory.CreateDirectory(Path.Combine(Folder, "Animations"))
        For Each shipped As String In Directory.GetFiles(Path.Combine(Folder, "..", "..", "..", "..", "src", "Animations"))
            File.Copy(shipped, Path.Combine(Folder, "Animations", Path.GetFileName(shipped)))
        Next
        Dim type As Type = GetType(Ui).Assembly.GetType(args(0))
        Dim result As Integer = 0
        Try
            type.GetMethod(args(1)).Invoke(Activator.CreateInstance(type), Nothing)
            If failure IsNot Nothing Then Throw New TargetInvocationException(failure)
        Catch ex As TargetInvocationException
            File.WriteAllText(Path.Combine(Folder, "failure.txt"), ex.InnerException.ToString())
            result = 1
        End Try
        StopSign()
        ' Mono can fail finalizing the closed dialogs once GDI+ is shut down at exit, so the
        ' child leaves with its result at once.
        ExitNow(result)
        Return result
    End Function

    <DllImport("libc", EntryPoint:="_exit")>
    Private Shared Sub ExitNow(ByVal code As Integer)
    End Sub

    ''' <summary>
    ''' In the test runner, runs the calling test in a child process and returns True, failing
    ''' with the child's failure; in the child it returns False and the test goes on.
    ''' </summary>
    Public Shared Function Delegated(ByVal test As Object, <CallerMemberName> Optional ByVal method As String = "") As Boolean
        If inChild Then Return False
        Dim failureText As String = ""
        ' Once seen: the first window of a run could not reach the new Xvfb; that alone is tried again.
        For attempt As Integer = 1 To 2
            File.Delete(Path.Combine(Folder, "failure.txt"))
            Dim child As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Folder, "LEDCross.Tests.exe") & """ " & test.GetType().FullName & " " & method) With {.UseShellExecute = False, .RedirectStandardError = True})
            Dim errors As Threading.Tasks.Task(Of String) = child.StandardError.ReadToEndAsync()
            If Not child.WaitForExit(120000) Then
                child.Kill()
                child.WaitForExit()
            End If
            If child.ExitCode = 0 Then Return True
            failureText = If(File.Exists(Path.Combine(Folder, "failure.txt")), File.ReadAllText(Path.Combine(Folder, "failure.txt")), "exit code " & child.ExitCode & ": " & errors.Result)
            If Not failureText.Contains("Could not open display") Then Exit For
        Next
        Throw New Xunit.Sdk.XunitException(failureText)
    End Function

    ''' <summary>
    ''' Starts the stand-in on COM1 in this folder: stubs/sign.sh with [signs [password [key]]].
    ''' </summary>
    Public Shared Sub StartSign(Optional ByVal args As String = "")
        File.Delete(Path.Combine(Folder, "sign.log"))
        Dim script As String = Path.Combine(Folder, "..", "..", "..", "..", "stubs", "sign.sh")
        Process.Start(New ProcessStartInfo("bash", "-c ""'" & script & "' '" & Folder & "' " & args & " >/dev/null 2>&1""") With {.UseShellExecute = False}).WaitForExit()
        WaitFor(Function() SignLog().Contains("stand-in:"), 20)
    End Sub

    Public Shared Sub StopSign()
        Process.Start(New ProcessStartInfo("pkill", "-f ""link=" & Path.Combine(Folder, "COM1") & """") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    ''' <summary>
    ''' What the stand-in printed so far.
    ''' </summary>
    Public Shared Function SignLog() As String
        Try
            Using reader As New StreamReader(New FileStream(Path.Combine(Folder, "sign.log"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                Return reader.ReadToEnd()
            End Using
        Catch ex As IOException
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Waits, keeping the window alive, until the stand-in has printed the text.
    ''' </summary>
    Public Shared Sub SignSaid(ByVal text As String)
        WaitFor(Function() SignLog().Contains(text), 10)
    End Sub

    ''' <summary>
    ''' Opens the main window as the program does at start (Load probes the signs).
    ''' </summary>
    Public Shared Function StartMain() As LEDCross.frmMain
        invoker = New Control()
        invoker.CreateControl()
        watch = New Timer With {.Interval = 50}
        watch.Start()
        Dim main As New LEDCross.frmMain()
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>
    ''' Runs the action once the condition holds, from the window's message loop (also inside a
    ''' modal dialog).
    ''' </summary>
    Public Shared Sub [When](ByVal condition As Func(Of Boolean), ByVal act As Action)
        pending.Add(New KeyValuePair(Of Func(Of Boolean), Action)(condition, act))
    End Sub

    Public Shared Sub OnShown(Of T As Form)(ByVal act As Action(Of T))
        [When](Function() Find(Of T)() IsNot Nothing, Sub() act(Find(Of T)()))
    End Sub

    Public Shared Function Find(Of T As Form)() As T
        For Each f As Form In Application.OpenForms
            If TypeOf f Is T AndAlso f.Visible Then Return CType(f, T)
        Next
        Return Nothing
    End Function

    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Throw New TimeoutException("waited " & seconds & " s")
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Calls an event handler that has no PerformClick, such as a label's Click.
    ''' </summary>
    Public Shared Sub Raise(ByVal form As Form, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {form, If(e, EventArgs.Empty)})
    End Sub

    Public Shared Function Field(ByVal owner As Object, ByVal name As String) As Object
        Dim type As Type = owner.GetType()
        Do Until type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    Private Shared Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles watch.Tick
        For Each f As Form In New ArrayList(Application.OpenForms)
            ' A box can take more than one Close, so it is closed at every tick but read once.
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                If Not answered.Contains(f) Then
                    answered.Add(f)
                    Messages.Add(CStr(Field(f, "msgbox_text")))
                End If
                f.Close()
            End If
        Next
        For Each p As KeyValuePair(Of Func(Of Boolean), Action) In pending.ToArray()
            If p.Key.Invoke() Then
                pending.Remove(p)
                ' Run from the message loop, not inside Tick, so the timer keeps closing messages.
                invoker.BeginInvoke(New Action(Sub() Run(p.Value)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A failing action fails the test and closes the dialogs, so that the window goes on.
    ''' </summary>
    Private Shared Sub Run(ByVal act As Action)
        Try
            act()
        Catch ex As Exception
            failure = ex
            For Each f As Form In New ArrayList(Application.OpenForms)
                If Not TypeOf f Is LEDCross.frmMain Then f.Close()
            Next
        End Try
    End Sub

End Class
