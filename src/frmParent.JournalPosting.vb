' Writes a journal entry from the form's controls into an Excel worksheet row, then sorts the
' transactions area and saves the workbook. DoSave relies on rgTarget already pointing at the
' entry's row, and it leaves rgTarget pointing at the whole Area_Transactions range, so rgTarget
' must be set again before the next save. DoSave, UpdateFXSchedule and ClearEntryScreen share the
' same text boxes and combo boxes. The shared AppNames, xlApp and AppFunction objects provide
' workbook names and worksheet functions. imgColours_Click reapplies the colour scheme to
' whichever view is showing.
Imports Microsoft.Office.Interop

Partial Public Class frmParent
    Inherits System.Windows.Forms.Form

    Public Function DoSave() As Boolean
        Dim rgSort As Excel.Range
        Dim lAcct1 As Long
        Dim vSum1 As Object
        Dim rgGroup1 As Excel.Range, rgIn1 As Excel.Range
        Dim lAcct2 As Long
        Dim vSum2 As Object
        Dim rgGroup2 As Excel.Range, rgIn2 As Excel.Range
        '
        rgTarget.Cells(1, -1).Value = rgTarget.Row - 1
        rgTarget.Cells(1, 0).Value = AppNames("i_ENTITY_ID").RefersToRange.Value
        '
        If CDate(txtWhen.Text) <= AppNames("InitialisationDate").RefersToRange.Value Then
            rgTarget.Cells(1, 1).Value = AppNames("InitialisationDate").RefersToRange.Value
        Else
            rgTarget.Cells(1, 1).Value = CDate(txtWhen.Text)
        End If
        rgTarget.Cells(1, 2).Value = txtWhy.Text

        rgTarget.Cells(1, 3).Value = txtWho.Text

        ' Integer division keeps the leading digits: an lAcctID of 410123 gives 41, and the amount
        ' is then stored as typed without any exchange rate. Any other account is converted by the
        ' rate, for example 100 at 1.5 becomes 150.
        If lAcctID \ 10000 = 41 Then
            rgTarget.Cells(1, 4).Value = CDbl(Trim(txtHowMuch.Text))
        Else
                If IsNumeric(txtHowMuch.Text) And IsNumeric(txtExchRate.Text) Then
                    rgTarget.Cells(1, 4).Value = CDbl(txtHowMuch.Text) * CDbl(txtExchRate.Text)
                Else
                    MsgBox("Both the HowMuch and the ExchangeRate must contain numbers")
                    ' Clears only columns 1 to 4, then exits with DoSave still False.
                    rgTarget.Cells(1, 1).Resize(1, 4).ClearContents()
                    Exit Function
                End If
        End If
        rgTarget.Cells(1, 5).Value = SelectedWhich
        rgTarget.Cells(1, 6).Value = cboWhat.Text
        rgTarget.Cells(1, 7).Value = cboHow.Text
        '
        strWhichList = SelectedWhich & "List"
        '
        '       Seek match in main list of Accounts
        '
        rgIn1 = AppNames(strWhichList).RefersToRange
        'find a specified row with an exact value
        rgGroup1 = rgIn1.Find(cboWhat.Text, LookIn:=Excel.XlFindLookIn.xlValues, LookAt:=Excel.XlLookAt.xlWhole, SearchDirection:=Excel.XlSearchDirection.xlNext)
        ' When Find returns nothing, the list's first cell is compared directly, and only after
        ' that is the search widened to 22 columns starting at the list's first column.
        If rgGroup1 Is Nothing Then
            If rgIn1.Cells(1, 1).Value = cboWhat.Text Then
                rgGroup1 = rgIn1.Cells(1, 1)
            Else
                rgIn1 = AppNames(strWhichList).RefersToRange.Resize(, 22)
                rgGroup1 = rgIn1.Find(cboWhat.Text, LookIn:=Excel.XlFindLookIn.xlValues, LookAt:=Excel.XlLookAt.xlWhole, SearchDirection:=Excel.XlSearchDirection.xlNext)
            End If
        End If
        ' Offset of the matched column from the list's first column, less one. For example, with
        ' the list starting in column C (3) and the match in E (5), the offset is 1. A match in
        ' the first column gives -1, which is raised to 0 below. A What found in no list leaves
        ' its side of the entry empty.
        blReceipt = False
        If Not (rgGroup1 Is Nothing) Then    'Not in 'ProfitLoss' item, in "ReceiptsList" or the "PaymentsList"
            lAcct1 = rgGroup1.Column - rgIn1.Column - 1

            If lAcct1 < 0 Then lAcct1 = 0
            'so range rgGroup1 is one before the column of Accounts
            vSum1 = xlApp.Intersect(rgIn1.EntireColumn, rgGroup1.EntireRow).Cells(1, 2).Value + lAcct1
            ' An "R" in the row's xxPaymentReceipt cell routes the code to column 9; anything else
            ' sends it to column 8.
            blReceipt = (xlApp.Intersect(AppNames("xxPaymentReceipt").RefersToRange, rgGroup1.EntireRow).Value = "R")

            If blReceipt Then rgTarget.Cells(1, 9).Value = vSum1 Else rgTarget.Cells(1, 8).Value = vSum1
        End If

        'Seek match in RECEIPT or PAYMENT Money List now
        '
        If cboHow.Enabled Then
            ' The What lookup's flag chooses between the receipt and payment money lists.
            rgIn2 = AppNames(IIf(blReceipt, "ReceiptMoneyList", "PaymentMoneyList")).RefersToRange
            rgGroup2 = rgIn2.Find(cboHow.Text, LookIn:=Excel.XlFindLookIn.xlValues, LookAt:=Excel.XlLookAt.xlWhole, SearchDirection:=Excel.XlSearchDirection.xlNext)
            If rgGroup2 Is Nothing Then
                If rgIn2.Cells(1, 1).Value = cboHow.Text Then
                    rgGroup2 = rgIn2.Cells(1, 1)
                Else
                    rgIn2 = AppNames(IIf(blReceipt, "ReceiptMoneyList", "PaymentMoneyList")).RefersToRange.Resize(, 22)
                    rgGroup2 = rgIn2.Find(cboHow.Text, LookIn:=Excel.XlFindLookIn.xlValues, LookAt:=Excel.XlLookAt.xlWhole, SearchDirection:=Excel.XlSearchDirection.xlNext)
                End If
            End If

            ' The flag is reset so that the How match's own row decides its column. If both
            ' matches resolve to the same column, the How code overwrites the What code.
            blReceipt = False
            If Not (rgGroup2 Is Nothing) Then
                lAcct2 = rgGroup2.Column - rgIn2.Column - 1

                If lAcct2 < 0 Then lAcct2 = 0
                vSum2 = xlApp.Intersect(rgIn2.EntireColumn, rgGroup2.EntireRow).Cells(1, 2).Value + lAcct2
                blReceipt = (xlApp.Intersect(AppNames("xxPaymentReceipt").RefersToRange, rgGroup2.EntireRow).Value = "R")

                If blReceipt Then rgTarget.Cells(1, 9).Value = vSum2 Else rgTarget.Cells(1, 8).Value = vSum2
            End If
        End If
        'at last - stamp time of entry at columns
        rgTarget.Cells(1, 10).Value = AppFunction.Round(Now.ToOADate, 5)
        ' Each formula takes the integer of the first two characters of its named cell. Writing
        ' back its own value then replaces the formula with a fixed result, so later edits cannot
        ' change it.
        rgTarget.Cells(1, 11).formula = "=IFERROR(INT(LEFT(j_DEBIT,2)),EmptyString)"
        rgTarget.Cells(1, 11).Value = rgTarget.Cells(1, 11).Value
        rgTarget.Cells(1, 12).formula = "=IFERROR(INT(LEFT(j_CREDIT,2)),EmptyString)"
        rgTarget.Cells(1, 12).Value = rgTarget.Cells(1, 12).Value

        rgTarget = AppNames("Area_Transactions").RefersToRange
        ' The sort range starts two columns left of the area, to include the columns written at -1
        ' and 0, and is 7 columns wider. A 10-column area therefore sorts 17 columns. Header xlNo
        ' means the top row is sorted too.
        rgSort = rgTarget.Offset(, -2).Resize(, (rgTarget.Columns.Count) + 4 + 3)
        rgSort.Sort( _
            Key1:=AppNames("FirstColumn").RefersToRange, Order1:=Excel.XlSortOrder.xlAscending, _
            Key2:=AppNames("SecondColumn").RefersToRange, Order2:=Excel.XlSortOrder.xlAscending, _
            Key3:=AppNames("ThirdColumn").RefersToRange, Order3:=Excel.XlSortOrder.xlAscending, _
            Header:=Excel.XlYesNoGuess.xlNo, Orientation:=Excel.XlSortOrientation.xlSortColumns)

        ' A failed save is told, and DoSave returns False so the entry stays on screen.
        On Error Resume Next
        simplifY.Save()
        If Err.Number <> 0 Then
            MsgBox("The workbook could not be saved: " & Err.Description, MsgBoxStyle.Critical, "SollaVex-SAApp")
            Exit Function
        End If
        On Error GoTo 0
        DoSave = True
    End Function
    ''' <summary>
    ''' Appends one foreign-exchange row to FXSchedule's current region, using the entry's date,
    ''' currency, rate and amount.
    ''' </summary>
    Public Sub UpdateFXSchedule()
        Dim strColumns As String = ""
        Dim rgExceptions As Excel.Range = Nothing
        '
        With AppNames("FXSchedule").RefersToRange.CurrentRegion
            If AppFunction.CountA(.Columns(1)) = 1 Then
                rgExceptions = .Rows(2) 'if empty, then use the first row
            Else        ' otherwise at the end of the List
                ' CountA counts the filled cells in the first column, header included, so a header
                ' with 3 entries gives 4 and the new row is row 5. This assumes the column has no
                ' gaps.
                rgExceptions = .Rows(AppFunction.CountA(.Columns(1)) + 1)
            End If
        End With
        '
        With rgExceptions
            .Cells(1, 1) = AppNames("i_ENTITY_ID").RefersToRange.Value
            .Cells(1, 2) = CDate(txtWhen.Text)
            .Cells(1, 3) = cboCCY.Text
            ' CDbl throws if the text is not numeric; this method has no handler for that.
            .Cells(1, 4) = CDbl(txtExchRate.Text)
            .Cells(1, 5) = CDbl(txtHowMuch.Text)
            ' Column 6 is rate times amount: 1.5 and 200 give 300.
            .Cells(1, 6) = CDbl(.Cells(1, 4) * .Cells(1, 5))
        End With

    End Sub
    '
    '
    Public Sub ClearEntryScreen()
        ' Resets every entry control to its default. The date comes from dtPicker in long format,
        ' the currency becomes "NGN" and the rate becomes "1.000". Because the combo items are
        ' emptied, the What and How lists must be reloaded before the next entry.
        With Me
            .txtWhen.Text = FormatDateTime(.dtPicker.Value, DateFormat.LongDate)
            .cboWhat.Items.Clear()
            .cboWhat.Text = Nothing
            .cboHow.Items.Clear()
            .cboHow.Text = Nothing
            .txtHowMuch.Clear()
            .cboCCY.Text = "NGN"
            .txtExchRate.Text = "1.000"
            .txtWho.Clear()
            .txtWhy.Clear()
            .optSales.Checked = False
            .optPersonal.Checked = False
            .optPeople.Checked = False
            .optOperations.Checked = False
            .optFinance.Checked = False
            .optAssets.Checked = False
        End With

    End Sub

    Private Sub imgColours_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgColours.Click


        ' ManageColours runs first, so the AppColour values read below are the ones it leaves
        ' behind.
        ManageColours()

        If blListEntriesView Then
            lvwItem = New ListViewItem
            With lvwPaper

                For RowCntr = 0 To .Items.Count - 1
                    lvwItem = .Items(RowCntr)

                    ' Rows alternate backgrounds: row 0 gets AppColour4, row 1 gets AppColour5,
                    ' and so on. Every row's text uses AppColour1.
                    If RowCntr Mod 2 = 0 Then
                        lvwItem.ForeColor = ColorTranslator.FromOle(AppColour1)
                        lvwItem.BackColor = ColorTranslator.FromOle(AppColour4)
                    Else
                        lvwItem.ForeColor = ColorTranslator.FromOle(AppColour1)
                        lvwItem.BackColor = ColorTranslator.FromOle(AppColour5)
                    End If

                Next
            End With
        Else
            ' When the list view is not showing, the report is rebuilt instead of recoloured row
            ' by row.
            LoadReport()
        End If
        '
        '
    End Sub

End Class
