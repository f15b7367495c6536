' Saves a double-entry voucher from the form: it checks the entry, writes the glmast header and
' replaces the voucher's gltran lines with the grid's rows. cmdsav_Click runs in a fixed order:
' validate, number a new voucher, insert or update the header, mark the old lines, insert the new
' lines, then delete the marked lines. That order keeps the old lines until the new ones are
' written. The other handlers load another voucher into the form through InitReco, or add and
' remove grid rows. CurRec and AddMode carry the form's mode between them.
Imports System.IO

Partial Public Class VoucherUpdateForm
    Inherits System.Windows.Forms.Form

    Private Sub cmdsav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' Totals are refreshed first so that DiffAmnt reflects the grid as it is now before the
        ' balance check reads it.
        RefrTotal()


        ' Each check runs only while misErrors is still zero, so only the first failing check
        ' shows a message.
        misErrors = 0
        If (misErrors <= 0) And (IsDBNull(vochdate.Value)) Then
            MsgBox("Date not properly entered!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If (misErrors <= 0) And (Val(DiffAmnt.Text) <> 0) Then
            MsgBox("Difference must be NIL in order to save the voucher", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        ' The grid's row for a new entry, shown while adding or editing, is not a line.
        If (misErrors <= 0) And (DataGridView1.Rows.Count - IIf(DataGridView1.AllowUserToAddRows, 1, 0) <= 0) Then
            MsgBox("No Child Transactions exist, save will not process further", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors > 0 Then Exit Sub

        ' The period check runs only after the three checks above pass, so the user never gets two
        ' warnings from one save.
        If Not ChckPerd(vochdate.Value) Then
            MsgBox("Invalid Date", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If


        If misErrors > 0 Then Exit Sub

        ' The message box and error state are cleared only once validation has passed, so a
        ' rejected save leaves the previous message showing.
        txtMessage.Text = ""
        misErrors = 0
        mErrMessage = ""

        ' A new voucher number is the yyMM prefix of the voucher date followed by a 4-digit
        ' sequence within that type and month, so the first of a month is prefix & "0001".
        ' A voucher not yet saved (CurRec 0) takes a fresh number at every save, so one that
        ' another user took meanwhile is not reused.
        If (Val(vochno.Text) <= 0) Or CurRec <= 0 Then
            Dim varTemp As String = ""
            mQuery = "select max(vochno) as MaxVochno "
            mQuery = mQuery & "from glmast "
            mQuery = mQuery & "where vochtype='" & SqlText(vochtype.Text) & "' "
            mQuery = mQuery & "and left(vochno,4)='" & Format(vochdate.Value, "yyMM") & "' "
            Dim DT As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
            ' The query returns MaxVochno as DBNull when no voucher of this type exists for the
            ' month. Eight zeros are used only if no row comes back at all.
            If DT.Rows.Count >= 1 Then
                If IsDBNull(DT.Rows(0)("MaxVochno")) Then
                    varTemp = Format(vochdate.Value, "yyMM") & "0001"
                Else
                    ' The highest number is incremented as a value and padded back to eight
                    ' digits. For example, 24050007 becomes 24050008.
                    varTemp = Format(Val(DT.Rows(0)("maxvochno")) + 1, "00000000")
                End If
            Else
                varTemp = "00000000"
            End If
            vochno.Text = varTemp
        End If

        ' This fragment is only the where clause that check_tranexist tests. The header insert
        ' below builds its own statement.
        mQuery = "vochtype='" & SqlText(Trim(vochtype.Text)) & "' "
        mQuery = mQuery & "and vochno='" & SqlText(Trim(vochno.Text)) & "' "
        ' If a header already exists for a voucher being edited (CurRec above 0), no insert is
        ' made and the update below overwrites its fields. A new voucher always inserts, so a
        ' number that another user saved first fails on the key instead of being overwritten.
        If check_tranexist(dsnCompType, dsnCompStr, "glmast", mQuery) And CurRec > 0 Then

        Else
            mQuery = "Insert Into glmast(brancode,vochtype,vochno,"
            mQuery &= "iscancel,cancuser,cancdttm,entruser,entrdttm) "
            mQuery = mQuery & "Values(0,'" & SqlText(vochtype.Text) & "',"
            mQuery = mQuery & "'" & SqlText(Trim(vochno.Text)) & "',"
            ' New headers start uncancelled with empty cancel fields. The creating user and time
            ' are stamped in yyyyMMdd HH:mm form.
            mQuery = mQuery + "0,'','','" & sUserId & "','" & Format(Now, "yyyyMMdd HH:mm") & "'"
            mQuery = mQuery + ")"
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) <= 0 Then
                ' After a successful insert the voucher counts as existing, and a failed insert
                ' stops the save before any lines are touched.
                CurRec = 1
            Else
                MsgBox(mQuery & " - " & mErrMessage, MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        End If

        ' The header is always rewritten on save. The bank and cheque fields are blanked, and
        ' cancellation is reset to 0.
        If Len(Trim(mErrMessage)) <= 0 Then
            mQuery = "Update glmast Set "
            mQuery = mQuery + "vochdate='" & Format(vochdate.Value, "yyyy-MM-dd") & "',"
            mQuery &= "corrcode='',"
            mQuery &= "cheqno='',"
            mQuery &= "cheqdate='',"
            mQuery &= "cheqdrwn='',"
            mQuery &= "iscancel=0,cancuser='',cancdttm='',"
            mQuery &= "docname='" & SqlText(Trim(docname.Text)) & "',"
            mQuery = mQuery & "updtuser='" & sUserId & "',"
            mQuery = mQuery & "updtdttm='" & Format(Now, "yyyyMMdd HH:mm") & "' "
            mQuery = mQuery & "where vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage, MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        End If

        ' The existing lines are only flagged here, not deleted. If inserting the new lines fails,
        ' they can be restored.
        mQuery = "update gltran set iscancel=1 "
        mQuery = mQuery & "Where vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' "
        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(mErrMessage)) > 0 Then
            MsgBox(mQuery & " - " & mErrMessage, MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Dim mQuery2 As String = ""

        Dim mAmount As Double
        Dim mDrAmount As Double
        Dim mCrAmount As Double
        mQuery2 = ""
        ' mtranno restarts at zero, so the saved lines are numbered 1, 2, 3 and so on in grid
        ' order.
        mtranno = 0

        'while we cross and verify the data in the grid, prepare your query too 
        For i = 0 To DataGridView1.Rows.Count - 1
            ' A line with no account is skipped: a cell never typed into holds Nothing, one that
            ' was cleared holds DBNull.
            If IsDBNull(DataGridView1.Rows(i).Cells("acctcode").Value) Or IsNothing(DataGridView1.Rows(i).Cells("acctcode").Value) Then
                Continue For
            Else
                mDrAmount = 0
                If IsDBNull(DataGridView1.Rows(i).Cells("dramount").Value) Then
                Else
                    ' Thousands separators are stripped before Val. For example, "1,250.50" is
                    ' read as 1250.5.
                    mDrAmount = Val(Replace(DataGridView1.Rows(i).Cells("dramount").Value, ",", ""))
                End If
                mCrAmount = 0
                If IsDBNull(DataGridView1.Rows(i).Cells("cramount").Value) Then
                Else
                    mCrAmount = Val(Replace(DataGridView1.Rows(i).Cells("cramount").Value, ",", ""))
                End If
                mAmount = 0
                ' Each line's debit and credit are netted. For example, debit 100 and credit 40
                ' give 60.
                mAmount = mDrAmount - mCrAmount

                ' A line whose debit and credit are both zero is skipped and takes no tranno, so
                ' the numbers stay consecutive.
                If mDrAmount <> 0 Or mCrAmount <> 0 Then
                    mtranno = mtranno + 1
                    mQuery2 += "Insert Into gltran(brancode,vochtype,vochno,tranno,"
                    mQuery2 += "vochdate,acctcode,refno,remarks,acctcorr,"
                    mQuery2 += "projcode,projdesc,"
                    mQuery2 += "amount,drcrtype,drcrsign,dramount,cramount,"
                    mQuery2 += "iscancel) "
                    mQuery2 += "Values("
                    If IsDBNull(DataGridView1.Rows(i).Cells("brancode").Value) Then
                        mQuery2 += "0,"
                    Else
                        mQuery2 += "" & Val(DataGridView1.Rows(i).Cells("brancode").Value) & ","
                    End If
                    mQuery2 += "'" & SqlText(vochtype.Text) & "',"
                    mQuery2 += "'" & SqlText(vochno.Text) & "',"
                    mQuery2 += "" & mtranno & ","
                    mQuery2 += "'" & Format(vochdate.Value, "yyyy-MM-dd") & "',"
                    If IsDBNull(DataGridView1.Rows(i).Cells("acctcode").Value) Then
                        mQuery2 += "'',"
                    Else
                        mQuery2 += "'" & SqlText(DataGridView1.Rows(i).Cells("acctcode").Value) & "',"
                    End If
                    If IsDBNull(DataGridView1.Rows(i).Cells("refno").Value) Then
                        mQuery2 += "'',"
                    Else
                        ' Single quotes are removed from the free-text fields before SqlText is
                        ' applied.
                        mQuery2 += "'" & SqlText(Trim(Replace(DataGridView1.Rows(i).Cells("refno").Value, "'", ""))) & "',"
                    End If
                    If IsDBNull(DataGridView1.Rows(i).Cells("remarks").Value) Then
                        mQuery2 += "'',"
                    Else
                        mQuery2 += "'" & SqlText(Trim(Replace(DataGridView1.Rows(i).Cells("remarks").Value, "'", ""))) & "',"
                    End If
                    mQuery2 += "'',"
                    If IsDBNull(DataGridView1.Rows(i).Cells("projcode").Value) Then
                        mQuery2 += "0,"
                    Else
                        mQuery2 += "" & Val(DataGridView1.Rows(i).Cells("projcode").Value) & ","
                    End If
                    If IsDBNull(DataGridView1.Rows(i).Cells("projdesc").Value) Then
                        mQuery2 += "'',"
                    Else
                        mQuery2 += "'" & SqlText(Trim(Replace(DataGridView1.Rows(i).Cells("projdesc").Value, "'", ""))) & "',"
                    End If
                    ' The stored amount is the absolute net, and its side sets drcrtype, drcrsign
                    ' and the debit or credit column. For example, net -200 becomes 'C', -1,
                    ' dramount 0, cramount 200. A net of zero is stored as a debit of 0.
                    mQuery2 += "" & Math.Abs(mAmount) & ","
                    If mAmount >= 0 Then
                        mQuery2 += "'D',1,"
                        mQuery2 += "" & Math.Abs(mAmount) & ",0,"
                    Else
                        mQuery2 += "'C',-1,"
                        mQuery2 += "0,"
                        mQuery2 += "" & Math.Abs(mAmount) & ","
                    End If
                    ' Each insert ends with a semicolon, so all the lines go to exec_sql as one
                    ' batch string in a single call.
                    mQuery2 += "0);"
                End If
            End If
        Next


        If Len(Trim(mErrMessage)) <= 0 Then
            If Len(mQuery2) > 0 Then
                Dim mErrMessage2 As String = ""
                mErrMessage2 = exec_sql(dsnCompType, dsnCompStr, mQuery2)
                If Len(Trim(mErrMessage2)) > 0 Then
                    ' If the batch fails, the old lines are flagged live again so the voucher
                    ' keeps its previous lines. The batch error is then shown and the save stops.
                    mQuery = "update gltran set iscancel=0 "
                    mQuery = mQuery & "Where vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                    If Len(Trim(mErrMessage)) > 0 Then
                        MsgBox(mQuery & " - " & mErrMessage, MsgBoxStyle.OkOnly)
                        Exit Sub
                    Else
                        MsgBox(mErrMessage2 & " - " & mQuery2, MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If
            End If
        End If

        If Len(Trim(mErrMessage)) <= 0 Then
            ' Only the rows flagged at the start of the line step are removed. The newly inserted
            ' lines carry iscancel 0 and stay.
            mQuery = "Delete From gltran Where iscancel=1 "
            mQuery = mQuery & "and vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage, MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        End If

        ' The flag is cleared before the upload is tried, so a failed upload is not retried on the
        ' next save.
        If mSaveDoc = True Then
            mSaveDoc = False
            Me.Cursor = Cursors.WaitCursor
            ' A document is uploaded only if it exists under the startup path's documents folder.
            ' Its remote name is the voucher type, the voucher number and the file name joined by
            ' underscores.
            If File.Exists(sStartupPath & "\" & "documents" & "\" & Trim(docname.Text)) = True Then
                Dim sNewDocName As String = Trim(vochtype.Text) & "_" & Trim(vochno.Text) & "_" & Trim(docname.Text)
                sErrMessage = WebModule.UploadFile(sStartupPath & "\" & "documents" & "\" & Trim(docname.Text), WebModule.MFTP_HostName_Docs & "/" & sNewDocName, WebModule.MFTP_UserName_Docs, WebModule.MFTP_Password_Docs)
                Me.Cursor = Cursors.Default
                If Len(Trim(sErrMessage)) <= 0 Then MsgBox("Backup File [" & sStartupPath & "\" & "documents" & "\" & Trim(docname.Text) & "] successfully uploaded to ftp.......", MsgBoxStyle.OkOnly)
                If Len(Trim(sErrMessage)) > 0 Then MsgBox(sErrMessage, MsgBoxStyle.OkOnly)
            End If
            Me.Cursor = Cursors.Default
        End If

        If Len(Trim(mErrMessage)) > 0 Then
            misErrors = misErrors + 1
            txtMessage.Text = mErrMessage
            MsgBox("Saving Failed ...... " & Trim(mErrMessage), MsgBoxStyle.OkOnly)
            Exit Sub
        Else
            ' After a successful save the form reloads through Find_Now. It then switches to edit
            ' mode with CurRec 1, so saving again keeps this voucher's number.
            Find_Now()


            mCorrCode = ""
            ' The voucher date is kept in mCurrDate.
            mCurrDate = vochdate.Value
            AddMode = 0
            CurRec = 1

            RefrForm()
            ActiForm()

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Reverting drops the form back to a not-yet-saved state and lets InitReco reload the fields
    ''' from the current voucher number.
    ''' </summary>
    Private Sub cmdrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRev.Click
        CurRec = 0
        AddMode = 0
        Call InitReco()
    End Sub

    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TabControl1.SelectedTab = TabPage1
        Dim sName As String = ""
        ' HelpShow returns the chosen voucher number, and an empty result leaves the form
        ' unchanged.
        sName = HelpShow("vochno", Me.Name, vochtype.Text, "vochno", 0, "")
        If Not Len(Trim(sName)) = 0 Then
            vochno.Text = sName
            AddMode = 0
            InitReco()
        End If
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        TabControl1.SelectedTab = TabPage1
        Dim DT As DataTable
        Dim sName As String = ""

        ' The previous voucher is the highest number below the current one within the same type.
        ' The comparison is on text, which orders zero-padded eight-digit numbers correctly.
        mQuery = "select max(vochno) as vochno "
        mQuery = mQuery & "From glmast Where vochtype='" & SqlText(vochtype.Text) & "' and vochno<'" & SqlText(vochno.Text) & "' "
        ' A nonzero sReportLimitDays restricts navigation to vouchers dated within that many days
        ' of today.
        If (sReportLimitDays <> 0) Then
            mQuery = mQuery & "and vochdate>='" & Format(Now.AddDays(-sReportLimitDays), sDtQuery) & "' "
        End If
        DT = getdata(dsnCompType, dsnCompStr, mQuery)
        If DT.Rows.Count <= 0 Then GoTo chk1
        ' If no earlier voucher exists, MAX returns DBNull, sName stays empty, and the form does
        ' not move.
        sName = IIf(IsDBNull(DT.Rows(0)("vochno")), "", DT.Rows(0)("vochno"))

chk1:
        If Not Len(Trim(sName)) = 0 Then
            vochno.Text = sName
            AddMode = 0
            InitReco()
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        TabControl1.SelectedTab = TabPage1
        Dim DT As DataTable
        Dim sName As String = ""

        ' This mirrors the previous button: the lowest number above the current one within the
        ' same type and the same date limit.
        mQuery = "select min(vochno) as vochno "
        mQuery = mQuery & "From glmast Where vochtype='" & SqlText(vochtype.Text) & "' and vochno>'" & SqlText(vochno.Text) & "' "
        If (sReportLimitDays <> 0) Then
            mQuery = mQuery & "and vochdate>='" & Format(Now.AddDays(-sReportLimitDays), sDtQuery) & "' "
        End If
        DT = getdata(dsnCompType, dsnCompStr, mQuery)
        If DT.Rows.Count <= 0 Then GoTo chk1
        ' At the last voucher, MIN returns DBNull and the current record stays loaded.
        sName = IIf(IsDBNull(DT.Rows(0)("vochno")), "", DT.Rows(0)("vochno"))

chk1:
        If Not Len(Trim(sName)) = 0 Then
            vochno.Text = sName
            AddMode = 0
            InitReco()
        End If
    End Sub

    Private Sub BAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAdd.Click
        ' Any error raised while adding the row is ignored, and focus still moves to the grid.
        On Error Resume Next
        DataGridView1.Rows.Add(1)
        On Error GoTo 0
        DataGridView1.Focus()
    End Sub

    Private Sub BDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDel.Click
        On Error Resume Next
        ' The grid's placeholder row for new entries is never removed. Totals are refreshed
        ' afterwards so the difference shown matches the remaining rows.
        If Not DataGridView1.CurrentRow.IsNewRow Then DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
        On Error GoTo 0
        RefrTotal()
    End Sub

End Class
