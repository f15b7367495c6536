''' <summary>
''' Drives the voucher entry form end to end against a database. Each test calls Session or a helper
''' that does, seeds headers and lines through Voucher or Exec, opens the form, works it through
''' buttons, cells and raised events, and checks form text alongside query results. Messages the
''' form shows are collected in Said, and questions are answered from Replies in queue order, so
''' answers must be queued before the click that asks. Temporary triggers that signal SQLSTATE 45000
''' make a chosen insert or update fail, so the tests can see what a failed save or cancellation
''' leaves behind. The triggers are dropped before the next step.
''' </summary>
Public Class VoucherTests

    <Fact>
    Public Sub OpensOnTheLatestVoucherWithItsLinesAndTotals()
        Session()
        ' Line strings read as code, debit, credit. Here the debit is 250.5 and the credits are
        ' 200 + 50.5 = 250.5, which the totals below show as 250.50, 250.50 and a 0.00 difference.
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        Voucher("26010002", #1/6/2026#, "1000,250.5,0", "4000,0,200", "4000,0,50.5")
        ' Only the second line gets project 1, so the project description must appear on row 1 and
        ' not row 0.
        Exec("update gltran set projcode=1 where vochno='26010002' and tranno=2")
        Dim f = Open()
        Assert.Equal("Journal @ Test Co (TESTER) Ver. 1.0.0.0", f.Text)
        Assert.Equal("26010002", f.vochno.Text)
        ' Exactly the three stored lines of 26010002, with no extra grid row.
        Assert.Equal(3, f.DataGridView1.Rows.Count)
        Assert.Equal("Cash in Hand", f.DataGridView1.Rows(0).Cells("acctdesc").Value)
        Assert.Equal("General", f.DataGridView1.Rows(1).Cells("projdesc").Value)
        Assert.Equal("250.50", f.Tdramount.Text)
        Assert.Equal("250.50", f.Tcramount.Text)
        Assert.Equal("0.00", f.DiffAmnt.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ALinkedNumberOpensThatVoucher()
        Session()
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        Voucher("26010002", #1/6/2026#, "1000,40,0", "4000,0,40")
        ' Set before Open, sLinkDoc overrides opening on the latest voucher, so the older 26010001
        ' loads with its 100.00 debit total.
        sLinkDoc = "26010001"
        Dim f = Open()
        Assert.Equal("26010001", f.vochno.Text)
        Assert.Equal("100.00", f.Tdramount.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub TheAccessStringGatesEachButton()
        ' Under this access string the form is expected to enable New and Delete and disable Edit
        ' and Preview.
        Session("1010")
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        Dim f = Open()
        Assert.True(f.NewButton.Enabled)
        Assert.False(f.cmdEdt.Enabled)
        Assert.True(f.cmdDel.Enabled)
        Assert.False(f.PreviewButton.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub PreviousAndNextMoveThroughTheTypesVouchers()
        Session()
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        Voucher("26010002", #1/6/2026#, "1000,40,0", "4000,0,40")
        ' This header has a different voucher type and the newest number and date. Two Next clicks
        ' must still stop at 26010002.
        Exec("insert into glmast (vochtype,vochno,vochdate) values ('XV','26010003','2026-01-07')")
        Dim f = Open()
        ' From the latest voucher, Prev reaches the older one; a second Prev at the first voucher
        ' stays there.
        f.cmdPrev.PerformClick()
        Assert.Equal("26010001", f.vochno.Text)
        Assert.Equal("100.00", f.Tdramount.Text)
        f.cmdPrev.PerformClick()
        Assert.Equal("26010001", f.vochno.Text)
        f.cmdNext.PerformClick()
        f.cmdNext.PerformClick()
        Assert.Equal("26010002", f.vochno.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ReportLimitDaysKeepsBrowsingToRecentVouchers()
        Session()
        ' Dates relative to Now keep the test independent of when it runs: one voucher lies
        ' outside the 30-day limit set below and one inside.
        Voucher("20010001", Now.AddDays(-40), "1000,100,0", "4000,0,100")
        Voucher("20010002", Now.AddDays(-5), "1000,40,0", "4000,0,40")
        sReportLimitDays = 30
        Dim f = Open()
        ' Nothing older lies within the limit, so Prev leaves the form on 20010002.
        f.cmdPrev.PerformClick()
        Assert.Equal("20010002", f.vochno.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub NewVoucherTakesLinesWithCheckedCodesNarrationAndTotals()
        Session()
        Dim f = Open()
        f.NewButton.PerformClick()
        Assert.Equal("**NEW**", f.vochno.Text)
        AddLine(f, "1000", "120.5", "0")
        AddLine(f, "4000", "0", "100")
        Type(f, 1, "projcode", "1")
        Dim g = f.DataGridView1
        ' Row 0 shows a branch description although no branch code was typed.
        Assert.Equal("Head Office", g.Rows(0).Cells("brandesc").Value)
        Assert.Equal("Cash in Hand", g.Rows(0).Cells("acctdesc").Value)
        Assert.Equal("Sales", g.Rows(1).Cells("acctdesc").Value)
        Assert.Equal("General", g.Rows(1).Cells("projdesc").Value)
        Assert.Equal("120.50", f.Tdramount.Text)
        ' A 120.5 debit less a 100 credit gives the 20.50 difference.
        Assert.Equal("20.50", f.DiffAmnt.Text)
        ' The remarks button cell opens the ShowRemarks panel; Button1 writes the panel text into
        ' that row's remarks and hides the panel.
        ClickCell(g, 1, "h_remarks")
        Assert.True(f.ShowRemarks.Visible)
        f.remarks.Text = "Cash sale"
        f.Button1.PerformClick()
        Assert.False(f.ShowRemarks.Visible)
        Assert.Equal("Cash sale", g.Rows(1).Cells("remarks").Value)
        g.CurrentCell = g.Rows(1).Cells("acctcode")
        f.BDel.PerformClick()
        ' Deleting row 1 removes its 100 credit, so the difference equals the 120.50 debit again.
        Assert.Equal("120.50", f.DiffAmnt.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub CodesAreCheckedAsTheyAreTyped()
        Session()
        Dim f = Open()
        f.NewButton.PerformClick()
        AddLine(f, "9999", "1", "0")
        ' The message is read from the private mErrMessage field through Field. The & "" treats an
        ' empty description cell as an empty string.
        Assert.Equal("Invalid Code, please enter a valid one!", Field(f, "mErrMessage"))
        Assert.Equal("", f.DataGridView1.Rows(0).Cells("acctdesc").Value & "")
        Type(f, 0, "acctcode", "2000")
        ' Code 2000 exists but is refused as a control account, a check separate from existence.
        Assert.Equal("Entry is not allowed in Control Account!", Field(f, "mErrMessage"))
        Type(f, 0, "acctcode", "1000")
        ' A valid code resets the message to a single space, not an empty string.
        Assert.Equal(" ", Field(f, "mErrMessage"))
        ' Branch and project codes are checked the same way as account codes.
        Type(f, 0, "brancode", "3")
        Assert.Equal("Invalid Code, please enter a valid one!", Field(f, "mErrMessage"))
        Type(f, 0, "projcode", "7")
        Assert.Equal("Invalid Code, please enter a valid one!", Field(f, "mErrMessage"))
        f.Close()
    End Sub

    <Fact>
    Public Sub AmountCellsTakeOnlyDigitsAndOneDecimalPoint()
        Session()
        Dim f = Open()
        f.NewButton.PerformClick()
        f.BAdd.PerformClick()
        Dim g = f.DataGridView1
        g.CurrentCell = g.Rows(0).Cells("dramount")
        g.BeginEdit(True)
        ' The amount cell edits through a TextBox whose KeyPress handler accepts or refuses each
        ' key by setting Handled.
        Dim box = CType(g.EditingControl, TextBox)
        box.Text = "12"
        ' Returns True when the handler swallowed the key.
        Dim refused = Function(c As Char)
                          Dim e As New KeyPressEventArgs(c)
                          Raise(box, "OnKeyPress", e)
                          Return e.Handled
                      End Function
        Assert.False(refused("5"c))
        Assert.True(refused("a"c))
        Assert.False(refused("."c))
        ' With a point already in the text, a second one is refused, while the first was accepted
        ' on 12.
        box.Text = "12.5"
        Assert.True(refused("."c))
        ' Cancelling discards the pending edit before the form closes.
        g.CancelEdit()
        f.Close()
    End Sub

    <Fact>
    Public Sub SaveNumbersANewVoucherAndWritesItsHeaderAndLines()
        Session()
        Dim f = Open()
        f.NewButton.PerformClick()
        AddLine(f, "1000", "75", "0")
        AddLine(f, "4000", "0", "75")
        ' A line with amounts but no account is not saved.
        f.BAdd.PerformClick()
        ' With 30 on both sides the third line keeps the totals balanced. Only the missing account
        ' keeps it out, and the save goes through without a message.
        Type(f, 2, "dramount", "30")
        Type(f, 2, "cramount", "30")
        f.SaveButton.PerformClick()
        Assert.Empty(Said)
        ' With no earlier voucher, numbering starts at 0001 after the prefix the test takes from
        ' Today.
        Assert.Equal(Today & "0001", f.vochno.Text)
        Assert.Equal("TESTER", Scalar("select entruser from glmast where vochno='" & Today & "0001'"))
        Assert.Equal("2", Scalar("select count(*) from gltran where vochno='" & Today & "0001'"))
        Assert.Equal("C", Scalar("select drcrtype from gltran where vochno='" & Today & "0001' and tranno=2"))
        Assert.Equal("75.00", f.Tcramount.Text)
        Assert.True(f.NewButton.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub ANewNumberFollowsTheHighestOfItsMonth()
        Session()
        ' Seeds 0041 in the current period and a higher sequence, 0077, in another period. The
        ' 0077 must not push the new number up.
        Voucher(Today & "0041", Now, "1000,5,0", "4000,0,5")
        Voucher("99120077", #12/1/1999#, "1000,5,0", "4000,0,5")
        Dim f = Open()
        f.NewButton.PerformClick()
        AddLine(f, "1000", "10", "0")
        AddLine(f, "4000", "0", "10")
        ' The number of a save that failed, taken by another user meanwhile, is not reused.
        Exec("create trigger refused before insert on glmast for each row signal sqlstate '45000' set message_text='header is locked'")
        ' This save fails at the header insert. Its number would have been 0042, which the voucher
        ' seeded next then takes.
        f.SaveButton.PerformClick()
        Exec("drop trigger refused")
        Voucher(Today & "0042", Now, "1000,7,0", "4000,0,7")
        f.SaveButton.PerformClick()
        ' The retry takes 0043, one past the highest number now stored, and the 7.00 check shows
        ' 0042 kept its own lines.
        Assert.Equal(Today & "0043", f.vochno.Text)
        Assert.Equal("7.00", Scalar("select sum(dramount) from gltran where vochno='" & Today & "0042'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub SaveRefusesAnEmptyUnbalancedOrPostedVoucher()
        Session()
        Dim f = Open()
        f.NewButton.PerformClick()
        ' The three saves stop at different checks, in this order: no lines; an unbalanced 10
        ' against 0; then a date in a posted period, since today's date is recorded in adposting.
        f.SaveButton.PerformClick()
        AddLine(f, "1000", "10", "0")
        f.SaveButton.PerformClick()
        AddLine(f, "4000", "0", "10")
        Exec("insert into adposting values ('" & Format(Now, "yyyyMMdd") & "')")
        f.SaveButton.PerformClick()
        Assert.Equal({"No Child Transactions exist, save will not process further",
                      "Difference must be NIL in order to save the voucher", "Invalid Date"}, Said)
        ' No refused save wrote a header.
        Assert.Equal("0", Scalar("select count(*) from glmast"))
        Assert.Equal("**NEW**", f.vochno.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub EditSavesTheChangesAndUndoDiscardsThem()
        Dim f = OpenOnOneVoucher()
        f.cmdEdt.PerformClick()
        Type(f, 0, "dramount", "60")
        Type(f, 1, "cramount", "60")
        ' A line that fails to insert leaves the voucher's lines as they were.
        Exec("create trigger refused before insert on gltran for each row if new.tranno=2 then signal sqlstate '45000' set message_text='lines are locked'; end if")
        f.SaveButton.PerformClick()
        Assert.Equal("100.00", Scalar("select sum(dramount) from gltran where vochno='26010001'"))
        Exec("drop trigger refused")
        f.SaveButton.PerformClick()
        Assert.Equal("60.00", Scalar("select sum(dramount) from gltran where vochno='26010001'"))
        ' Two lines in the whole table after the retry: the failed attempt left no extra rows, and
        ' the old lines were replaced, not added to.
        Assert.Equal("2", Scalar("select count(*) from gltran"))
        Assert.Equal("TESTER", f.updtuser.Text)
        f.cmdEdt.PerformClick()
        Type(f, 0, "dramount", "999")
        ' Undo drops the typed 999, shows the saved 60.00 again and disables Save.
        f.cmdRev.PerformClick()
        Assert.Equal("60.00", f.Tdramount.Text)
        Assert.False(f.SaveButton.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub DeleteCancelsTheVoucherAfterTheQuestion()
        Dim f = OpenOnOneVoucher()
        ' Yes lets the cancellation go ahead.
        Replies.Enqueue(DialogResult.Yes)
        f.cmdDel.PerformClick()
        Assert.Equal({"Are You Sure, Delete this document ?", "Document Cancelled Seccessfully!"}, Said)
        ' Cancelling sets iscancel on the header and on every line instead of removing rows.
        Assert.Equal("1", Scalar("select iscancel from glmast"))
        Assert.Equal("0", Scalar("select count(*) from gltran where iscancel=0"))
        f.Close()
        ' Reopened, the voucher shows its cancelled flag and the cancelling user, and Edit and
        ' Delete stay disabled.
        f = Open()
        Assert.True(f.isCancel.Visible)
        Assert.Equal("TESTER", f.cancuser.Text)
        Assert.False(f.cmdEdt.Enabled)
        Assert.False(f.cmdDel.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub DeleteLeavesTheVoucherWhenDeclinedFailingOrInAPostedPeriod()
        Dim f = OpenOnOneVoucher()
        ' Declined: the question is asked, but nothing changes.
        Replies.Enqueue(DialogResult.No)
        f.cmdDel.PerformClick()
        ' The database's own message is appended to the failure text, and the header stays
        ' uncancelled.
        Exec("create trigger refused before update on gltran for each row signal sqlstate '45000' set message_text='lines are locked'")
        Replies.Enqueue(DialogResult.Yes)
        f.cmdDel.PerformClick()
        Exec("drop trigger refused")
        ' 20260105 is the voucher's date. The posted-period check refuses the third delete before
        ' any question is asked, as the single message for it in Said shows.
        Exec("insert into adposting values ('20260105')")
        f.cmdDel.PerformClick()
        Assert.Equal({"Are You Sure, Delete this document ?", "Are You Sure, Delete this document ?",
                      "Cancellation Failed ...... lines are locked", "Cannot delete transactions in Posted Period"}, Said)
        Assert.Equal("0", Scalar("select iscancel from glmast"))
        f.Close()
    End Sub

    <Fact>
    Public Sub CopyTurnsTheVoucherIntoANewOneWithItsLines()
        Session()
        Voucher(Today & "0001", Now, "1000,100,0", "4000,0,100")
        Dim f = Open()
        ' Copy keeps the lines but resets the number to **NEW**. Saving numbers it 0002, after the
        ' source, and the source keeps its two lines.
        f.cmdCopy.PerformClick()
        Assert.Equal("**NEW**", f.vochno.Text)
        f.SaveButton.PerformClick()
        Assert.Equal(Today & "0002", f.vochno.Text)
        Assert.Equal("2", Scalar("select count(*) from gltran where vochno='" & Today & "0002'"))
        Assert.Equal("2", Scalar("select count(*) from gltran where vochno='" & Today & "0001'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ListViewFiltersAsYouTypeAndOpensTheVoucherDoubleClicked()
        Session()
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        Voucher("26010002", #1/6/2026#, "1000,40,0", "4000,0,40")
        Dim f = Open()
        f.TabControl1.SelectedTab = f.TabPage2
        ' The list shows one row per voucher line, newest voucher first: two vouchers of two lines
        ' each give 4.
        Assert.Equal(4, CType(f.FindGrid.DataSource, DataView).Count)
        Assert.Equal("26010002", f.FindGrid.Rows(0).Cells("VochNo").Value)
        ' Account text filters at once and ignores case, matching the Sales line of each voucher.
        f.FindAcct.Text = "sales"
        Assert.Equal(2, CType(f.FindGrid.DataSource, DataView).Count)
        ' The voucher number filter applies only on FindNow, narrowing the 2 rows to 1.
        f.findvoch.Text = "0001"
        f.FindNow.PerformClick()
        Assert.Equal(1, CType(f.FindGrid.DataSource, DataView).Count)
        ' Double-clicking a list row switches to the entry tab and loads that voucher.
        Raise(f.FindGrid, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Assert.Same(f.TabPage1, f.TabControl1.SelectedTab)
        Assert.Equal("26010001", f.vochno.Text)
        Assert.Equal("100.00", f.Tdramount.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub PreviewShowsTheVouchersReport()
        Session()
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        Exec("update gltran set remarks='<i>paid</i> & co' where tranno=1")
        Dim f = Open()
        Dim shown As Form = Nothing
        ' The handler closes the report window as soon as it appears, so the click returns and the
        ' window is kept for the type check.
        OnWindow = Sub(w)
                       shown = w
                       w.Close()
                   End Sub
        f.PreviewButton.PerformClick()
        Assert.IsType(Of ShowHTMLRpt)(shown)
        ' Mono's WebBrowser hands back no DocumentText, so the report the click built is read again.
        Dim report As String = Raise(f, "ConvertToHtmlFile")
        Assert.Contains("Test Co", report)
        Assert.Contains("JV - 26010001", report)
        Assert.Contains("Cash in Hand", report)
        ' Remarks are HTML-escaped in the report, so markup stored in the data shows as text.
        Assert.Contains("&lt;i&gt;paid&lt;/i&gt; &amp; co", report)
        Assert.DoesNotContain("<i>", report)
        Assert.Matches("Total : .*100\.00", report)
        f.Close()
    End Sub

    <Fact>
    Public Sub EnterMovesToTheNextFieldAndCloseCloses()
        Session()
        Dim f = Open()
        f.TabControl1.SelectedTab = f.TabPage2
        Dim moved As Control = Nothing
        Dim ticks = 0
        ' A WinForms timer ticks on the message loop that Application.Run starts. The first tick
        ' focuses FindAcct and presses Enter; the second records where focus went and exits.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               ticks += 1
                               If ticks = 1 Then
                                   f.FindAcct.Focus()
                                   Press(f, Keys.Enter)
                               Else
                                   t.Stop()
                                   moved = f.ActiveControl
                                   f.cmdExt.PerformClick()
                               End If
                           End Sub
        t.Start()
        ' Application.Run returns once cmdExt closes the form, after which the form reports
        ' IsDisposed.
        Application.Run(f)
        Assert.Same(f.FindNow, moved)
        Assert.True(f.IsDisposed)
    End Sub

End Class
