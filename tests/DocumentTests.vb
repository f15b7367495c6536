Imports System.IO
Imports System.Net

''' <summary>
''' Each test starts a fresh Session, seeds voucher JV 26010001 (debit 100 to 1000, credit 100 to
''' 4000) and drives the form by its buttons, then checks the message boxes recorded in Said and the
''' rows in the test database.
''' </summary>
Public Class DocumentTests

    ''' <summary>Answers the file dialog with the file, as the user types its name and clicks Open.</summary>
    Private Shared Sub Choose(ByVal file As String)
        ' Driver's timer calls OnWindow for a modal window that is not a message box, so this
        ' answers the file dialog the next button click opens.
        OnWindow = Sub(w)
                       w.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                       w.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                   End Sub
    End Sub

    Private Shared Function NewFile(ByVal name As String) As String
        Dim file = Path.Combine(Path.GetTempPath(), name)
        ' A fresh Guid in the content means the later download can only match this run's upload.
        IO.File.WriteAllText(file, "scan " & Guid.NewGuid().ToString())
        Return file
    End Function

    <Fact>
    Public Sub APickedDocumentIsUploadedOnSaveKeptAndViewedOverTheWeb()
        Session()
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        Dim picked = NewFile("receipt 1.txt")
        Dim f = Open()
        f.cmdEdt.PerformClick()
        Choose(picked)
        f.PickFile.PerformClick()
        Assert.Equal("receipt 1.txt", f.docname.Text)
        f.SaveButton.PerformClick()
        ' Single also proves that the upload message was the only box shown, so no save check
        ' failed.
        Assert.StartsWith("Backup File [", Said.Single())
        Assert.Equal("receipt 1.txt", Scalar("select docname from glmast"))
        f.Close()
        f = Open()
        Assert.Equal("receipt 1.txt", f.docname.Text)
        ' With no desktop, xdg-open runs $BROWSER: here a script that writes down the address.
        Dim opened = Path.Combine(Path.GetTempPath(), "glv-opened.txt")
        Dim browser = Path.Combine(Path.GetTempPath(), "glv-browser.sh")
        IO.File.Delete(opened)
        IO.File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        Environment.SetEnvironmentVariable("BROWSER", "sh " & browser)
        f.cmdView.PerformClick()
        ' The script runs in another process, so this polls for its output for up to about ten
        ' seconds.
        For i = 1 To 100
            If IO.File.Exists(opened) AndAlso New FileInfo(opened).Length > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The remote name is type, number and file name joined by underscores, with the space
        ' percent-encoded in the address.
        Dim url = MWeb_URL_Docs & "JV_26010001_receipt%201.txt"
        Assert.Equal(url, IO.File.ReadAllText(opened).Trim())
        Assert.Equal(IO.File.ReadAllText(picked), New WebClient().DownloadString(url))
        f.Close()
    End Sub

    <Fact>
    Public Sub ARefusedUploadShowsTheErrorAndTheVoucherIsStillSaved()
        Session()
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        MFTP_Password_Docs = "wrong"
        Dim f = Open()
        f.cmdEdt.PerformClick()
        Choose(NewFile("refused.txt"))
        f.PickFile.PerformClick()
        ' Both sides become 80, so the difference stays nil and the save goes on to rewrite the
        ' lines.
        Type(f, 0, "dramount", "80")
        Type(f, 1, "cramount", "80")
        f.SaveButton.PerformClick()
        ' 530 is the FTP reply for a refused login.
        Assert.Contains("530", Said.Single())
        Assert.Equal("refused.txt", Scalar("select docname from glmast"))
        Assert.Equal("80.00", Scalar("select sum(dramount) from gltran"))
        f.Close()
    End Sub

    <Fact>
    Public Sub AClearedAttachmentIsGoneAfterSave()
        Session()
        Voucher("26010001", #1/5/2026#, "1000,100,0", "4000,0,100")
        Exec("update glmast set docname='old.pdf'")
        Dim f = Open()
        Assert.Equal("old.pdf", f.docname.Text)
        f.cmdEdt.PerformClick()
        f.cmdClear.PerformClick()
        ' The header update writes docname from the text box, so the cleared name is stored as
        ' empty.
        f.SaveButton.PerformClick()
        Assert.Equal("", Scalar("select docname from glmast"))
        Assert.Equal("", f.docname.Text)
        f.Close()
    End Sub

End Class
