Imports System.Data.Odbc
Imports System.Data.OleDb


Imports MySql.Data.MySqlClient
Partial Public Class VoucherUpdateForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the voucher-line grid from scratch on every call, and PopDataGridView calls it before
    ''' each load. The 18 columns are added in a fixed order below, and that order is what
    ''' PopDataGridView relies on when it fills each row from a String array by position: index 0 is
    ''' tranno, 13 and 14 are debit and credit, and 17 is projdesc. Adding, removing or moving a
    ''' column here means shifting the array slots there as well.
    ''' </summary>
    Private Sub SetupGridView()
        With DataGridView1
            ' Adding rows is switched off here, but InitReco runs ActiForm after RefrForm has
            ' rebuilt the grid, and ActiForm turns row adding back on in add or edit mode, so the
            ' final setting follows the mode. Deleting rows by the user stays off in every mode.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True
            ' Removing all columns also removes every row, so after this line the grid is empty
            ' whatever it held before.
            .Columns.Clear()
            '------------------TRANNO COLUMN----------------------
            Dim tranno As New DataGridViewTextBoxColumn
            With tranno
                .HeaderText = "#."
                .Name = "tranno"
                .DataPropertyName = "tranno"
                .Width = 35
                .ValueType = GetType(System.Double)
                ' The number is never typed by the user. PopDataGridView assigns it from its own
                ' running count.
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            '------------------ACCOUNT BRANCH COLUMN----------------------
            Dim brancode As New DataGridViewTextBoxColumn
            With brancode
                .HeaderText = "Branch"
                .Name = "brancode"
                .DataPropertyName = "brancode"
                .Width = 75
                ' The editable columns are brancode, acctcode, refno, remarks, dramount, cramount
                ' and projcode. The grey WhiteSmoke description columns are filled from the
                ' database lookups and stay read-only.
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .MaxInputLength = 15
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            '------------------H_ACCOUNT BRANCH COLUMN----------------------
            Dim h_brancode As New DataGridViewButtonColumn
            ' Each h_ button column sits directly after the field it belongs to. A click on it is
            ' handled like any other cell click, through DataGridView1_CellClick, which only
            ' passes the row index on to Datagridupdate1 and does so only in add or edit mode.
            With h_brancode
                .HeaderText = ">"
                .Name = "h_brancode"
                .DataPropertyName = "h_brancode"
                .Text = ">"
                .Width = 20
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            '------------------BRANCH DESC COLUMN----------------------
            Dim brandesc As New DataGridViewTextBoxColumn
            With brandesc
                .HeaderText = "Branch"
                .Name = "brandesc"
                .DataPropertyName = "brandesc"
                .ValueType = GetType(System.String)
                .Width = 150
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DefaultCellStyle.BackColor = Color.WhiteSmoke
            End With
            '------------------ACCOUNT CODE COLUMN----------------------
            Dim acctcode As New DataGridViewTextBoxColumn
            With acctcode
                .HeaderText = "Code"
                .Name = "acctcode"
                .DataPropertyName = "acctcode"
                .ValueType = GetType(System.String)
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            '------------------H_ACCOUNT CODE COLUMN----------------------
            Dim h_acctcode As New DataGridViewButtonColumn
            With h_acctcode
                .HeaderText = ">"
                .Name = "h_acctcode"
                .DataPropertyName = "h_acctcode"
                .Text = ">"
                .Width = 20
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            '------------------DESCRIPTION COLUMN----------------------
            Dim acctdesc As New DataGridViewTextBoxColumn
            With acctdesc
                .HeaderText = "Description"
                .Name = "acctdesc"
                .DataPropertyName = "acctdesc"
                .ValueType = GetType(System.String)
                .Width = 200
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DefaultCellStyle.BackColor = Color.WhiteSmoke
            End With
            '------------------REFNO COLUMN----------------------
            Dim refno As New DataGridViewTextBoxColumn
            ' refno, refdate and remarks set no SortMode, so they keep the grid's default for text
            ' columns, while every other column here is NotSortable.
            With refno
                .HeaderText = "RefNo"
                .Name = "refno"
                .DataPropertyName = "refno"
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .MaxInputLength = 50
            End With
            '------------------H_REFNO COLUMN----------------------
            Dim h_refno As New DataGridViewButtonColumn
            With h_refno
                .HeaderText = ">"
                .Name = "h_refno"
                .DataPropertyName = "h_refno"
                .Text = ">"
                .Width = 20
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                ' h_refno, refdate and h_refdate are hidden, but they still hold array slots 8, 9
                ' and 10, so PopDataGridView must keep filling those slots for the later columns
                ' to line up.
                .Visible = False
            End With
            '------------------REFDATE COLUMN----------------------
            Dim refdate As New DataGridViewTextBoxColumn
            With refdate
                .HeaderText = "RefDate"
                .Name = "refdate"
                .DataPropertyName = "refdate"
                .Width = 80
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .MaxInputLength = 50
                ' refdate is both hidden and read-only, so the date loaded from gltran is carried
                ' in the row but can be neither seen nor typed over.
                .Visible = False
            End With
            '------------------H_REFDATE COLUMN----------------------
            Dim h_refdate As New DataGridViewButtonColumn
            With h_refdate
                .HeaderText = ">"
                .Name = "h_refdate"
                .DataPropertyName = "h_refdate"
                .Text = ">"
                .Width = 20
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = False
            End With
            '------------------REMARKS COLUMN----------------------
            Dim remarks As New DataGridViewTextBoxColumn
            With remarks
                .HeaderText = "Narration"
                .Name = "remarks"
                .DataPropertyName = "remarks"
                .Width = 200
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .MaxInputLength = 200
            End With
            '------------------H_REMARKS COLUMN----------------------
            Dim h_remarks As New DataGridViewButtonColumn
            With h_remarks
                .HeaderText = ">"
                .Name = "h_remarks"
                .DataPropertyName = "h_remarks"
                .Text = ">"
                .Width = 20
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            '------------------DEBIT COLUMN----------------------
            Dim dramount As New DataGridViewNumericTextBoxColumn
            With dramount
                .HeaderText = "Debit"
                .Name = "dramount"
                .DataPropertyName = "dramount"
                .AllowDecimal = True
                .Width = 90
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' Typing is capped at 15 characters, and group separators and the decimal point
                ' count toward the cap.
                .MaxInputLength = 15
                .DefaultCellStyle.FormatProvider = _culture
                ' N2 with _culture shows two decimals. For example, 1234.5 displays as 1,234.50
                ' when _culture groups with commas and uses a point for decimals.
                .DefaultCellStyle.Format = "N2"
            End With
            '------------------CREDIT COLUMN----------------------
            Dim cramount As New DataGridViewNumericTextBoxColumn
            With cramount
                .HeaderText = "Credit"
                .Name = "cramount"
                .DataPropertyName = "cramount"
                .AllowDecimal = True
                .Width = 90
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.FormatProvider = _culture
                .DefaultCellStyle.Format = "N2"
            End With

            '------------------PROJECT BRANCH COLUMN----------------------
            Dim projcode As New DataGridViewTextBoxColumn
            With projcode
                .HeaderText = "Project"
                .Name = "projcode"
                .DataPropertyName = "projcode"
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .MaxInputLength = 15
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            '------------------H_PROJECT BRANCH COLUMN----------------------
            Dim h_projcode As New DataGridViewButtonColumn
            With h_projcode
                .HeaderText = ">"
                .Name = "h_projcode"
                .DataPropertyName = "h_projcode"
                .Text = ">"
                .Width = 20
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.String)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            '------------------PROJECT DESC COLUMN----------------------
            Dim projdesc As New DataGridViewTextBoxColumn
            With projdesc
                .HeaderText = "Project"
                .Name = "projdesc"
                .DataPropertyName = "projdesc"
                .ValueType = GetType(System.String)
                .Width = 150
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DefaultCellStyle.BackColor = Color.WhiteSmoke
            End With

            .Columns.Add(tranno)
            .Columns.Add(brancode)
            .Columns.Add(h_brancode)
            .Columns.Add(brandesc)
            .Columns.Add(acctcode)
            .Columns.Add(h_acctcode)
            .Columns.Add(acctdesc)
            .Columns.Add(refno)
            .Columns.Add(h_refno)
            .Columns.Add(refdate)
            .Columns.Add(h_refdate)
            .Columns.Add(remarks)
            .Columns.Add(h_remarks)
            .Columns.Add(dramount)
            .Columns.Add(cramount)
            .Columns.Add(projcode)
            .Columns.Add(h_projcode)
            .Columns.Add(projdesc)

            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Reloads the lines of the voucher named by vochtype and vochno from gltran. RefrForm calls
    ''' this on every refresh in any mode, so lines typed into the grid but not yet saved are
    ''' replaced by what is stored.
    ''' </summary>
    Private Sub PopDataGridView()
        ' Rows are cleared first, and SetupGridView then also clears the columns, which leaves a
        ' bare grid before the columns are rebuilt.
        DataGridView1.Rows.Clear()
        SetupGridView()

        ' The query returns one row per gltran line. The left joins keep a line even when its
        ' account, project or branch has no match, and the description then comes back NULL.
        mQuery = "Select b.brancode,f.brandesc,b.vochtype,b.vochno,b.vochdate,"
        mQuery = mQuery & "b.tranno,b.acctcode,c.acctdesc,b.refno,b.refdate,b.remarks,"
        mQuery = mQuery & "b.drcrtype,b.drcrsign,b.amount,b.dramount,b.cramount, "
        mQuery = mQuery & "b.projcode,e.projdesc "
        mQuery = mQuery & "From ((((gltran b "
        mQuery = mQuery & "left join glaccts c on c.brancode=b.brancode and c.acctcode=b.acctcode) "
        mQuery = mQuery & "left join glmast a on a.brancode=b.brancode and a.vochtype=b.vochtype and a.vochno=b.vochno) "
        mQuery = mQuery & "left join glprojects e on e.brancode=b.brancode and e.projcode=b.projcode) "
        mQuery = mQuery & "left join adbranches f on f.brancode=b.brancode) "
        ' Single quotes in the typed values are doubled before they go into the literals, so
        ' O'Neil becomes O''Neil. For a new voucher, vochno holds **NEW**, no gltran row matches,
        ' and the grid stays empty.
        mQuery = mQuery & "where b.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and b.vochno='" & Replace(vochno.Text, "'", "''") & "' "
        ' Ordering by the stored tranno keeps the lines in their saved order before they are
        ' renumbered below.
        mQuery = mQuery & "order by b.tranno "

        Dim dst As DataTable = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)

        Dim ctr As Integer
        Dim arrdata() As String

        'populate datagridview, load all data
        mtranno = 0
        For ctr = 0 To dst.Rows.Count - 1
            If IsDBNull(dst.Rows(ctr).Item("acctcode")) = False Then
                mtranno = mtranno + 1
                ' ReDim gives a fresh array with indices 0 to 17, one slot for each of the 18
                ' columns in SetupGridView's order.
                ReDim arrdata(17)
                arrdata(0) = mtranno
                ' A NULL text value becomes a single space, not an empty string, so any code
                ' reading these cells sees " " for missing data.
                arrdata(1) = IIf(IsDBNull(dst.Rows(ctr).Item("brancode")) = True, " ", dst.Rows(ctr).Item("brancode"))
                ' Slots 2, 5, 8, 10, 12 and 16 belong to the button columns and always receive an
                ' empty string.
                arrdata(2) = ""
                arrdata(3) = IIf(IsDBNull(dst.Rows(ctr).Item("brandesc")) = True, " ", dst.Rows(ctr).Item("brandesc"))
                arrdata(4) = IIf(IsDBNull(dst.Rows(ctr).Item("acctcode")) = True, " ", dst.Rows(ctr).Item("acctcode"))
                arrdata(5) = ""
                arrdata(6) = IIf(IsDBNull(dst.Rows(ctr).Item("acctdesc")) = True, " ", dst.Rows(ctr).Item("acctdesc"))
                arrdata(7) = IIf(IsDBNull(dst.Rows(ctr).Item("refno")) = True, " ", dst.Rows(ctr).Item("refno"))
                arrdata(8) = ""
                arrdata(9) = IIf(IsDBNull(dst.Rows(ctr).Item("refdate")) = True, " ", dst.Rows(ctr).Item("refdate"))
                arrdata(10) = ""
                arrdata(11) = IIf(IsDBNull(dst.Rows(ctr).Item("remarks")) = True, " ", dst.Rows(ctr).Item("remarks"))
                arrdata(12) = ""
                ' A NULL amount becomes 0 before formatting, so each amount cell receives text
                ' with two decimals and group separators from the current culture. For example, 0
                ' becomes 0.00 and 1234.5 becomes 1,234.50 under comma grouping.
                arrdata(13) = Format(IIf(IsDBNull(dst.Rows(ctr).Item("dramount")) = True, 0, dst.Rows(ctr).Item("dramount")), "#,##0.00")
                arrdata(14) = Format(IIf(IsDBNull(dst.Rows(ctr).Item("cramount")) = True, 0, dst.Rows(ctr).Item("cramount")), "#,##0.00")
                arrdata(15) = IIf(IsDBNull(dst.Rows(ctr).Item("projcode")) = True, " ", dst.Rows(ctr).Item("projcode"))
                arrdata(16) = ""
                arrdata(17) = IIf(IsDBNull(dst.Rows(ctr).Item("projdesc")) = True, " ", dst.Rows(ctr).Item("projdesc"))

                ' Rows.Add takes the array as the new row's cell values, in column order.
                DataGridView1.Rows.Add(arrdata)
            End If
        Next
        ' Once the rows are in, the debit and credit columns are looked up by name and given again
        ' the Double type, right alignment, _culture and N2 format that SetupGridView set on them.
        Dim dramountColumn As DataGridViewColumn = _
             DataGridView1.Columns("dramount")
        With dramountColumn
            .ValueType = GetType(System.Double)
            .DefaultCellStyle.Alignment = _
                         DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.FormatProvider = _culture
            .DefaultCellStyle.Format = "N2"
        End With

        Dim cramountColumn As DataGridViewColumn = _
             DataGridView1.Columns("cramount")
        With cramountColumn
            .ValueType = GetType(System.Double)
            .DefaultCellStyle.Alignment = _
                         DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.FormatProvider = _culture
            .DefaultCellStyle.Format = "N2"
        End With
    End Sub
    ''' <summary>
    ''' Because this handler exists, the grid does not show its default error dialog when a cell
    ''' value cannot be handled, such as text that will not convert for a Double column. Setting
    ''' Cancel cancels the operation that raised the error.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' In browse mode (AddMode 0) clicks do nothing. A click on a header cell arrives with RowIndex
    ''' -1, and that value is passed on unchanged.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If AddMode < 1 Then Exit Sub
        Datagridupdate1(e.RowIndex, False, False)
    End Sub
    ''' <summary>
    ''' This passes True as the last flag where CellClick passes False. What the flags mean is
    ''' decided inside Datagridupdate1.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If AddMode < 1 Then Exit Sub
        Datagridupdate1(e.RowIndex, False, True)
    End Sub
    ''' <summary>
    ''' F2 always calls Datagridupdate1 for row 0 with both flags True, whatever cell is current.
    ''' Every other key is left to the grid's own handling.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGridView1.KeyDown
        If AddMode < 1 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F2
                Datagridupdate1(0, True, True)
        End Select
    End Sub
    ''' <summary>
    ''' Totals are refreshed through RefrTotal, the same call RefrForm makes after loading the grid.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        RefrTotal()
    End Sub
End Class
