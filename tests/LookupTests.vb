''' <summary>
''' Checks the code lookup list that the voucher grid opens, both from the button cell beside a code
''' and from F2. Pick sets OnWindow before the lookup is triggered. When the list appears, the
''' handler records each code it shows, moves to the wanted row and closes the list with Enter or
''' Escape. NewVoucherWithALine gives each test a new voucher with one blank line at row 0.
''' </summary>
Public Class LookupTests

    ''' <summary>Answers the code list: picks the row of the code with Enter, or Escape for Nothing.</summary>
    Private Shared Sub Pick(ByVal code As String, ByVal listed As List(Of String))
        OnWindow = Sub(w)
                       Dim grid = CType(w, HelpList).HelpGrid
                       For Each r As DataGridViewRow In grid.Rows
                           listed.Add(r.Cells("Code").Value & "")
                           ' Rows after the match are still recorded, so listed ends up holding
                           ' the whole list in grid order.
                           If listed.Last() = code Then grid.CurrentCell = r.Cells(0)
                       Next
                       Press(w, If(code Is Nothing, Keys.Escape, Keys.Enter))
                   End Sub
    End Sub

    Private Shared Function NewVoucherWithALine() As VoucherUpdateForm
        Session()
        Dim f = Open()
        f.NewButton.PerformClick()
        AddLine(f, "", "", "")
        Return f
    End Function

    <Fact>
    Public Sub TheButtonBesideCodePicksAnAccountAndFillsItsDescription()
        Dim f = NewVoucherWithALine()
        Pick("4000", New List(Of String))
        ClickCell(f.DataGridView1, 0, "h_acctcode")
        Assert.Equal("4000", f.DataGridView1.Rows(0).Cells("acctcode").Value)
        Assert.Equal("Sales", f.DataGridView1.Rows(0).Cells("acctdesc").Value)
        f.Close()
    End Sub

    <Fact>
    Public Sub ClosingTheListWithoutAPickLeavesTheCellEmptyAndUnflagged()
        Dim f = NewVoucherWithALine()
        Dim listed As New List(Of String)
        Pick(Nothing, listed)
        ClickCell(f.DataGridView1, 0, "h_acctcode")
        ' A non-empty list shows the lookup did open, so the empty cell comes from Escape and not
        ' from a list that never appeared.
        Assert.NotEmpty(listed)
        Assert.Equal("", f.DataGridView1.Rows(0).Cells("acctcode").Value)
        ' A single space is the form's no-error value, the same one a valid code leaves.
        Assert.Equal(" ", Field(f, "mErrMessage"))
        f.Close()
    End Sub

    <Fact>
    Public Sub F2ListsOnlyTheLinesBranchesLiveAccountsAndTheLiveBranches()
        Dim f = NewVoucherWithALine()
        Dim g = f.DataGridView1
        Dim accounts As New List(Of String)
        Pick("1000", accounts)
        g.CurrentCell = g.Rows(0).Cells("acctcode")
        Raise(g, "OnKeyDown", New KeyEventArgs(Keys.F2))
        ' Comparing whole sequences checks the order as well as which codes appear.
        Assert.Equal({"1000", "2000", "4000"}, accounts)
        Assert.Equal("Cash in Hand", g.Rows(0).Cells("acctdesc").Value)
        Dim branches As New List(Of String)
        Pick("2", branches)
        g.CurrentCell = g.Rows(0).Cells("brancode")
        Raise(g, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Assert.Equal({"1", "2"}, branches)
        Assert.Equal("City Branch", g.Rows(0).Cells("brandesc").Value)
        f.Close()
    End Sub

End Class
