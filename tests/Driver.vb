Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the voucher form as the shell and a user would: session values, the tests' own rows in
''' glvouchers_test, clicks, typed cells, and answers to the modal dialogs.
''' </summary>
Module Driver
    Public Const TestDb As String = "Server=127.0.0.1;Port=13306;Database=glvouchers_test;User ID=gl;Password=gl-pass;SslMode=None"
    Public ReadOnly Today As String = Format(Now, "yyMM")
    ''' <summary>The texts of the message boxes shown, in order.</summary>
    Public Said As New List(Of String)
    ''' <summary>How the next message boxes are answered; OK once it is empty.</summary>
    Public Replies As New Queue(Of DialogResult)
    ''' <summary>What to do with a modal window that is not a message box.</summary>
    Public OnWindow As Action(Of Form)
    Private ReadOnly Seen As New HashSet(Of Form)
    Private WithEvents Watch As New Timer With {.Interval = 50}

    Public Sub Exec(ByVal sql As String)
        MySqlHelper.ExecuteNonQuery(TestDb, sql)
    End Sub

    Public Function Scalar(ByVal sql As String) As String
        Return MySqlHelper.ExecuteScalar(TestDb, sql) & ""
    End Function

    ''' <summary>The session the shell hands over, and master rows of the tests' own.</summary>
    Public Sub Session(Optional ByVal access As String = "1111")
        dsnCompType = "MYSQL"
        dsnCompStr = TestDb
        sUserId = "TESTER" : sAccess = access : sFormpara = "JV" : sMenudesc = "Journal"
        sCompName = "Test Co" : sLinkDoc = "" : sEdtdateAlow = 1 : sReportLimitDays = 0
        sComponentPath = Path.GetDirectoryName(GetType(VoucherUpdateForm).Assembly.Location)
        sStartupPath = Path.Combine(Path.GetTempPath(), "glv-tests")
        Directory.CreateDirectory(sStartupPath)
        MFTP_HostName_Docs = "ftp://127.0.0.1:12121" : MFTP_UserName_Docs = "gl" : MFTP_Password_Docs = "gl-pass"
        MWeb_URL_Docs = "http://127.0.0.1:18021/"
        Exec("drop trigger if exists refused; delete from glmast; delete from gltran; delete from glaccts; delete from adbranches; delete from glprojects; delete from adposting")
        Exec("insert into adbranches (brancode,brandesc) values (1,'Head Office'),(2,'City Branch'),(3,'Closed Branch');" &
             "update adbranches set iscancel=1 where brancode=3;" &
             "insert into glaccts (brancode,acctcode,acctdesc,ctrldetl,inactive,iscancel) values " &
             "(1,'1000','Cash in Hand',2,0,0),(1,'2000','Trade Debtors',1,0,0),(1,'4000','Sales',2,0,0)," &
             "(1,'1200','Old Bank',2,1,0),(1,'1300','Closed Bank',2,0,1),(2,'1000','Petty Cash',2,0,0);" &
             "insert into glprojects (brancode,projcode,projdesc) values (1,1,'General')")
        Said.Clear() : Replies.Clear() : Seen.Clear() : OnWindow = Nothing
        Watch.Start()
    End Sub

    ''' <summary>A saved voucher of type JV; each line is "account,debit,credit" in branch 1.</summary>
    Public Sub Voucher(ByVal no As String, ByVal dated As Date, ParamArray lines() As String)
        Exec("insert into glmast (brancode,vochtype,vochno,vochdate,iscancel,entruser) values (0,'JV','" & no & "','" & Format(dated, "yyyy-MM-dd") & "',0,'SEED')")
        For i = 0 To lines.Length - 1
            Dim p = lines(i).Split(","c)
            Exec("insert into gltran (brancode,vochtype,vochno,tranno,vochdate,acctcode,remarks,dramount,cramount,iscancel) values (1,'JV','" &
                 no & "'," & (i + 1) & ",'" & Format(dated, "yyyy-MM-dd") & "','" & p(0) & "','line " & (i + 1) & "'," & p(1) & "," & p(2) & ",0)")
        Next
    End Sub

    ''' <summary>A new session with one saved voucher, 26010001 of 5 Jan 2026, and the form open on it.</summary>
    Public Function OpenOnOneVoucher() As VoucherUpdateForm
        Session()
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        Return Open()
    End Function

    Public Function Open() As VoucherUpdateForm
        Dim f As New VoucherUpdateForm
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Types a value into a cell of the voucher grid and leaves the cell.</summary>
    Public Sub Type(ByVal f As VoucherUpdateForm, ByVal row As Integer, ByVal col As String, ByVal value As String)
        With f.DataGridView1
            .CurrentCell = .Rows(row).Cells(col)
            .BeginEdit(True)
            .EditingControl.Text = value
            .EndEdit()
        End With
    End Sub

    ''' <summary>Adds a line with the Add button and types its branch, account and amounts.</summary>
    Public Sub AddLine(ByVal f As VoucherUpdateForm, ByVal acct As String, ByVal dr As String, ByVal cr As String)
        f.BAdd.PerformClick()
        Dim row = f.DataGridView1.Rows.Count - 2
        Type(f, row, "brancode", "1")
        Type(f, row, "acctcode", acct)
        Type(f, row, "dramount", dr)
        Type(f, row, "cramount", cr)
    End Sub

    ''' <summary>Clicks a cell of the grid, as the mouse does.</summary>
    Public Sub ClickCell(ByVal g As DataGridView, ByVal row As Integer, ByVal col As String)
        g.CurrentCell = g.Rows(row).Cells(col)
        Raise(g, "OnCellClick", New DataGridViewCellEventArgs(g.Columns(col).Index, row))
    End Sub

    ''' <summary>Calls a control's own protected handler of a user's action.</summary>
    Public Function Raise(ByVal target As Object, ByVal method As String, ParamArray args() As Object) As Object
        Dim m = target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).First(Function(x) x.Name = method AndAlso x.GetParameters().Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    ''' <summary>Presses a key in a window, through its command-key handling.</summary>
    Public Function Press(ByVal f As Form, ByVal key As Keys) As Boolean
        Return Raise(f, "ProcessCmdKey", Message.Create(IntPtr.Zero, &H100, New IntPtr(key), IntPtr.Zero), key)
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Seen.Contains(f) Then Continue For
            Seen.Add(f)
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If text IsNot Nothing Then
                Said.Add(text.GetValue(f))
                f.DialogResult = If(Replies.Count > 0, Replies.Dequeue(), DialogResult.OK)
            ElseIf OnWindow IsNot Nothing Then
                OnWindow(f)
            End If
        Next
    End Sub
End Module
