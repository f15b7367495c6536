' Checks and completes one cell of the voucher line grid while the form is in an entry mode. When
' the help key is flagged, it first opens a lookup or date picker for the current column and
' writes the choice into the row. It then looks at the same column again: code columns are checked
' against their master table, and on a match the description cell is filled. Help columns (names
' starting "H_") open their picker and check the result in a single step. Problems are reported
' through the shared mErrMessage plus a beep, and RefrTotal always runs last.
Imports System.Data.Odbc
Imports System.Math
Imports vb = Microsoft.VisualBasic
Partial Public Class VoucherUpdateForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Does nothing unless AddMode is positive, the grid is editable and it has at least one row.
    ''' Because And does not short-circuit, all three conditions are evaluated every time.
    ''' CurrentCell and CurrentRow are assumed to be set once the guard passes.
    ''' </summary>
    Private Sub Datagridupdate1(ByVal M_RowIndex As Double, ByVal MIs_HelpKey As Boolean, ByVal MIsEdit As Boolean)

        If AddMode > 0 And DataGridView1.ReadOnly = False And DataGridView1.RowCount > 0 Then
            ' Clears any earlier status text with a single space before new checks run.
            txtMessage.Text = " "
            ' The help-key pass only fills the cell. The validation block below runs afterwards
            ' for the same column, so a code picked here is checked at once.
            If MIs_HelpKey = True Then
                With DataGridView1
                    ' UCase makes the column-name match case-insensitive, so "AcctCode" and
                    ' "ACCTCODE" take the same branch.
                    If UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "ACCTCODE" Then
                        ' Each lookup gets the row's branch code through Val, so a blank or
                        ' non-numeric branch cell is passed as 0.
                        DataGridView1.CurrentRow.Cells("acctcode").Value = HelpModule.HelpShow("acctcode", Me.Name, "", "acctcode", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "REFDATE" Then
                        ' Resetting the flag first means a stale True from an earlier pick cannot
                        ' cause a write when this dialog is cancelled.
                        DLLModule.SelectPickDate = False
                        With New ADPickDate
                            .ShowDialog()
                        End With
                        If DLLModule.SelectPickDate = True Then
                            ' The date is stored as eight-digit text in year, month, day order
                            ' rather than as a Date value.
                            DataGridView1.CurrentRow.Cells("REFDATE").Value = Format(DLLModule.sPickDate, "yyyyMMdd")
                        End If
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "BRANCODE" Then
                        DataGridView1.CurrentRow.Cells("brancode").Value = HelpModule.HelpShow("brancode", Me.Name, "", "brancode", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "PROJCODE" Then
                        DataGridView1.CurrentRow.Cells("projcode").Value = HelpModule.HelpShow("projcode", Me.Name, "", "projcode", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                        DataGridView1.CurrentRow.Cells("locacode").Value = HelpModule.HelpShow("locacode", Me.Name, "", "locacode", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                        DataGridView1.CurrentRow.Cells("itemcode").Value = HelpModule.HelpShow("itemcode", Me.Name, "", "itemcode", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "REFITEMCODE" Then
                        DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpModule.HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "PKNGUNIT" Then
                        ' Unlike the other columns, this lookup pairs the key "unitcode" with the
                        ' field "unitdesc", and its result goes into the pkngunit cell.
                        DataGridView1.CurrentRow.Cells("pkngunit").Value = HelpModule.HelpShow("unitcode", Me.Name, "", "unitdesc", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "PCTRCODE" Then
                        DataGridView1.CurrentRow.Cells("PCTRCODE").Value = HelpModule.HelpShow("PCTRCODE", Me.Name, "", "PCTRCODE", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    End If
                    ' Returns focus to the grid after the modal dialog closes.
                    .Focus()
                End With
            End If

            ' Runs whether or not the help key was pressed, so every exit from a code column is
            ' checked.
            With DataGridView1
                If UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "ACCTCODE" Then
                    ' A null or non-positive iscancel or inactive value counts as a live account.
                    ' Any positive value hides the account.
                    mQuery = "Select * from glaccts "
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) "
                    mQuery = mQuery & "and (inactive is null or inactive<=0) "
                    ' The branch is inserted as a number through Val. The account code is quoted,
                    ' with single quotes doubled, so a code such as AB'1 is sent as 'AB''1'.
                    ' Appending "" turns a Nothing cell into an empty string.
                    mQuery = mQuery & "and brancode=" & Val(DataGridView1.CurrentRow.Cells("brancode").Value) & " and acctcode='" & Replace(DataGridView1.CurrentRow.Cells("acctcode").Value & "", "'", "''") & "' "
                    Dim mData As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                    mErrMessage = " "
                    ' When no row matches, an error is raised only if the cell holds non-blank
                    ' text. A blank code leaves mErrMessage at " " and no beep sounds.
                    If mData.Rows.Count <= 0 Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("acctcode").Value)) > 0 Then
                            mErrMessage = "Invalid Code, please enter a valid one!"
                            Beep()
                        End If
                    Else
                        ' A matching row whose acctcode is null is treated like no match.
                        If IsDBNull(mData.Rows(0)("acctcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("acctcode").Value)) > 0 Then
                                mErrMessage = "Invalid Code, please enter a valid one!"
                                Beep()
                            End If
                        Else
                            ' A null description is stored as an empty string.
                            DataGridView1.CurrentRow.Cells("acctdesc").Value = IIf(IsDBNull(mData.Rows(0)("acctdesc")) = True, "", mData.Rows(0)("acctdesc"))
                            ' An account with ctrldetl of 1 or less is rejected, while 2 or more
                            ' passes. The description has already been filled, so a rejected
                            ' account still shows its name.
                            If Val(mData.Rows(0)("ctrldetl")) <= 1 Then
                                mErrMessage = "Entry is not allowed in Control Account!"
                                Beep()
                            End If
                        End If
                    End If

                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "H_ACCTCODE" Then
                    ' The help column always opens the picker and needs no help key. It then
                    ' repeats the ACCTCODE check on whatever was returned.
                    DataGridView1.CurrentRow.Cells("acctcode").Value = HelpModule.HelpShow("acctcode", Me.Name, "", "acctcode", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    mQuery = "Select * from glaccts "
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) "
                    mQuery = mQuery & "and (inactive is null or inactive<=0) "
                    mQuery = mQuery & "and brancode=" & Val(DataGridView1.CurrentRow.Cells("brancode").Value) & " and acctcode='" & Replace(DataGridView1.CurrentRow.Cells("acctcode").Value & "", "'", "''") & "' "
                    Dim mData As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                    mErrMessage = " "
                    If mData.Rows.Count <= 0 Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("acctcode").Value)) > 0 Then
                            mErrMessage = "Invalid Code, please enter a valid one!"
                            Beep()
                        End If
                    Else
                        If IsDBNull(mData.Rows(0)("acctcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("acctcode").Value)) > 0 Then
                                mErrMessage = "Invalid Code, please enter a valid one!"
                                Beep()
                            End If
                        Else
                            DataGridView1.CurrentRow.Cells("acctdesc").Value = IIf(IsDBNull(mData.Rows(0)("acctdesc")) = True, "", mData.Rows(0)("acctdesc"))
                            If Val(mData.Rows(0)("ctrldetl")) <= 1 Then
                                mErrMessage = "Entry is not allowed in Control Account!"
                                Beep()
                            End If
                        End If
                    End If
                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "PROJCODE" Then
                    mQuery = "Select * from glprojects "
                    ' The project code is inserted unquoted through Val and with no branch filter.
                    ' Text such as "A1" becomes 0, so it is looked up as project 0.
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) and projcode=" & Val(DataGridView1.CurrentRow.Cells("projcode").Value) & " "
                    Dim mData As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                    mErrMessage = " "
                    If mData.Rows.Count <= 0 Then
                        ' The blank test uses the raw cell text, not the Val result. "A1"
                        ' therefore counts as entered and raises the error if project 0 is not
                        ' found.
                        If Len(Trim(DataGridView1.CurrentRow.Cells("projcode").Value)) > 0 Then
                            mErrMessage = "Invalid Code, please enter a valid one!"
                            Beep()
                        End If
                    Else
                        If IsDBNull(mData.Rows(0)("projcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("projcode").Value)) > 0 Then
                                mErrMessage = "Invalid Code, please enter a valid one!"
                                Beep()
                            End If
                        Else
                            DataGridView1.CurrentRow.Cells("projdesc").Value = IIf(IsDBNull(mData.Rows(0)("projdesc")) = True, "", mData.Rows(0)("projdesc"))
                        End If
                    End If

                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "H_PROJCODE" Then
                    ' Picks a project and then applies the same check as the PROJCODE branch.
                    DataGridView1.CurrentRow.Cells("projcode").Value = HelpModule.HelpShow("projcode", Me.Name, "", "projcode", Val(DataGridView1.CurrentRow.Cells("brancode").Value), "")
                    mQuery = "Select * from glprojects "
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) and projcode=" & Val(DataGridView1.CurrentRow.Cells("projcode").Value) & " "
                    Dim mData As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                    mErrMessage = " "
                    If mData.Rows.Count <= 0 Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("projcode").Value)) > 0 Then
                            mErrMessage = "Invalid Code, please enter a valid one!"
                            Beep()
                        End If
                    Else
                        If IsDBNull(mData.Rows(0)("projcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("projcode").Value)) > 0 Then
                                mErrMessage = "Invalid Code, please enter a valid one!"
                                Beep()
                            End If
                        Else
                            DataGridView1.CurrentRow.Cells("projdesc").Value = IIf(IsDBNull(mData.Rows(0)("projdesc")) = True, "", mData.Rows(0)("projdesc"))
                        End If
                    End If

                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "H_REFNO" Then
                    ' This reference lookup is keyed by the row's raw account code, not a branch
                    ' number. Its result is stored without any check.
                    DataGridView1.CurrentRow.Cells("refno").Value = HelpModule.HelpShow("SALES_REFNO", Me.Name, "", "RefNo", DataGridView1.CurrentRow.Cells("acctcode").Value, "")
                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "H_REFDATE" Then
                    ' Same picker handling as the help-key date pass above, but reached from the
                    ' help column.
                    DLLModule.SelectPickDate = False
                    With New ADPickDate
                        .ShowDialog()
                    End With
                    If DLLModule.SelectPickDate = True Then
                        DataGridView1.CurrentRow.Cells("REFDATE").Value = Format(DLLModule.sPickDate, "yyyyMMdd")
                    End If
                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "H_REMARKS" Then
                    ' Copies the line's remarks into the remarks box and shows its panel. The grid
                    ' cell is not written here.
                    remarks.Text = DataGridView1.CurrentRow.Cells("remarks").Value
                    ShowRemarks.Visible = True
                    remarks.Focus()

                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "BRANCODE" Then
                    ' Branch codes are checked by number alone, with only the cancel flag
                    ' filtered.
                    mQuery = "Select * from adbranches "
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(DataGridView1.CurrentRow.Cells("brancode").Value) & " "
                    Dim mData As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                    mErrMessage = " "
                    If mData.Rows.Count <= 0 Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("brancode").Value)) > 0 Then
                            mErrMessage = "Invalid Code, please enter a valid one!"
                            Beep()
                        End If
                    Else
                        If IsDBNull(mData.Rows(0)("brancode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("brancode").Value)) > 0 Then
                                mErrMessage = "Invalid Code, please enter a valid one!"
                                Beep()
                            End If
                        Else
                            DataGridView1.CurrentRow.Cells("brandesc").Value = IIf(IsDBNull(mData.Rows(0)("brandesc")) = True, "", mData.Rows(0)("brandesc"))
                        End If
                    End If
                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "H_BRANCODE" Then
                    ' Passes 0 as the branch argument, unlike the other lookups, because the
                    ' branch itself is being chosen. The pick is then checked like a typed branch.
                    DataGridView1.CurrentRow.Cells("brancode").Value = HelpModule.HelpShow("brancode", Me.Name, "", "brancode", 0, "")
                    mQuery = "Select * from adbranches "
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(DataGridView1.CurrentRow.Cells("brancode").Value) & " "
                    Dim mData As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                    mErrMessage = " "
                    If mData.Rows.Count <= 0 Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("brancode").Value)) > 0 Then
                            mErrMessage = "Invalid Code, please enter a valid one!"
                            Beep()
                        End If
                    Else
                        If IsDBNull(mData.Rows(0)("brancode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("brancode").Value)) > 0 Then
                                mErrMessage = "Invalid Code, please enter a valid one!"
                                Beep()
                            End If
                        Else
                            DataGridView1.CurrentRow.Cells("brandesc").Value = IIf(IsDBNull(mData.Rows(0)("brandesc")) = True, "", mData.Rows(0)("brandesc"))
                        End If
                    End If
                End If

            End With


            ' Totals are recalculated after every pass, even when a code was rejected. mErrMessage
            ' is left set for other code and is not displayed here.
            RefrTotal()


            Exit Sub

        End If

    End Sub
End Class
