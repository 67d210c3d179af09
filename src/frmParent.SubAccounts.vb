Imports Microsoft.Office.Interop

Partial Public Class frmParent
    Inherits System.Windows.Forms.Form

    ' --- for listing the entries and summary
    ' --------------------------------------------------------------------------

    Public Sub AddRemoveSubAccount(Optional ByVal blWhat As Boolean = True, Optional ByVal blInsert As Boolean = True)

        'allocate a name for the sub account and insert the name into the list 
        'resort the list and save the entry to the  db - dont need to save as 
        ' nothing will be entered and we will reload account later UNLESS und sr or fx
        ' - unless account or undersr or FX
        ' draw a new list and set the displayed value to the sub account inserted
        'so puting in TYPE will rewrite name- small l and o

        Dim iFound As Integer
        Dim strNewName As String = ""
        rgFound = AppNames.Item("xx_ACCOUNT_NAME").RefersToRange

        ' A failed Match raises an error here; with Resume Next the assignment is skipped and
        ' iFound keeps the 0 set below, which means "not a base account name".
        On Error Resume Next

        iFound = 0

        If blWhat Then
            If cboWhat.Text <> "" Then
                ' Match type 0 is an exact match, and the result is the 1-based row within the
                ' account name range.
                iFound = AppFunction.Match(cboWhat.Text, rgFound, 0)
            Else
                MsgBox("Select an item before Inserting or Deleting")
                Exit Sub
            End If
        Else
            If cboHow.Text <> "" Then
                iFound = AppFunction.Match(cboHow.Text, rgFound, 0)
            Else
                MsgBox("Select an item before Inserting or Deleting")
                Exit Sub
            End If
        End If
        On Error GoTo 0
        ' ColCntr stays 0 only when the name matched the base column. Otherwise it holds the
        ' sub-account offset where the name was found.
        ColCntr = 0
        If iFound = 0 Then
            'is the item a baseline ?
            On Error Resume Next
            ' if this gen and one of the 7 accounts - only set up subaccounts in one account - not for every gen
            For ColCntr = 1 To 20
                ' Offset 1 + ColCntr looks at column 2 + ColCntr of the name range. The delete
                ' further down clears that same column.
                iFound = AppFunction.Match(IIf(blWhat, cboWhat, cboHow).Text, rgFound.Offset(, 1 + ColCntr), 0)
                If iFound > 0 Then
                    Exit For
                End If
            Next ColCntr
            On Error GoTo 0
            ' A name found in no account has no row to add to or remove from.
            If iFound = 0 Then
                MsgBox("Select an item before Inserting or Deleting")
                Exit Sub
            End If
        End If
        ' cntr is now on 0 until 18, based on the cached value column
        '------------------------------------------------------------------------------------------------------
        If blInsert Then
            'Insert a blank value in the first column after the Sub category

            Do
                strNewName = InputBox("Please enter the name of the new sub account")
                ' if the name already exists - try again etc
                If strNewName = "" Then
                    Exit Sub
                ElseIf rgFound.Resize(, 22).Find(strNewName, , , 1) Is Nothing Then
                    Exit Do
                Else
                    MsgBox("That name is already in use. Please use another name", vbCritical, "SollaVex-SAApp")
                End If
            Loop

            'if the item in the list is a Baseline and has no subAccounts - insert in col3 so the item is changed in the list
            'if PL and R or E and P- dont want to wade thru a bill when they have no entries
            'if the gen has no subaccounts and this list is called from BS - just change the name of the first account
            'if its a das R or Fx then change the value from 11 to 02 and the names of the first 2 autoinsert 02

            If ColCntr = 0 And Len(rgFound.Cells(iFound, 3).value) = 0 Then
                rgFound.Cells(iFound, 3).value = strNewName
            Else
                'insert the name in the list in the first column - the top value will always be not null account`and undersr-11,12 
                If rgFound.Cells(iFound, 1).End(Excel.XlDirection.xlToRight).column - AppNames.Item("xx_ACCOUNT_NAME").RefersToRange.Column <= 20 Then
                    rgFound.Cells(iFound, 1).End(Excel.XlDirection.xlToRight).Cells(1, 2).value = strNewName
                    ' The re-sort keeps the sub-account names alphabetical and moves blanks to the
                    ' end of the row.
                    rgFound.Cells(iFound, 3).resize(, 20).Sort(Key1:=rgFound.Cells(iFound, 3), Order1:=Excel.XlSortOrder.xlAscending, Orientation:=Excel.XlSortOrientation.xlSortRows)
                Else
                    MsgBox("You cannot insert more than 20 SubAccounts!")
                    Exit Sub
                End If

            End If
        ElseIf blInsert = False Then
            ' deleting not an underaccount - if cntr =0 then you are deleting 
            'cntr>0 get rid of it and move the rest back 
            If ColCntr = 0 Then
                MsgBox("You cannot delete a Base Account", vbCritical + vbOKOnly, "SollaVex-SAApp")
                Exit Sub
            Else
                rgFound.Cells(iFound, 2 + ColCntr).ClearContents()
                ' After the clear, sorting pushes the blank cell to the end. This keeps the names
                ' contiguous, which LoadSubAccountList needs because it stops at the first empty
                ' cell.
                rgFound.Cells(iFound, 3).resize(, 20).Sort(Key1:=rgFound.Cells(iFound, 3), Order1:=Excel.XlSortOrder.xlAscending, Orientation:=Excel.XlSortOrientation.xlSortRows)
            End If
        End If
        'redraw the list
        With IIf(blWhat, cboWhat, cboHow)
            .Items.Clear()
            .Text = Nothing
            For i = 1 To 20
                ' Blank cells among the 20 sub-account columns are skipped, not added as empty
                ' items.
                If Len(rgFound.Cells(iFound, 3).cells(1, i).value) > 0 Then
                    .items.add(rgFound.Cells(iFound, 3).cells(1, i).value)
                End If
            Next
            .selectedindex = -1
        End With

        MsgBox("SubAccount " & IIf(blInsert, "Added", "Removed"))
        Exit Sub 'dont goto to add account name or currency here but after user clicks save
        'they just need to rightclick on the new account in this case the fx accounts and save fx

    End Sub
    Sub LoadHowList()

        'this is the same findlook process as in LoadSubAccount
        If cboHow.Enabled = False Then
            ' When cboHow is disabled, the payment list is left as it was.
            Exit Sub
        End If
        Dim strWhatList As String = SelectedWhich() & "List"
        rgWhatList = AppNames.Item(strWhatList).RefersToRange

        cboHow.Items.Clear()
        cboHow.Text = Nothing

        On Error Resume Next
        iFound = 0
        iFound = xlApp.worksheetfunction.Match(cboWhat.Text, rgWhatList, 0)
        ' This is reset so that a target from an earlier call is not reused when Match fails.
        rgTarget = Nothing
        If iFound > 0 Then
            rgTarget = rgWhatList.cells(iFound, 1)
        End If
        On Error GoTo 0
        If Not rgTarget Is Nothing Then
            ' The R or P marker comes from the xxPaymentReceipt column on the matched row.
            strHowList = xlApp.Intersect(rgTarget.EntireRow, AppNames.Item("xxPaymentReceipt").RefersToRange).Value
        Else
            On Error Resume Next
            ' When the name is not a base account, the sub-account columns are searched instead.
            ' These start two columns right of the list and are 20 wide.
            rgTarget = rgWhatList.Offset(0, 2).Resize(rgWhatList.Rows.Count, 20).Find(cboWhat.Text, , , , , 1)
            On Error GoTo 0
            If Not rgTarget Is Nothing Then
                ' Cells(1, 0) is the cell one column left of the list on the found row.
                strHowList = xlApp.Intersect(rgWhatList, rgTarget.EntireRow).Cells(1, 0).Value
            End If
        End If

        ' Any value other than "R" loads the payment list. That includes an empty value, or one
        ' left over from a previous call because strHowList is a class field.
        rgTarget = AppNames.Item(IIf(strHowList = "R", "ReceiptMoneyList", "PaymentMoneyList")).RefersToRange

        For i = 1 To rgTarget.Cells.Count
            If Len(rgTarget.cells(i, 1).value) > 0 Then
                cboHow.Items.Add(rgTarget.cells(i, 1).value)
            End If
        Next


    End Sub
    Private Sub cboHow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHow.TextChanged

        rgWhatList = AppNames.Item("xx_ACCOUNT_NAME").RefersToRange

        iFound = 0

        On Error Resume Next
        iFound = xlApp.worksheetfunction.Match(cboHow.Text, rgWhatList, 0)
        If iFound > 0 Then
            ' This points at column 3, where LoadSubAccountList starts reading rightwards.
            rgTarget = rgWhatList.cells(iFound, 3)

            If Len(rgTarget.value) <> 0 Then LoadSubAccountList(False)

        End If
        On Error GoTo 0

    End Sub
    Private Sub cboWhat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhat.TextChanged


        strWhatList = SelectedWhich() & "List"
        rgWhatList = AppNames.Item(strWhatList).RefersToRange
        iFound = 0
        On Error Resume Next
        iFound = xlApp.worksheetfunction.Match(cboWhat.Text, rgWhatList, 0)
        If iFound > 0 Then
            rgTarget = rgWhatList.cells(iFound, 3)


            ' An account with sub-accounts shows them in the same combo box. Otherwise the payment
            ' methods are loaded.
            If Len(rgTarget.value) <> 0 Then
                LoadSubAccountList(True)
            Else
                LoadHowList()
            End If
        Else
            LoadHowList()
        End If
        On Error GoTo 0

        ' "fx *" matches any name starting with "fx " in any case. The currency and rate fields
        ' are shown only for those entries.
        lblCCY.Visible = LCase(cboWhat.Text) Like "fx *"
        cboCCY.Visible = LCase(cboWhat.Text) Like "fx *"
        txtExchRate.Visible = LCase(cboWhat.Text) Like "fx *"
        lblExchRate.Visible = LCase(cboWhat.Text) Like "fx *"


    End Sub
    Sub LoadSubAccountList(Optional ByVal blWhat As Boolean = True)

        'since the sub account for the listing window for when and how are the same except the following, i have made one proc for both lists

        sTemp = IIf(blWhat, cboWhat, cboHow).Text ' stores the current selection as it will be cleared here
        ' The caller must set rgTarget to the first sub-account cell before calling this.
        ColCntr = 1
        With IIf(blWhat, cboWhat, cboHow)
            .Items.Clear()

            ' Reading stops at the first blank cell, so a gap in the row hides every name after
            ' it.
            Do While Len(rgTarget.cells(1, ColCntr).value) <> 0
                .Items.Add(rgTarget.cells(1, ColCntr).value)
                ColCntr = ColCntr + 1
            Loop

        End With

    End Sub

    Private Sub cmdClearEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs)


        ClearEntryScreen()

    End Sub
    Private Sub cmdSaveEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveTransactionEntry()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' Excel is disconnected before the form closes.
        DisConnectExcel()

        Me.Close()


    End Sub



    Private Sub lvwPaper_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwPaper.ColumnClick

        Dim new_sorting_column As ColumnHeader
        Dim sort_order As System.Windows.Forms.SortOrder
        'dont let the user sort the transaction page- will screw up going next and previous dates
        If blListEntriesView = False Then Exit Sub

        new_sorting_column = Me.lvwPaper.Columns(e.Column)

        If (m_SortingColumn Is Nothing) Then
            sort_order = System.Windows.Forms.SortOrder.Ascending
        Else

            If (new_sorting_column.Equals(m_SortingColumn)) Then
                ' Same column. Switch the sort order.
                If (m_SortingColumn.Text.StartsWith("> ")) Then
                    sort_order = System.Windows.Forms.SortOrder.Descending
                Else
                    sort_order = System.Windows.Forms.SortOrder.Ascending
                End If
            Else
                ' New column. Sort ascending.
                sort_order = System.Windows.Forms.SortOrder.Ascending
            End If
            ' Remove the old sort indicator.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        ' Display the new sort order.
        m_SortingColumn = new_sorting_column

        If (sort_order = System.Windows.Forms.SortOrder.Ascending) Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        Me.lvwPaper.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)

        ' Sort.
        Me.lvwPaper.Sort()

        lvwItem = New ListViewItem
        With lvwPaper

            ' Colours alternate by position, so rows are re-striped after every sort.
            For RowCntr = 0 To .Items.Count - 1
                lvwItem = .Items.Item(RowCntr)
                If RowCntr Mod 2 = 0 Then
                    lvwItem.ForeColor = System.Drawing.ColorTranslator.FromOle(AppColour1)
                    lvwItem.BackColor = System.Drawing.ColorTranslator.FromOle(AppColour4)
                Else
                    lvwItem.ForeColor = System.Drawing.ColorTranslator.FromOle(AppColour1)
                    lvwItem.BackColor = System.Drawing.ColorTranslator.FromOle(AppColour5)
                End If
            Next

        End With


    End Sub
    Private Sub cmdSaveEntry_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveEntry.Click

        SaveTransactionEntry()

    End Sub


    ' --------------------------------------------------------------------------

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        ' Navigation does nothing while index 0 is selected in either combo box.
        If cboReportFrequency.SelectedIndex = 0 Then
            Exit Sub
        End If
        If cboReports.SelectedIndex = 0 Then
            Exit Sub
        End If

        ' The workbook supplies the next start date. It is applied only while it does not pass
        ' LatestDate.
        If AppNames.Item("IncrementStartdate").RefersToRange.Value <= AppNames.Item("LatestDate").RefersToRange.Value Then
            AppNames.Item("startdate").RefersToRange.Value = AppNames.Item("IncrementStartdate").RefersToRange.Value
            LoadReport()
        End If

    End Sub


    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click

        If cboReportFrequency.SelectedIndex = 0 Then
            Exit Sub
        End If
        If cboReports.SelectedIndex = 0 Then
            Exit Sub
        End If


        ' Moving back is limited to EarliestDate in the same way.
        If AppNames.Item("DecrementStartdate").RefersToRange.Value >= AppNames.Item("EarliestDate").RefersToRange.Value Then
            AppNames.Item("startdate").RefersToRange.Value = AppNames.Item("DecrementStartdate").RefersToRange.Value
            LoadReport()
        End If

    End Sub

    Private Sub cmdNext_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.MouseHover
        ToolStripStatusLabel1.Text = "View next period"

    End Sub


    Private Sub cmdPrevious_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.MouseHover
        ToolStripStatusLabel1.Text = "View previous period"

    End Sub
End Class
