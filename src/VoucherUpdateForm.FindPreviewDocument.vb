' Handles the find tab, the debit and credit totals, document attachments and the printed preview
' of a voucher form. Find_Now queries the transaction lines of the current voucher type into
' FindGrid, filtered by account description and voucher number. Double-clicking a result loads
' that voucher into the entry tab through InitReco. RefrTotal sums the debit and credit cells of
' DataGridView1 into the total boxes, and ConvertToHtmlFile reads those boxes along with the grid
' lines to build the HTML that RefrPrnt shows in a modal browser window. AddMode is shared state:
' it is 0 for a voucher loaded from the find tab and 1 after a copy, and it decides what copy and
' clear do.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Text

Partial Public Class VoucherUpdateForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes the debit total, the credit total and their difference from every row of
    ''' DataGridView1. The three text boxes serve as running accumulators, and they are formatted
    ''' only at the end.
    ''' </summary>
    Private Sub RefrTotal()
        ' Any statement that fails, such as a lookup of a missing column, is skipped and the
        ' procedure carries on with the next statement.
        On Error Resume Next
        DiffAmnt.Text = 0
        Tdramount.Text = 0
        Tcramount.Text = 0
        For i = 0 To DataGridView1.Rows.Count - 1
            If IsDBNull(DataGridView1.Rows(i).Cells("dramount").Value) Then
            Else
                ' Commas are removed first because Val stops at the first character that cannot be
                ' part of a number. Val("1,250.50") gives 1, while Val("1250.50") gives 1250.5.
                ' DBNull cells add nothing.
                Tdramount.Text = Val(Tdramount.Text) + Val(Replace(DataGridView1.Rows(i).Cells("dramount").Value, ",", "")) 'dramount
            End If

            If IsDBNull(DataGridView1.Rows(i).Cells("cramount").Value) Then
            Else
                Tcramount.Text = Val(Tcramount.Text) + Val(Replace(DataGridView1.Rows(i).Cells("cramount").Value, ",", "")) 'cramount
            End If
        Next
        ' The difference is taken before formatting because, once formatted, the boxes hold text
        ' like "1,550.50", which Val would read as 1. For example, debits of 1,250.50 and 300
        ' against a credit of 1,550.50 give totals of 1,550.50 each and a difference of 0.00.
        DiffAmnt.Text = Val(Tdramount.Text) - Val(Tcramount.Text)

        Tdramount.Text = Format(Val(Tdramount.Text), "#,##0.00")
        Tcramount.Text = Format(Val(Tcramount.Text), "#,##0.00")
        DiffAmnt.Text = Format(Val(DiffAmnt.Text), "#,##0.00")
        On Error GoTo 0
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ShowRemarks.Visible = False
        ' Copies the trimmed remarks text into the remarks cell of the grid's current row, so a
        ' current row must exist when this runs.
        DataGridView1.CurrentRow.Cells("remarks").Value = Trim(remarks.Text)
        DataGridView1.Focus()
    End Sub

    ''' <summary>
    ''' Styles FindGrid as a read-only, multi-select grid. It then rebuilds the search query,
    ''' rebinds the grid and sets each column's width, header and number format.
    ''' </summary>
    Private Sub Find_Now()
        With Me.FindGrid.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(FindGrid.Font, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With Me.FindGrid
            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = True
        End With
        mFindQuery = "select a.VochDate,a.VochType,a.VochNo,"
        mFindQuery = mFindQuery & "a.brancode,a.acctcode,c.acctdesc,a.refno,a.remarks,a.ProjCode,d.Projdesc,"
        mFindQuery = mFindQuery & "a.dramount as Debit,a.cramount as Credit "
        ' Left joins keep transaction lines that have no matching account or project row. For such
        ' lines, acctdesc and Projdesc come back as NULL.
        mFindQuery = mFindQuery & "from (((gltran a "
        mFindQuery = mFindQuery & "left join glmast b on b.vochtype=a.vochtype and b.vochno=a.vochno)  "
        mFindQuery = mFindQuery & "left join glaccts c on c.brancode=a.brancode and c.acctcode=a.acctcode) "
        mFindQuery = mFindQuery & "left join glprojects d on d.projcode=a.projcode) "
        ' Single quotes are doubled so the typed text stays inside the SQL string literal. For
        ' example, Owner's becomes 'Owner''s'.
        mFindQuery = mFindQuery & "where a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' "
        If Len(Trim(FindAcct.Text)) > 0 Then
            ' Matches any description containing the typed text. When this filter is set, lines
            ' whose account join found no row drop out, because a NULL acctdesc never satisfies
            ' LIKE.
            mFindQuery = mFindQuery & "and c.acctdesc like '%" & Replace(Trim(FindAcct.Text), "'", "''") & "%' "
        End If
        If Len(Trim(findvoch.Text)) > 0 Then
            mFindQuery = mFindQuery & "and a.vochno like '%" & Replace(Trim(findvoch.Text), "'", "''") & "%' "
        End If
        ' Newest dates come first, then voucher numbers in descending order, while tranno stays
        ' ascending so each voucher's lines keep their entry order.
        mFindQuery = mFindQuery & "order by a.Vochdate desc,a.vochtype,a.vochno desc,a.tranno "
        ' The result is kept in dtFindHelpData, and the grid shows its DefaultView, so the grid
        ' reflects that table rather than a copy of the rows.
        dtFindHelpData = getdata(dsnCompType, dsnCompStr, mFindQuery)
        Me.FindGrid.DataSource = dtFindHelpData.DefaultView
        ' These column names must match the query's field names and its aliases Debit and Credit,
        ' written as the query writes them: under Mono the lookup by name is case-sensitive.
        With Me.FindGrid
            .Columns("VochDate").Width = 75
            .Columns("VochDate").HeaderText = "Date"
            .Columns("VochType").Width = 50
            .Columns("VochType").HeaderText = "Type"
            .Columns("VochNo").Width = 75
            .Columns("VochNo").HeaderText = "Document#"
            .Columns("brancode").Width = 80
            .Columns("brancode").HeaderText = "Branch"
            .Columns("acctcode").Width = 80
            .Columns("acctcode").HeaderText = "Acct-Code"
            .Columns("acctdesc").Width = 200
            .Columns("acctdesc").HeaderText = "Acct-Description"
            .Columns("refno").Width = 75
            .Columns("refno").HeaderText = "Ref"
            .Columns("remarks").Width = 200
            .Columns("remarks").HeaderText = "Remarks"
            .Columns("ProjCode").Width = 75
            .Columns("ProjCode").HeaderText = "ProjectId"
            ' ProjCode stays in the grid but is hidden; the project description is shown in its
            ' place.
            .Columns("ProjCode").Visible = False
            .Columns("Projdesc").Width = 75
            .Columns("Projdesc").HeaderText = "Project"
            .Columns("Debit").Width = 100
            .Columns("Debit").HeaderText = "Debit"
            .Columns("Credit").Width = 100
            .Columns("Credit").HeaderText = "Credit"
        End With
        With FindGrid.Columns("Debit")
            ' Debit and Credit display with two decimals and thousands separators according to
            ' _culture, aligned right.
            .ValueType = GetType(Double)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.FormatProvider = _culture
            .DefaultCellStyle.Format = "N2"
        End With
        With FindGrid.Columns("Credit")
            .ValueType = GetType(Double)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.FormatProvider = _culture
            .DefaultCellStyle.Format = "N2"
        End With
    End Sub

    Private Sub FindNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindNow.Click
        Find_Now()
    End Sub

    ''' <summary>
    ''' Loads the voucher whose row was double-clicked into the entry tab.
    ''' </summary>
    Private Sub FindGrid_CellDoubleClick(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FindGrid.CellDoubleClick
        Dim lSearch As String
        If FindGrid.Rows.Count > 0 Then
            ' A double-click on the header row gives a RowIndex of -1, so only data rows are acted
            ' on.
            If e.RowIndex >= 0 Then
                lSearch = ""
                With FindGrid
                    lSearch = .Rows(e.RowIndex).Cells("VochNo").Value
                End With
                ' The length serves as the condition: any nonzero length counts as true, so a
                ' number that is blank or only spaces is ignored.
                If Len(Trim(lSearch)) Then
                    vochno.Text = lSearch
                    ' AddMode 0 marks an existing voucher loaded from the find tab.
                    ' cmdCopy_Click checks this mode before turning the voucher into a new one.
                    AddMode = 0
                    ' Changing the tab raises SelectedIndexChanged, which runs ButtRefr. No search
                    ' runs there because the new tab is not TabPage2.
                    TabControl1.SelectedTab = TabPage1
                    InitReco()
                End If
            End If
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ButtRefr()
        ' Entering the find tab reruns the search, so the results follow the current voucher type
        ' and filters.
        If TabControl1.SelectedTab Is TabPage2 Then
            Find_Now()
        End If
    End Sub

    Private Sub TabControl1_TabIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.TabIndexChanged
        ButtRefr()
        If TabControl1.SelectedTab Is TabPage2 Then
            Find_Now()
        End If
    End Sub


    ''' <summary>
    ''' The query reruns on every keystroke in either filter box.
    ''' </summary>
    Private Sub FindAcct_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindAcct.TextChanged
        Find_Now()
    End Sub

    Private Sub findvoch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles findvoch.TextChanged
        Find_Now()
    End Sub
    Private Sub cmdPrnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefrPrnt(2)
    End Sub
    Private Sub cmdPrvw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        RefrPrnt(1)
    End Sub
    ''' <summary>
    ''' Switches to the entry tab, builds the voucher HTML and shows it in a modal ShowHTMLRpt
    ''' window.
    ''' </summary>
    Private Sub RefrPrnt(ByVal destout As Integer)
        TabControl1.SelectedTab = TabPage1
        Cursor = Cursors.Default
        Dim rptHtml As String = ""

        rptHtml = ConvertToHtmlFile()
        Cursor = Cursors.Default
        Dim v As New ShowHTMLRpt
        With v
            .WebBrowser1.DocumentText = rptHtml
            ' ShowDialog blocks until the preview window is closed.
            .ShowDialog()
        End With
    End Sub

    Private Sub cmdext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user choose a file, copies it into the documents folder under the program's start
    ''' path and puts its bare file name into docname.
    ''' </summary>
    Private Sub PickFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PickFile.Click
        Dim lFName As String = ""
        Dim lpDocName As String
        ' mSaveDoc is set before the dialog opens, so it remains True even when the dialog is
        ' cancelled.
        mSaveDoc = True
        lFName = ""
        lpDocName = ""
        On Error Resume Next
        lFName = ""
        Dim x As New OpenFileDialog()
        x.InitialDirectory = Trim(lFName)
        x.CheckFileExists = False
        x.CheckPathExists = True
        If x.ShowDialog(Me) = DialogResult.OK Then
            lFName = x.FileName
        Else
            ' On cancel, the procedure returns here and docname keeps its previous text.
            Exit Sub
        End If
        On Error GoTo 0
        lpDocName = ""
        If Len(Trim(lFName)) Then
            ' The documents folder is created on first use so that the copy below has somewhere to
            ' go.
            If Not My.Computer.FileSystem.DirectoryExists(sStartupPath & "\documents") Then
                My.Computer.FileSystem.CreateDirectory(sStartupPath & "\documents")
            End If
            ' Scans back to the last directory separator to keep only the file name. For example,
            ' "C:\a\b\report.pdf" on Windows or "/a/b/report.pdf" on Mono gives "report.pdf", and a
            ' name with no separator is kept whole.
            For li = Len(lFName) To 1 Step -1
                If Mid(lFName, li, 1) = Path.DirectorySeparatorChar Then Exit For
                lpDocName = Mid(lFName, li, 1) & lpDocName
            Next
            docname.Text = lpDocName
            ' The overwrite flag is True, so picking a file with the same name as an existing
            ' document replaces it.
            My.Computer.FileSystem.CopyFile(lFName, sStartupPath & "\documents\" & lpDocName, True)
        End If
        ' If the chosen name came out empty, this clears docname.
        docname.Text = lpDocName
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        If Len(Trim(docname.Text)) Then
            Dim docFullName, lpDocname As String
            ' The stored name joins voucher type, voucher number and document name with
            ' underscores. For example, type JV, number 123 and report.pdf give JV_123_report.pdf,
            ' which is appended to MWeb_URL_Docs.
            lpDocname = Trim(vochtype.Text) & "_" & Trim(vochno.Text) & "_" & Trim(docname.Text)
            docFullName = MWeb_URL_Docs & lpDocname
            ' Process.Start passes the combined path to the shell, which opens it with the default
            ' handler for that kind of address. Mono's shell execute no longer reaches xdg-open, so
            ' on Unix xdg-open is started by name with the escaped address, one argument even when
            ' the name has a space.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                System.Diagnostics.Process.Start("xdg-open", New Uri(docFullName).AbsoluteUri)
            Else
                System.Diagnostics.Process.Start(docFullName)
            End If
        End If
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        ' The name is cleared only when AddMode is 1 or more, as set by New, Edit and
        ' cmdCopy_Click. A voucher loaded from the find tab has AddMode 0 and keeps its
        ' document name.
        If AddMode >= 1 Then docname.Text = ""
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        TabControl1.SelectedTab = TabPage1
        ' Only an existing voucher is turned into a new one: the number becomes **NEW**, CurRec is
        ' reset to 0 and the date is set to now. A voucher already in AddMode 1 keeps its values.
        If AddMode = 0 Then
            vochno.Text = "**NEW**" : CurRec = 0 : vochdate.Value = Now
            ' AddMode 1 is the add or edit mode that cmdClear_Click checks.
            AddMode = 1
        End If
        ' ActiForm runs whether or not the voucher was reset.
        ActiForm()
    End Sub
    ''' <summary>
    ''' Builds the printable voucher as one HTML string. It consists of a title block, a document
    ''' and date box, one table row per grid line, a totals row and two signature lines.
    ''' </summary>
    Private Function ConvertToHtmlFile() As String
        Dim html As New StringBuilder()
        html.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        html.Append("<head>")
        html.Append("<title>")
        html.Append("</title>")
        html.Append("<style>")
        html.Append("p.ex1 {")
        html.Append("padding-bottom: 25px;")
        html.Append("}")
        html.Append("</style>")
        html.Append("</head>")
        html.Append("<body>")
        html.Append("<br />")
        html.Append("<center><h1>" & sCompName & "</center></h1>")
        html.Append("<center><h3>" & "Inter-Branch Journal Voucher</center></h3>")
        html.Append("</p>")
        html.Append("</p>")
        html.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size:x-small;'>")
        html.Append("<tr align='left' valign='top'>")
        html.Append("<td width='90px' align='left' valign='top'>Document :</td>")
        html.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append(vochtype.Text & " - " & vochno.Text)
        html.Append("</td>")
        html.Append("<td width='90px' align='right' valign='top'>Date :</td>")
        html.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' The date prints as a two-digit day, an abbreviated month name and a four-digit year,
        ' separated by dashes.
        html.Append(Format(vochdate.Value, "dd-MMM-yyyy"))
        html.Append("</td>")
        html.Append("</tr>")
        html.Append("</table>")
        html.Append("</p>")
        html.Append("</p>")
        html.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        html.Append("style='border: solid 1px Silver; font-size: x-small;'>")
        html.Append("<tr align='center' valign='top'>")
        html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        html.Append("<strong>")
        html.Append("S.No.")
        html.Append("</strong>")
        html.Append("</td>")
        html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        html.Append("<strong>")
        html.Append("Branch_Id")
        html.Append("</strong>")
        html.Append("</td>")
        html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        html.Append("<strong>")
        html.Append("Branch")
        html.Append("</strong>")
        html.Append("</td>")
        html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        html.Append("<strong>")
        html.Append("Account_Code")
        html.Append("</strong>")
        html.Append("</td>")
        html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        html.Append("<strong>")
        html.Append("Account_Description")
        html.Append("</strong>")
        html.Append("</td>")
        html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        html.Append("<strong>")
        html.Append("Reference")
        html.Append("</strong>")
        html.Append("</td>")
        html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        html.Append("<strong>")
        html.Append("Remarks")
        html.Append("</strong>")
        html.Append("</td>")
        html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        html.Append("<strong>")
        html.Append("Debit")
        html.Append("</strong>")
        html.Append("</td>")
        html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        html.Append("<strong>")
        html.Append("Credit")
        html.Append("</strong>")
        html.Append("</td>")
        html.Append("</tr>")
        ' The grid must contain tranno, brancode, brandesc, acctcode, acctdesc, refno, remarks,
        ' dramount and cramount columns. DBNull cells print as a non-breaking space so the cell
        ' borders still draw. Text cells are HTML-encoded, so markup typed into a line prints as
        ' text.
        For i = 0 To DataGridView1.Rows.Count - 1
            html.Append("<tr align='left' valign='top'>")
            html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(i).Cells("tranno").Value) Then
                html.Append("&nbsp;")
            Else
                ' tranno, dramount and cramount are appended through the value's own string form
                ' without HTML encoding. Amounts therefore print as stored in the cell, not in the
                ' grid's display format.
                html.Append(DataGridView1.Rows(i).Cells("tranno").Value)
            End If
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(i).Cells("brancode").Value) Then
                html.Append("&nbsp;")
            Else
                html.Append(System.Net.WebUtility.HtmlEncode(DataGridView1.Rows(i).Cells("brancode").Value))
            End If
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(i).Cells("brandesc").Value) Then
                html.Append("&nbsp;")
            Else
                html.Append(System.Net.WebUtility.HtmlEncode(DataGridView1.Rows(i).Cells("brandesc").Value))
            End If
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(i).Cells("acctcode").Value) Then
                html.Append("&nbsp;")
            Else
                html.Append(System.Net.WebUtility.HtmlEncode(DataGridView1.Rows(i).Cells("acctcode").Value))
            End If
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(i).Cells("acctdesc").Value) Then
                html.Append("&nbsp;")
            Else
                html.Append(System.Net.WebUtility.HtmlEncode(DataGridView1.Rows(i).Cells("acctdesc").Value))
            End If
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(i).Cells("refno").Value) Then
                html.Append("&nbsp;")
            Else
                html.Append(System.Net.WebUtility.HtmlEncode(DataGridView1.Rows(i).Cells("refno").Value))
            End If
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(i).Cells("remarks").Value) Then
                html.Append("&nbsp;")
            Else
                html.Append(System.Net.WebUtility.HtmlEncode(DataGridView1.Rows(i).Cells("remarks").Value))
            End If
            html.Append("</td>")
            html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(i).Cells("dramount").Value) Then
                html.Append("&nbsp;")
            Else
                html.Append(DataGridView1.Rows(i).Cells("dramount").Value)
            End If
            html.Append("</td>")
            html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(DataGridView1.Rows(i).Cells("cramount").Value) Then
                html.Append("&nbsp;")
            Else
                html.Append(DataGridView1.Rows(i).Cells("cramount").Value)
            End If
            html.Append("</td>")
            html.Append("</tr>")
        Next
        ' The totals row has six empty cells, so the label sits in the Remarks column and the two
        ' totals fall under Debit and Credit.
        html.Append("<tr align='left' valign='top'>")
        html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        html.Append("</td>")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("</td>")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("</td>")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("</td>")
        html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        html.Append("</td>")
        html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        html.Append("</td>")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("Total : ")
        html.Append("</td>")
        html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' Prints the total boxes exactly as their text stands, so the totals match the lines only
        ' if RefrTotal has run since the grid last changed.
        html.Append(Tdramount.Text)
        html.Append("</td>")
        html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        html.Append(Tcramount.Text)
        html.Append("</td>")
        html.Append("</tr>")
        html.Append("</table>")
        html.Append("<br />")
        html.Append("<br />")
        html.Append("<br />")
        html.Append("<br />")
        ' Draws two signature rules labelled Accounts and Verified By below the table.
        html.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        html.Append("<tr align='center' valign='top'>")
        html.Append("<td width='200px' align='left' valign='top' ><hr style='border: 1px solid black;'/></td>")
        html.Append("<td width='200px' align='right' valign='top' ><hr style='border: 1px solid black;'/></td>")
        html.Append("</tr>")
        html.Append("<tr align='center' valign='top'>")
        html.Append("<td width='200px' align='left' valign='top' >Accounts</td>")
        html.Append("<td width='200px' align='right' valign='top' >Verified By</td>")
        html.Append("</tr>")
        html.Append("</table>")
        html.Append("<br />")
        html.Append("<br />")
        html.Append("</body>")
        html.Append("</html>")
        Return html.ToString()
    End Function


End Class
