''' <summary>
''' About dialog that shows the application version and, once a second while open, refreshes edition
''' and usage labels from shared edition state. Load starts the timer and closing stops it, so the
''' refresh runs only while the form is shown. Clicking the logo, site or email label passes a link
''' to the shell, and hovering recolors the links until the pointer reaches the surrounding group
''' box.
''' </summary>
Public Class AboutSoft
   ''' <summary>
   ''' Read once when the form is created; it fills the version label and titles the error box.
   ''' </summary>
   Dim mProductversion As String = Application.ProductVersion

   Private Sub cmdOK_Click(ByVal sender As System.Object, _
   ByVal e As System.EventArgs) Handles cmdOK.Click

      Me.Close()

   End Sub

   Private Sub OpenURL(ByVal URL As String)
      ' Any failure to start the shell handler, such as a missing browser or mail client, jumps to
      ' the message box instead of raising.
      On Error GoTo L0
      System.Diagnostics.Process.Start(URL)
      ' Without this return the success path would fall through into the error message.
      Return
L0:
      MsgBox("Unable to start web browser ! Please check your internet connection or firewall setting.", _
      vbCritical, "RalsaLia " & mProductversion)
   End Sub


   Private Sub picLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogo.Click
      OpenURL("http://www.northwindtools.example")
   End Sub

   Public Sub OnEvent_LicTimer()
      ' Only these three edition values are handled; any other value leaves the labels as they
      ' were.
      If EditionType = eSQLEditionTypes.sqletFree Then
         lblSQLTrans.Visible = True
         lblSQLTrans.Text = "Max usage: " & SQLTransMAX & "."
         lblSQLUsage.Visible = True
         ' Shown usage is capped at the maximum, so 120 used against a maximum of 100 displays
         ' 100.
         If SQLUsageNow < SQLTransMAX Then
            lblSQLUsage.Text = "Current usage: " & SQLUsageNow & "."
         Else
            lblSQLUsage.Text = "Current usage: " & SQLTransMAX & "."
         End If
         lblEdition.Text = "LITE edition"
         lblEdition.ForeColor = Color.Black
      ElseIf EditionType = eSQLEditionTypes.sqletPro Then
         lblEdition.Text = "PRO edition"
         lblSQLTrans.Visible = False
         lblSQLUsage.Visible = False
         lblEdition.ForeColor = Color.Blue
      ElseIf EditionType = eSQLEditionTypes.sqletEval Then
         lblEdition.Text = "Disabled"
         lblSQLTrans.Visible = True
         lblSQLTrans.Text = "Max usage: --."
         lblSQLUsage.Visible = True
         lblSQLUsage.Text = "Current usage: --."
         lblEdition.ForeColor = Color.Black
      End If
   End Sub

   Private Sub AboutSoft_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      ' Stopping the timer keeps ticks from updating labels of a closing form.
      tmrLic.Enabled = False
   End Sub

   Private Sub AboutSoft_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
      ' The interval is in milliseconds, so the labels refresh once a second, and the first
      ' refresh comes only after the first tick.
      tmrLic.Interval = 1000
      tmrLic.Enabled = True
      lblVersion.Text = mProductversion
   End Sub

   Private Sub lblEmail_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEmail.Click
      OpenURL("mailto:support@northwindtools.example")
   End Sub

   Private Sub lblSite_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSite.Click
      OpenURL("http://www.northwindtools.example")
   End Sub

   Private Sub lblSite_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSite.MouseMove
      Cursor.Current = Cursors.Hand
      lblSite.ForeColor = Color.Red
   End Sub

   Private Sub lblEmail_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblEmail.MouseMove
      Cursor.Current = Cursors.Hand
      lblEmail.ForeColor = Color.Red
   End Sub


   Private Sub GroupBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox1.MouseMove
      ' Moving over the group box, outside the labels, undoes the hover highlight on both links.
      Cursor.Current = Cursors.Default
      lblEmail.ForeColor = Color.Blue
      lblSite.ForeColor = Color.Blue
   End Sub

   Private Sub tmrLic_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLic.Tick
      OnEvent_LicTimer()
   End Sub
End Class
