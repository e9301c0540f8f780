''' <summary>
''' Lets the user edit a password as four byte values and write it to a run of device addresses. On
''' load, the stored password's eight hex characters fill the four spinners. The set button builds
''' the hex string and sends it to each address from the base address upward. It then keeps the
''' string on the device object and in settings, which the close button saves.
''' </summary>
Public Class frmSetPassword

  Private Sub ButtonSetNewPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetNewPassword.Click
    Dim baseAddress As String = frmMain.device.Address
    Dim x As Int16
    Dim newPassword As String = "01020304"
    Me.Cursor = Cursors.WaitCursor

    For x = 0 To frmMain.device.No - 1
      ' Adds the loop offset to the hex base address, e.g. base "0A" with x = 2 gives "0C".
      frmMain.device.Address = frmMain.device.convHex(Hex(CInt("&H" & baseAddress) + x), 2)
      newPassword = frmMain.device.convHex(Hex(NumericUpDownPasswordPart1.Value), 2) _
        + frmMain.device.convHex(Hex(NumericUpDownPasswordPart2.Value), 2) _
        + frmMain.device.convHex(Hex(NumericUpDownPasswordPart3.Value), 2) _
        + frmMain.device.convHex(Hex(NumericUpDownPasswordPart4.Value), 2)
      frmMain.device.setPassword(newPassword)
      ' Restores the base address after each send, so the next offset starts from it again.
      frmMain.device.Address = baseAddress
    Next

    ' With No at zero, newPassword keeps its initial value.
    frmMain.device.Password = newPassword
    My.Settings.Password = frmMain.device.Password
    Me.Cursor = Cursors.Default

  End Sub


  Private Sub frmSetPassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Each pair of hex characters becomes one spinner value, e.g. "0A" gives 10; a password
    ' shorter than eight characters makes Substring throw.
    NumericUpDownPasswordPart1.Value = CInt("&H" + frmMain.device.Password.Substring(0, 2))
    NumericUpDownPasswordPart2.Value = CInt("&H" + frmMain.device.Password.Substring(2, 2))
    NumericUpDownPasswordPart3.Value = CInt("&H" + frmMain.device.Password.Substring(4, 2))
    NumericUpDownPasswordPart4.Value = CInt("&H" + frmMain.device.Password.Substring(6, 2))

  End Sub

  'Close
  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    My.Settings.Save()
    Me.Close()
  End Sub

End Class
