''' <summary>
''' Sends one scenario to every sign, from device.Address on, as text file scenarioTypeFlag (1 open,
''' 2 closed, 3 on duty) of memory C, then activates it with ES3. The caller restores
''' device.Address afterwards.
''' </summary>
Public Class frmProgress

    Public MMDLs_All As ArrayList
    Public scenarioTypeFlag As Short

    Private Sub frmProgress_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim device As clsDevice = frmMain.device
        Dim baseAddress As String = device.Address
        Dim scenario As String = ""
        Dim okCount As Integer = 0

        Me.Cursor = Cursors.WaitCursor
        ' The entries are joined in list order into one file.
        For Each anim As clsSelectedAnim In MMDLs_All
            scenario &= anim.buildMMDL()
        Next

        For j As Integer = 0 To device.No - 1
            device.Address = device.convHex(Hex(CInt("&H" & baseAddress) + j), 2)
            lblProgress.Text = "Αποστολή σεναρίου στη συσκευή " & device.Address & "..."
            ProgressBar1.Value = 0
            Application.DoEvents()
            Try
                If device.connectDevice(True, True) Then
                    Dim frames() As String = New clsPacket().FrameCreationW(CShort("&H" & device.Address), "Z"c, scenario, scenarioTypeFlag, "T"c, "C"c).Split(Chr(4))
                    ' The text after the last EOT is empty, so the bar has one step per frame.
                    ProgressBar1.Maximum = frames.Length - 1
                    For f As Integer = 0 To frames.Length - 2
                        device.writeToDevice(frames(f) & Chr(4))
                        ProgressBar1.Value = f + 1
                        Application.DoEvents()
                    Next
                    device.writeToDevice(Chr(1) & "Z" & device.Address & Chr(2) & "ES3" & Chr(4))
                    device.disconnectDevice(True)
                    okCount += 1
                End If
            Catch ex As Exception
                device.justCloseCommunication()
            End Try
        Next
        Me.Cursor = Cursors.Default

        If okCount = device.No Then
            MsgBox("Το σενάριο στάλθηκε με επιτυχία σε " & okCount & "/" & device.No & " συσκευές.", MsgBoxStyle.Information)
        Else
            MsgBox("Το σενάριο στάλθηκε μόνο σε " & okCount & "/" & device.No & " συσκευές. Ελέγξτε τις ρυθμίσεις επικοινωνίας.", MsgBoxStyle.Exclamation)
        End If
        Me.Close()
    End Sub

End Class
