' Drives a voucher maintenance screen over the glmast table and its gltran lines, switching
' between a browse mode and an add/edit mode held in AddMode, with CurRec marking whether a
' voucher is loaded. On load the form reads the user's rights and the highest voucher number.
' InitReco then looks that voucher up, RefrForm fills the header and grid, ActiForm sets which
' controls can be edited, and ButtRefr enables the toolbar. The New, Edit and Delete handlers
' change AddMode and CurRec and rerun part of that chain, so both fields must be set before
' InitReco or ActiForm is called. Enter moves focus like Tab in most input controls, and deleting
' marks rows cancelled rather than removing them.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class VoucherUpdateForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Turns Enter into Tab for the listed control types by sending a Tab keystroke and returning
    ''' True, so the Enter itself is swallowed. Other keys and other controls go to the base
    ''' handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' The key code comes from WParam rather than keyData, so modifier bits are not included
        ' and Shift+Enter or Ctrl+Enter also match Keys.Enter.
        Dim KeyCode As Keys = CType(msg.WParam.ToInt32(), Keys)
        Dim ctrlName As String
        Select Case KeyCode
            Case Keys.Enter
                ' The type name is upper-cased, and each case label is upper-cased too, so
                ' "Checkbox" still matches the CheckBox type.
                ctrlName = Me.ActiveControl.GetType.Name.Trim.ToUpper

                Select Case ctrlName
                    Case "NumericUpDown".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "TextBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "RadioButton".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "DateTimePicker".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "ComboBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "Checkbox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "TabControl".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    ' No statement runs here, so the function ends without a Return and yields
                    ' False. Enter is then neither converted to Tab nor passed to the base
                    ' handler.
                    Case "Splitcontainer".ToUpper

                    Case Else
                        Return MyBase.ProcessCmdKey(msg, keyData)
                End Select
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function

    Private Sub VoucherUpdateForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MyFile As String
        Dim objFileVersion As Object
        Dim sFileVersion As String = ""

        MyFile = Me.GetType.Assembly.GetName.Name
        MyFile = MyFile & ".dll"
        ' The version is read from a DLL named after this assembly in sComponentPath. If that file
        ' is absent, the title ends with an empty version.
        If System.IO.File.Exists(sComponentPath & "\" & MyFile) Then

            objFileVersion = FileVersionInfo.GetVersionInfo(sComponentPath & "\" & MyFile)
            sFileVersion = objFileVersion.FileVersion.ToString()
        End If
        Me.Text = sMenudesc & " @ " & sCompName & " (" & sUserId & ") Ver. " & sFileVersion

        ' Each right is one character of sAccess by position: add, edit, delete, print. For
        ' example "1101" allows add, edit and print but not delete. A string shorter than four
        ' characters leaves the missing rights False, because Mid returns an empty string there.
        AlowAdd = Mid(sAccess, 1, 1) = "1"
        AlowEdt = Mid(sAccess, 2, 1) = "1"
        AlowDel = Mid(sAccess, 3, 1) = "1"
        AlowPrnt = Mid(sAccess, 4, 1) = "1"
        ' AddMode and CurRec hold numbers, and Nothing sets them to 0. AddMode 0 means
        ' browse and 1 means add or edit. CurRec 1 means a voucher was found and 0 means none.
        ActiInit = Nothing
        CurRec = Nothing
        AddMode = Nothing

        vochtype.Text = sFormpara

        mCurrDate = Now

        Me.KeyPreview = True


        Me.vochdate.Value = Now

        ' The order matters. RefrRows puts the highest voucher number into vochno, and InitReco
        ' then loads that voucher in browse mode.
        Find_Now()
        SetupGridView()
        RefrRows()
        InitReco()
        TabControl1.SelectedTab = TabPage1

        linkvochno.Text = sLinkDoc
        ' Len returns a count, and any count above zero is treated as True. A linked document
        ' number from sLinkDoc therefore replaces the latest voucher and is loaded in browse mode.
        If Len(Trim(linkvochno.Text)) Then
            TabControl1.SelectedTab = TabPage1
            vochno.Text = linkvochno.Text
            AddMode = Nothing
            InitReco()
        End If

    End Sub

    ''' <summary>
    ''' Picks the largest vochno for the current voucher type. If the query returns no row or a NULL
    ''' maximum, because no vouchers of this type exist, vochno is left blank.
    ''' </summary>
    Private Sub RefrRows()
        Dim mchkDt As DataTable

        Me.vochno.Text = ""
        mQuery = "Select max(vochno) as MaxCode From glmast where vochtype='" & SqlText(vochtype.Text) & "' "
        mchkDt = getdata(dsnCompType, dsnCompStr, mQuery)
        If Not mchkDt.Rows.Count < 1 Then
            If Not IsDBNull(mchkDt.Rows(0).Item("MaxCode")) Then Me.vochno.Text = mchkDt.Rows(0).Item("MaxCode")
        End If

    End Sub

    ''' <summary>
    ''' Escapes quotes and other special characters so that user text can be placed inside the
    ''' single-quoted literals of the SQL strings built here. Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(value)
    End Function

    Private Sub InitReco()


        ' The lookup runs only in browse mode. CurRec is reset to 0 first and becomes 1 only if
        ' glmast has a row for this type and number. In add/edit mode CurRec keeps the value the
        ' caller set.
        If AddMode = Nothing Then
            CurRec = Nothing
            AddMode = Nothing
            Dim GLMastDt As DataTable

            mQuery = "select a.* "
            mQuery &= "from glmast a "
            mQuery &= "where a.vochtype='" & SqlText(Trim(vochtype.Text)) & "' and a.vochno='" & SqlText(Trim(Me.vochno.Text)) & "' "
            mQuery &= "order by a.vochtype,a.vochno "

            GLMastDt = getdata(dsnCompType, dsnCompStr, mQuery)

            If Not GLMastDt.Rows.Count < 1 Then
                CurRec = 1
            End If

        End If

        RefrForm()
        ActiForm()

    End Sub


    Private Sub RefrForm()
        Dim GLMastDt As DataTable
        ' The header is reloaded in browse mode, or in add mode when no record is current, which
        ' is the New path. In edit mode (AddMode 1, CurRec 1) this block is skipped, so the values
        ' shown when Edit was pressed stay as they are.
        If AddMode = Nothing Or (AddMode = 1 And CurRec = Nothing) Then
            Me.isCancel.Visible = False
            Me.islocked.Visible = False
            mErrMessage = ""

            Me.DiffAmnt.Text = 0
            Me.Tdramount.Text = 0
            Me.Tcramount.Text = 0

            Me.docname.Text = ""

            ' With no current record in add mode, vochno shows "**NEW**" and the date resets. In
            ' browse mode with no record, vochno keeps whatever was typed or left blank.
            If CurRec <= 0 Then
                If AddMode = 1 Then
                    Me.vochno.Text = "**NEW**"
                    Me.vochdate.Value = Now
                End If

            Else
                mQuery = "select a.* "
                mQuery &= "from glmast a "
                mQuery &= "where a.vochtype='" & SqlText(Trim(vochtype.Text)) & "' and a.vochno='" & SqlText(Trim(Me.vochno.Text)) & "' "
                mQuery &= "order by a.brancode,a.vochtype,a.vochno "

                GLMastDt = getdata(dsnCompType, dsnCompStr, mQuery)

                If Not GLMastDt.Rows.Count < 1 Then

                    ' The visibility of the isCancel and islocked labels also serves as state:
                    ' ButtRefr reads it to decide whether Edit, Delete and Preview are allowed. A
                    ' value above zero shows the label, while NULL or zero hides it.
                    If IsDBNull(GLMastDt.Rows(0).Item("isCancel")) Then
                        Me.isCancel.Visible = False
                    Else
                        If GLMastDt.Rows(0).Item("isCancel") <= 0 Then
                            Me.isCancel.Visible = False
                        Else
                            Me.isCancel.Visible = True
                        End If
                    End If

                    If IsDBNull(GLMastDt.Rows(0).Item("islocked")) Then
                        Me.islocked.Visible = False
                    Else
                        If GLMastDt.Rows(0).Item("islocked") <= 0 Then
                            Me.islocked.Visible = False
                        Else
                            Me.islocked.Visible = True
                        End If
                    End If

                    Me.entruser.Text = IIf(IsDBNull(GLMastDt.Rows(0).Item("entruser")), "", GLMastDt.Rows(0).Item("entruser"))
                    Me.EnteredAtBox.Text = IIf(IsDBNull(GLMastDt.Rows(0).Item("entrdttm")), "", GLMastDt.Rows(0).Item("entrdttm"))
                    Me.updtuser.Text = IIf(IsDBNull(GLMastDt.Rows(0).Item("updtuser")), "", GLMastDt.Rows(0).Item("updtuser"))
                    Me.UpdatedAtBox.Text = IIf(IsDBNull(GLMastDt.Rows(0).Item("updtdttm")), "", GLMastDt.Rows(0).Item("updtdttm"))
                    Me.cancuser.Text = IIf(IsDBNull(GLMastDt.Rows(0).Item("cancuser")), "", GLMastDt.Rows(0).Item("cancuser"))
                    Me.cancdttm.Text = IIf(IsDBNull(GLMastDt.Rows(0).Item("cancdttm")), "", GLMastDt.Rows(0).Item("cancdttm"))

                    Me.vochdate.Value = GLMastDt.Rows(0).Item("vochdate")

                    If IsDBNull(GLMastDt.Rows(0).Item("docname")) Then
                        Me.docname.Text = ""
                    Else
                        If Len(Trim(GLMastDt.Rows(0).Item("docname"))) <= 0 Then
                            Me.docname.Text = ""
                        Else
                            Me.docname.Text = Trim(GLMastDt.Rows(0).Item("docname"))
                        End If
                    End If

                End If

            End If
        End If

        ' The grid and totals refresh on every call, whether or not the header block above ran.
        PopDataGridView()
        RefrTotal()

    End Sub

    Private Sub ActiForm()

        Me.TabControl1.SelectedTab = TabPage1

        ' The date can be edited only in add/edit mode and only when sEdtdateAlow is at least 1.
        ' Otherwise it stays fixed, even while other fields are editable.
        If AddMode >= 1 And sEdtdateAlow >= 1 Then
            Me.vochdate.Enabled = True
        Else
            Me.vochdate.Enabled = False
        End If

        Me.DataGridView1.ReadOnly = AddMode < 1
        Me.ShowRemarks.Visible = False
        Me.BAdd.Enabled = AddMode >= 1
        Me.BDel.Enabled = AddMode >= 1

        Me.docname.ReadOnly = True
        Me.PickFile.Enabled = AddMode >= 1
        Me.cmdClear.Enabled = AddMode >= 1
        Me.cmdView.Enabled = AddMode <= 0


        If AddMode <= 0 Then
            Me.DataGridView1.AllowUserToAddRows = False
        Else
            Me.DataGridView1.AllowUserToAddRows = True
        End If

        ButtRefr()

        If AddMode = Nothing Then
            Me.Panel1.BackColor = Color.LightGray
        Else

            Me.Panel1.BackColor = Color.Transparent
            If Me.vochdate.Enabled = True Then Me.vochdate.Focus()

        End If

    End Sub

    ''' <summary>
    ''' All buttons except Exit are disabled first and then re-enabled per mode, so a button not
    ''' named in a branch stays off.
    ''' </summary>
    Private Sub ButtRefr()

        Me.NewButton.Enabled = False
        Me.cmdEdt.Enabled = False
        Me.cmdDel.Enabled = False
        Me.SaveButton.Enabled = False
        Me.cmdRev.Enabled = False
        Me.cmdExt.Enabled = True
        Me.PreviewButton.Enabled = False
        Me.cmdPrev.Enabled = False
        Me.cmdNext.Enabled = False
        Me.cmdCopy.Enabled = False

        If AddMode = Nothing Then
            Me.NewButton.Enabled = AlowAdd
            ' Edit and Delete need the matching right, a loaded voucher, and neither the cancelled
            ' nor the locked label showing. Preview allows locked vouchers but not cancelled ones.
            ' Copy needs only a loaded voucher and no right.
            Me.cmdEdt.Enabled = AlowEdt And (CurRec > 0 And Me.isCancel.Visible = False And Me.islocked.Visible = False)
            Me.cmdDel.Enabled = AlowDel And (CurRec > 0 And Me.isCancel.Visible = False And Me.islocked.Visible = False)
            Me.PreviewButton.Enabled = AlowPrnt And (CurRec > 0 And Me.isCancel.Visible = False)
            Me.cmdCopy.Enabled = CurRec > 0
            Me.SaveButton.Enabled = False
            Me.cmdRev.Enabled = False
            Me.cmdExt.Enabled = True
            Me.cmdPrev.Enabled = True
            Me.cmdNext.Enabled = True

        Else

            ' In add/edit mode only Save, cmdRev and Exit are available, so navigation and the
            ' other actions are blocked until the mode returns to browse.
            Me.SaveButton.Enabled = True
            Me.cmdRev.Enabled = True

        End If

    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click

        Me.TabControl1.SelectedTab = TabPage1
        If AddMode = Nothing Then
            ' CurRec is cleared so that InitReco skips the lookup, since AddMode is now 1.
            ' RefrForm then clears the header and shows "**NEW**".
            AddMode = 1
            CurRec = Nothing

            InitReco()
        Else

        End If

    End Sub

    Private Sub cmdEdt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdt.Click

        Me.TabControl1.SelectedTab = TabPage1
        If AddMode = Nothing Then
            ' Only the mode changes. Nothing is reloaded, so the header fields keep their loaded
            ' values, and ActiForm simply unlocks the controls.
            AddMode = 1
        Else

        End If

        ActiForm()

    End Sub

    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click

        Me.TabControl1.SelectedTab = TabPage1
        Dim xerrmessage As String
        Dim xpostDate As String
        Dim x As Object

        If AddMode = Nothing Then
            misErrors = Nothing
            ' The voucher date is written as eight-digit yyyyMMdd text and compared as a string
            ' with the latest adposting.postdate. The order is correct only when postdate uses the
            ' same eight-digit form. A voucher dated on or before that posting date is refused.
            xpostDate = Format(Me.vochdate.Value, "yyyyMMdd")
            xerrmessage = ""
            xerrmessage = getitem(dsnCompType, dsnCompStr, "select max(postdate) as postdate from adposting ")
            If IsDBNull(xerrmessage) Then
            Else
                ' An empty posting date means nothing is posted yet, so no period check applies.
                If Len(Trim(xerrmessage)) <= 0 Then
                Else
                    If xpostDate <= Trim(xerrmessage) Then
                        x = MsgBox("Cannot delete transactions in Posted Period", MsgBoxStyle.OkOnly, "WARNING")
                        misErrors += 1
                    End If
                End If
            End If
            If misErrors > 0 Then
                Exit Sub
            End If

            x = MsgBox("Are You Sure, Delete this document ?", MsgBoxStyle.YesNo, "Question")
            If x = MsgBoxResult.Yes Then
                misErrors = Nothing
                mErrMessage = ""
                ' Deletion is a cancellation. The rows stay in glmast and gltran with iscancel set
                ' to 1, and the header also records the user and the time, to the minute.
                mQuery = "Update glmast set "
                mQuery &= "iscancel=1,"
                mQuery &= "cancuser='" & SqlText(sUserId) & "',"
                mQuery &= "cancdttm='" & Format(Now, "yyyy-MM-dd HH:mm") & "' "
                mQuery &= "Where vochtype='" & SqlText(Me.vochtype.Text) & "' and vochno='" & SqlText(Me.vochno.Text) & "'; "
                ' The gltran lines are flagged in the same call, which exec_sql runs as one
                ' transaction, so the header is never left cancelled over active lines.
                mQuery &= "update gltran set iscancel=1 Where vochtype='" & SqlText(Me.vochtype.Text) & "' and vochno='" & SqlText(Me.vochno.Text) & "' "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

                ' exec_sql returns error text, and an empty result is treated as success.
                If Len(Trim(mErrMessage)) > 0 Then
                    misErrors += 1
                    txtMessage.Text = mErrMessage
                    MsgBox("Cancellation Failed ...... " & Trim(mErrMessage))
                Else
                    MsgBox("Document Cancelled Seccessfully!")
                    ' After a successful cancel the form returns to browse mode and reloads with a
                    ' blank voucher number. CurRec stays 0 unless glmast has a row with an empty
                    ' vochno for this type.
                    Me.vochno.Text = ""
                    AddMode = Nothing
                    CurRec = Nothing
                    InitReco()
                End If

            End If

        Else

        End If

    End Sub

End Class
