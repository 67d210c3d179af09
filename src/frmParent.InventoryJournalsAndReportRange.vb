' Writes inventory balance journal rows into the workbook and picks which named report range the
' form works with. UpdateInventoryJournals appends rows below the last filled transaction date,
' taking the entity and end date from other named ranges. SetSelectedReportRange maps the report
' combo box text to a named range and stores it in the shared SelectedReportRange field, falling
' back to the combo's first item.
Option Explicit On

Imports excel = Microsoft.Office.Interop.Excel

Partial Public Class frmParent
    Inherits System.Windows.Forms.Form

    Sub UpdateInventoryJournals(ByVal dblWrkPrg As Double, ByVal dblFinGds As Double)

        Dim i As Integer
        ' The count of non-blank dates is taken as the number of used rows, so the first empty row
        ' is found only if the column has no gaps.
        Dim dblRowCNT As Double = AppFunction.CountA(AppNames.Item("j_TRANSACTION_DATE").RefersToRange)
        Dim oRngJRecord As excel.Range = AppNames.Item("j_TRANSACTION_DATE").RefersToRange.Rows(dblRowCNT + 1)
        Dim arrBalances() As Object = {dblWrkPrg, dblFinGds}

        ' The offset i grows only when a row is written, so with a zero work-in-progress balance
        ' the finished goods row lands in the first empty row.
        For RowCntr = LBound(arrBalances) To UBound(arrBalances)

            If arrBalances(RowCntr) <> 0 Then

                With oRngJRecord
                    ' Column -1 lies two columns left of the range; the entry number is the sheet
                    ' row minus one, e.g. row 15 gets 14.
                    .Cells(i + 1, -1).Value = oRngJRecord.Cells(i + 1, -1).row - 1
                    .Cells(i + 1, 0).Value = AppNames.Item("i_ENTITY_ID").RefersToRange.Value
                    .Cells(i + 1, 1).Value = AppNames.Item("enddate").RefersToRange.Value
                    .Cells(i + 1, 2).Value = IIf(RowCntr = LBound(arrBalances), "Work In Progress Balance",
                                                 "Finished Goods Balance")
                    .Cells(i + 1, 3).Value = "Inventory Tracking"
                    .Cells(i + 1, 4).Value = arrBalances(RowCntr)
                    .Cells(i + 1, 5).Value = "Stocks & Inventory"
                    .Cells(i + 1, 6).Value = "Stocks In Hand - " & IIf(RowCntr = LBound(arrBalances),
                                                                       "Work In Progress", "Finished Goods")
                    .Cells(i + 1, 7).Value = "Stock Expensed"
                    .Cells(i + 1, 8).Value = IIf(RowCntr = LBound(arrBalances), 250000, 260000)
                    .Cells(i + 1, 9).Value = 910000
                    .Cells(i + 1, 10).Value = Now
                    .Cells(i + 1, 11).Formula = "=ROUND(j_DEBIT/10000,0)"
                    ' Overwriting the formula with its own value freezes the rounded figure so
                    ' later changes to the debit cells do not alter it.
                    .Cells(i + 1, 11).Value = .Cells(i + 1, 11).Value
                    .Cells(i + 1, 12).Formula = "=ROUND(j_CREDIT/10000,0)"
                    .Cells(i + 1, 12).Value = .Cells(i + 1, 12).Value
                    i += 1
                End With

            End If

        Next

    End Sub

    Sub SetSelectedReportRange()

        ' Clearing first leaves Nothing when the text matches no report.
        SelectedReportRange = Nothing
        Select Case LCase(cboReports.Text)

            Case "trial balance"
                SelectedReportRange = AppNames.Item("XTRIALBALANCE").RefersToRange

            Case "balance sheet"
                SelectedReportRange = AppNames.Item("XBALANCESHEET").RefersToRange

            Case "profit & loss"
                SelectedReportRange = AppNames.Item("XPROFITNLOSS").RefersToRange

            Case "cash flow"
                SelectedReportRange = AppNames.Item("XCASHFLOW").RefersToRange

            Case "financial ratios"
                SelectedReportRange = AppNames.Item("XFINANCIALRATIOS").RefersToRange

            Case "fixed assets summary"
                SelectedReportRange = AppNames.Item("XFIXEDASSETSSUMMARY").RefersToRange

            Case "inventory tracker"
                SelectedReportRange = AppNames.Item("XINVENTORYTRACKER").RefersToRange

            Case "bank reconciliation"
                SelectedReportRange = AppNames.Item("XBANKRECONCILIATION").RefersToRange

        End Select

        ' The fallback runs only when the first combo item starts with "Select", with that exact
        ' casing.
        If SelectedReportRange Is Nothing And cboReports.Items(0) Like "Select*" Then

            Dim bSetTemplate As Boolean = True

            ' Select Case on True takes the first pattern that matches, so a first item containing
            ' both words resolves to the inventory tracker.
            Select Case bSetTemplate
                Case LCase(cboReports.Items(0)) Like "*inventory*"
                    SelectedReportRange = AppNames.Item("XINVENTORYTRACKER").RefersToRange
                Case LCase(cboReports.Items(0)) Like "*bank*"
                    SelectedReportRange = AppNames.Item("XBANKRECONCILIATION").RefersToRange
            End Select

        End If

    End Sub

End Class
