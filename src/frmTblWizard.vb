''' <summary>
''' A setup dialog gathers a SQL table name and a comma-separated column list, then asks
''' frmSQLConverter to create the table. On load, the boxes are filled from the shared settings, and
''' Chk_entry recolours them whenever either text changes. OK checks that both boxes are filled and
''' stores the columns in mSQL_setting. It then turns the main form's menus off around
''' Create_SQLTable and updates the tray icon on success. Cancelling or a failed creation ends the
''' whole application, so the program never runs on without a table.
''' </summary>
Public Class frmTblWizard
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim pro_ans As MsgBoxResult

        pro_ans = MsgBox("            Do you want to cancel the DB table creation now ?" & vbCrLf & vbCrLf & vbCrLf & _
                        "Important: Privinor will be terminated if the table creation is cancelled.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                        "Privinor warning")

        If pro_ans = MsgBoxResult.Yes Then
            ' Closing the dialog alone would leave the program running, so End follows and
            ' terminates the application.
            Me.Close()
            End
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim res_status As Integer = 0

        'chk tablename
        If txtTablename.Text = "" Then
            MsgBox("The SQL table name is empty ! ", MsgBoxStyle.Exclamation, "Privinor SQL error")
            Exit Sub
        End If

        'chk SQL table columns
        If txtTableStr.Text = "" Then
            MsgBox("The SQL table column is empty ! " & vbCrLf & "SQL table column example: " & _
                   "Name, Address, Telephone", MsgBoxStyle.Exclamation, "Privinor SQL error")
            Exit Sub
        Else
            ' Only the column list is written back to mSQL_setting here; the table name typed in
            ' the box is not stored by this method.
            mSQL_setting.SQL_table_columns = txtTableStr.Text
        End If

        ' The menus are off while the table is created. Afterwards Start and Configuration come
        ' back on while Stop stays off, so Start is the next action offered.
        frmSQLConverter.mnuStart.Enabled = False
        frmSQLConverter.mnuConfiguration.Enabled = False
        frmSQLConverter.mnuStop.Enabled = False

        res_status = frmSQLConverter.Create_SQLTable()

        ' Only a return value of 1 counts as success. Any other value, including the initial 0,
        ' takes the failure branch, which ends the application after the message.
        If res_status = 1 Then
            frmSQLConverter.Show_TaskIcon_message(frmSQLConverter.n_Icon, " SQL table has been created succesfully.", ToolTipIcon.Info, 50)

            frmSQLConverter.Change_Icon(Application.StartupPath & "\sql_conv.ico", frmSQLConverter.n_Icon)
            frmSQLConverter.n_Icon.Text = "Running - Privinor SQL " & Application.ProductVersion

            Beep()

            frmSQLConverter.Show_TaskIcon_message(frmSQLConverter.n_Icon, "  Waiting for CSV file...", ToolTipIcon.Info, 50)
        Else
            MsgBox("Failed to create SQL table : " & txtTablename.Text & vbCrLf & vbCrLf & _
                   "Unable to start Privinor SQL engine now.", MsgBoxStyle.Critical, "Privinor SQL error")
            End
        End If

        frmSQLConverter.mnuStart.Enabled = True
        frmSQLConverter.mnuConfiguration.Enabled = True
        frmSQLConverter.mnuStop.Enabled = False

        Me.Close()
    End Sub

    Private Sub Chk_entry()
        ' An empty box is shown green as a required entry. The table name box is disabled while it
        ' holds the configured table name.
        If txtTablename.Text.Length < 1 Then
            txtTablename.Enabled = True
            txtTablename.BackColor = Color.LightGreen
        Else
            ' If the user edits the name back to exactly the configured value, the box becomes
            ' disabled again.
            txtTablename.Enabled = (txtTablename.Text <> mSQL_setting.SQL_tablename)
            txtTablename.BackColor = Color.White
        End If

        If txtTableStr.Text.Length < 1 Then
            txtTableStr.BackColor = Color.LightGreen
        Else
            txtTableStr.BackColor = Color.White
        End If
    End Sub

    Private Sub txtTablename_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTablename.TextChanged
        Chk_entry()
    End Sub

    Private Sub frmTblWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'set CSV col 

        If mOPE_setting.CSV_Col <> "" Then
            txtTableStr.Text = mOPE_setting.CSV_Col
        Else
            txtTableStr.Text = "Name, Address, Country, Telephone"
        End If

        txtTablename.Text = mSQL_setting.SQL_tablename

        ' TextChanged fires only when a value actually changes. This call sets the colours even
        ' when a box keeps its initial text, for example an empty configured table name.
        Chk_entry()
    End Sub

    Private Sub txtTableStr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTableStr.TextChanged
        Chk_entry()
    End Sub
End Class
