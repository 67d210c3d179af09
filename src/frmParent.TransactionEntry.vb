' Drives the transaction-entry side of the parent form. The exit image calls DisConnectExcel
' before closing the form, and hovering over it shows a status-bar hint. SaveTransactionEntry
' checks the typed entry, points rgTarget at the next free row of the j_TRANSACTION_DATE range,
' then calls DoSave. The clear button resets every entry control to its starting state.
Imports simplifYApp.modDeclares
Imports simplifYApp.frmParent
Imports System.Net.Mail
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frmParent
    Inherits System.Windows.Forms.Form

#Region "transaction data entry"
    Private Sub imgExit_Click(sender As Object, e As EventArgs) Handles imgExit.Click
        DisConnectExcel()
        Me.Close()
    End Sub

    Private Sub imgExit_MouseHover(sender As Object, e As EventArgs) Handles imgExit.MouseHover
        ToolStripStatusLabel1.Text = ("Exit SollaVex-SAApp")
    End Sub

    Private Sub imgExit_MouseLeave(sender As Object, e As EventArgs) Handles imgExit.MouseLeave
        ToolStripStatusLabel1.Text = ("")
    End Sub
    Sub SaveTransactionEntry()
        ' The HOW choice is required only while cboHow is enabled. HOWMUCH must also pass
        ' IsNumeric.
        If SelectedWhich() = ("") Or cboWhat.Text = ("") Or txtHowMuch.Text = ("") Or _
            Not IsNumeric(txtHowMuch.Text) Or (cboHow.Text = ("") And cboHow.Enabled) Then
            MsgBox("You must complete the entries for WHICH, WHAT, HOWMUCH and HOW before saving.", MsgBoxStyle.Critical, "SimlifY")
        Else
            rgTarget = AppNames.Item("j_TRANSACTION_DATE").RefersToRange
            ' CountA counts non-empty cells. With five dates filled from the top, iNo is 5 and
            ' Rows(6) is the first row after them.
            iNo = (AppFunction.CountA(rgTarget))
            rgTarget = rgTarget.Rows(iNo + 1)

            ' The form is cleared only when DoSave succeeds, so a failed save keeps the typed
            ' entry on screen.
            If DoSave() Then Call ClearEntryScreen()
        End If
    End Sub
    Private Sub cmdClearEntry_Click1(sender As Object, e As EventArgs) Handles cmdClearEntry.Click
        txtWhy.Clear()
        txtWho.Clear()
        txtHowMuch.Clear()
        ' The exchange rate goes back to 1.000 rather than to blank.
        txtExchRate.Text = "1.000"
        cboWhat.SelectedIndex = -1
        cboHow.SelectedIndex = -1
        optAssets.Checked = False
        optFinance.Checked = False
        optOperations.Checked = False
        optPeople.Checked = False
        optPersonal.Checked = False
        optSales.Checked = False
        dtPicker.Value = Date.Today
        ' txtWhen is rewritten so it shows today's date in long format, matching the reset picker.
        txtWhen.Text = FormatDateTime(dtPicker.Value, DateFormat.LongDate)
    End Sub
#End Region
End Class
