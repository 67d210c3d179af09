Imports Microsoft.Office.Interop.Excel
Imports System.Console


Partial Public Class frmParent
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Returns the ID from column 2 of xx_ACCOUNT_NAME for the selected report. It returns 0 when the
  ''' name is found nowhere in the searched columns.
  ''' </summary>
  Function GetAccountID() As Integer
    rgFound = AppNames.Item("xx_ACCOUNT_NAME").RefersToRange

    On Error Resume Next
    ' Reset before each Match so that a failed call, skipped by On Error Resume Next, leaves 0
    ' rather than the previous hit.
    iFound = 0
    iFound = AppFunction.Match(cboReports.Text, rgFound, 0)
    If IsError(iFound) Or iFound = 0 Then
      With rgFound
        'Now to find the column holding the value. Use a search limited to the first twenty fields to right of the 'category name'
        For ColCntr = 1 To 20 Step 1
          ' When the report name is not in the name column, columns 2 to 21 to the right of it are
          ' searched, and the first column that holds the name wins.
          iFound = AppFunction.Match(cboReports.Text, .Offset(0, ColCntr + 1), 0)
          If IsError(iFound) Or iFound = 0 Then Continue For
          ' The ID is the row's base ID plus the column offset. For example, a match at ColCntr 3
          ' on a row whose base is 750000 gives 750003.
          GetAccountID = rgFound.Cells(iFound, 2).value + ColCntr
          Exit For
        Next ColCntr
      End With
    Else
      GetAccountID = rgFound.Cells(iFound, 2).value
    End If
  End Function

  Private Sub cboReports_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReports.SelectedIndexChanged
    ' Index 0 is the list's heading item, so selecting it does nothing.
    If cboReportFrequency.SelectedIndex < 1 Then Exit Sub
    If cboReports.SelectedIndex < 1 Then Exit Sub

    ' "Go back" is expected only as the last item and returns to the top-level list.
    If cboReports.SelectedIndex = cboReports.Items.Count - 1 And cboReports.Text Like "Go back*" Then
      LoadReportsList()
    ElseIf cboReports.Text Like "Inventory*" Then
      LoadReportsSubList_Inventory()
    ElseIf cboReports.Text Like "Bank*" Then
      LoadReportsSubList_Banks()
    ElseIf cboReports.Items.Item(0) Like "*Bank*" Then
      'The user has already selected a bank account and is currently viewing a Bank Report. Having chosen another report for the same bank the name of the selected bank is passed to the report subs for processing.
      AppNames.Item("WhichBankAccount").RefersToRange.value = GetAccountID()
      LoadReport()

    ElseIf cboReports.Items.Item(0) Like "*Inventory*" Then
      'The user has already selected a inventory account and is currently viewing a Inventory Report. Having chosen another report for the same inventory the name of the selected inventory is passed to the report subs for processing.
      With AppNames
        .Item("WhichInventory").RefersToRange.value = GetAccountID()
        'When SollaVex-SAApp first loads the inventory report it sets the opening and closing balances for each inventory report to Work In Progress and Finished Goods respectively. However viewing the Finished goods report before that of the WIP report will set Finished Goods to zero at source as FG is the reports closing value. To avoid this problem set the report opening and closing values to zero here.
        .Item("WorkInProgress_Balance").RefersToRange.value = 0
        .Item("FinishedGoods_Balance").RefersToRange.value = 0
      End With

      LoadReport()
    Else
      SetSelectedReportRange()
      LoadReport()
    End If
  End Sub


  Private Sub cboReports_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboReports.KeyDown
    ' Only Enter acts, and never on the heading item.
    If e.KeyCode <> Keys.Enter Then
      Exit Sub
    ElseIf cboReports.SelectedIndex = 0 Then
      Exit Sub
    End If

    ' The heading item tells which sub-list is showing. Accounts whose text contains "Cash" skip
    ' both the reconciliation and the reload.
    If cboReports.Items.Item(0) Like "*Bank*" Then
      'User is currently loading bank reports and has just pressed the 'enter' key with no selection made. The presumption however is that the 'enter' key press reflects the users intention to have a bank reconciliation performed so do the reconciliation & reload the bank report.
      If Not cboReports.Text Like "*Cash*" Then
        DoBankReconciliation()
        LoadReport()
      End If
    ElseIf cboReports.Items.Item(0) Like "*Inventory*" Then
      'User is currently loading inventory reports and has just pressed the 'enter' key with no selection made. The presumption however is that the 'enter' key press reflects the users intention to have a inventory tracking performed so import the inventory balances & reload the inventory report.
      TrackInventory()
      LoadReport()
    End If
  End Sub

  Sub DoBankReconciliation()
    'The user is about to view the bank report. Given that the yearend process recognises non-cash items such as depreciation and other accruals etc the bank balance in the actual banks books can be plucked from the cash flow statement
    Dim strBnkRecBankBalance, strBnkRecBankCharges, strBnkRecInterestExpense, strBnkRecInterestIncome, strBnkRecUnpresentedCheques, strBnkRecUncreditedLodgements As String
    With AppNames
      .Item("bnkrecInterest_Income").RefersToRange.value = 0
      .Item("bnkrecInterest_Expense").RefersToRange.value = 0
      .Item("bnkrecBank_Charges").RefersToRange.value = 0
      .Item("bnkrecUncreditedLodgements").RefersToRange.value = 0
      .Item("bnkrecUnpresentedCheques").RefersToRange.value = 0
      .Item("bnkrecBankBalance").RefersToRange.value = 0
      'Now let the user overwrite the synthetic values.
      strBnkRecUncreditedLodgements = InputBox("Please enter the total value of all/any lodgements made to your bank account which you have not yet recorded in your books", "SollaVex-SAApp", 0)
      strBnkRecUnpresentedCheques = InputBox("Please enter the total amount of cheques you have issued but have not yet been presented to your bank.", "SollaVex-SAApp", 0)
      strBnkRecBankCharges = InputBox("Please enter the total amount of bank charges if any, in your bank statement.", "SollaVex-SAApp", 0)
      strBnkRecInterestExpense = InputBox("Please enter the total amount of interest if any, charged by the bank.", "SollaVex-SAApp", 0)
      strBnkRecInterestIncome = InputBox("Please enter the total amount of interest income if any, paid by the bank.", "SollaVex-SAApp", 0)
      strBnkRecBankBalance = InputBox("Please enter bank account balance per your bank statement.", "SollaVex-SAApp", 0)

      ' The entries are written as text, and all six cells are overwritten whether or not the user
      ' changed a value.
      .Item("bnkrecUncreditedLodgements").RefersToRange.value = strBnkRecUncreditedLodgements
      .Item("bnkrecBank_Charges").RefersToRange.value = strBnkRecBankCharges
      .Item("bnkrecInterest_Expense").RefersToRange.value = strBnkRecInterestExpense
      .Item("bnkrecInterest_Income").RefersToRange.value = strBnkRecInterestIncome
      .Item("bnkrecUnpresentedCheques").RefersToRange.value = strBnkRecUnpresentedCheques
      .Item("bnkrecBankBalance").RefersToRange.value = strBnkRecBankBalance
    End With
    MsgBox("Please ensure you record any reconciliation UncreditedLodgements,Bank_Charges,Interest_Expense or Interest_Income items that have not been recorded in SollaVex-SAApp. ")
  End Sub

  Public Sub UpdateJournalWithBankRecItems(ByVal dblBnkRecBankCharges, ByVal dblBnkRecInterestExpense, ByVal dblBnkRecInterestIncome, ByVal dblBnkRecUncreditedLodgements)
    'Check to see that there is something to be done. Uncredited lodgements are a timing
    'difference to reconcile, not a journal item, so they alone post nothing.
    If dblBnkRecBankCharges = 0 And dblBnkRecInterestExpense = 0 And dblBnkRecInterestIncome = 0 Then Exit Sub

    Dim arrNames, arrValue
    ' CountA counts only non-empty cells, so this assumes the journal dates run unbroken from the
    ' top. With 40 dates, posting starts at row 41 of the range.
    Dim LstRw = AppFunction.CountA(AppNames.Item("j_TRANSACTION_DATE").RefersToRange)
    ' The rows below are written relative to this first empty row.
    Dim rgJRecord As Object = AppNames.Item("j_TRANSACTION_DATE").RefersToRange.Rows(LstRw + 1)
    ReDim arrValue(2), arrNames(2)
    arrValue(0) = dblBnkRecBankCharges
    arrValue(1) = dblBnkRecInterestExpense
    arrValue(2) = dblBnkRecInterestIncome
    arrNames(0) = "bnkrecBank_Charges"
    arrNames(1) = "bnkrecInterest_Expense"
    arrNames(2) = "bnkrecInterest_Income"
    Dim arrDesc() As Object = {"Bank Charges", "Interest Paid", "Interest Income"}
    Dim arrAcctIDs() As Object = {750000, 750000, 630000}

    For RowCntr = LBound(arrValue) To UBound(arrValue)
      'now transfer the values to the journal
      With rgJRecord
        .Cells(RowCntr + 1, 0).value = AppNames.Item("AppID").RefersToRange.value
        .Cells(RowCntr + 1, 1).value = AppNames.Item("enddate").RefersToRange.value
        ' Mid from character 7 drops the six-letter "bnkrec" prefix, so "bnkrecBank_Charges"
        ' becomes "Bank_Charges".
        .Cells(RowCntr + 1, 2).value = "Bank Reconciliation - " & Mid(arrNames(RowCntr), 7)
        .Cells(RowCntr + 1, 4).value = arrValue(RowCntr)
        .Cells(RowCntr + 1, 6).value = arrDesc(RowCntr)
        .Cells(RowCntr + 1, 7).value = "Bank"
        ' The first two lines debit their expense account and credit 200000. The last line,
        ' interest income, is reversed.
        .Cells(RowCntr + 1, 8).value = IIf(RowCntr < UBound(arrValue), arrAcctIDs(RowCntr), 200000)
        .Cells(RowCntr + 1, 9).value = IIf(RowCntr < UBound(arrValue), 200000, arrAcctIDs(RowCntr))
        .Cells(RowCntr + 1, 10).value = Now()
        ' The formula is evaluated and then replaced by its value, so the cell no longer
        ' recalculates. If j_DEBIT on this row holds 750000, the cell keeps 75.
        .Cells(RowCntr + 1, 11).formula = "=ROUND(j_DEBIT/10000,0)"
        .Cells(RowCntr + 1, 11).value = .Cells(RowCntr + 1, 11).value
        .Cells(RowCntr + 1, 12).formula = "=ROUND(j_CREDIT/10000,0)"
        .Cells(RowCntr + 1, 12).value = .Cells(RowCntr + 1, 12).value
      End With
    Next RowCntr
  End Sub

  Sub TrackInventory()
    'The user is about to view the Inventory report. However he/she is viewing the inventory report for the first time. Ask them to key in the stock balances so far.
    Dim strInv_FinishedGoodsBal, strInv_WIPBal As String
    With AppNames
      .Item("WorkInProgress_Balance").RefersToRange.value = 0
      .Item("FinishedGoods_Balance").RefersToRange.value = 0

      'Now let the user overwrite the synthetic values.
      strInv_WIPBal = InputBox("Please enter your Work In Progress Stock Balance", "SollaVex-SAApp - Inventory Tracker", 0)
      strInv_FinishedGoodsBal = InputBox("Please enter your Finished Goods Stock Balance", "SollaVex-SAApp - Inventory Tracker", 0)
      ' A cancelled or non-numeric balance posts nothing.
      If Not IsNumeric(strInv_WIPBal) Or Not IsNumeric(strInv_FinishedGoodsBal) Then
        MsgBox("Both stock balances must contain numbers", MsgBoxStyle.Critical, "SollaVex-SAApp - Inventory Tracker")
        Exit Sub
      End If
      AppNames.Item("WorkInProgress_Balance").RefersToRange.value = strInv_WIPBal
      AppNames.Item("FinishedGoods_Balance").RefersToRange.value = strInv_FinishedGoodsBal
      'create journal entries with these two balances.
      UpdateInventoryJournals(strInv_WIPBal, strInv_FinishedGoodsBal)
    End With

  End Sub


End Class
