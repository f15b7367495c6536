''' <summary>
''' Plays the part of the ERP's menu shell: hands the component the session values from
''' App.config, then opens its voucher form.
''' </summary>
Module Program

    <STAThread>
    Sub Main()
        Dim cfg = ConfigurationManager.AppSettings
        DBFunctions.dsnCompType = "MYSQL"
        DBFunctions.dsnCompStr = cfg("CompanyDb")
        DLLModule.sUserId = cfg("UserId")
        DLLModule.sAccess = cfg("Access")
        DLLModule.sFormpara = cfg("VoucherType")
        DLLModule.sMenudesc = cfg("MenuText")
        DLLModule.sCompName = cfg("CompanyName")
        DLLModule.sEdtdateAlow = Val(cfg("EditDateAllowed"))
        DLLModule.sReportLimitDays = Val(cfg("ReportLimitDays"))
        DLLModule.sLinkDoc = cfg("LinkDoc")
        DLLModule.sStartupPath = Application.StartupPath
        DLLModule.sComponentPath = Application.StartupPath
        WebModule.MFTP_HostName_Docs = cfg("FtpDocs")
        WebModule.MFTP_UserName_Docs = cfg("FtpUser")
        WebModule.MFTP_Password_Docs = cfg("FtpPassword")
        WebModule.MWeb_URL_Docs = cfg("WebDocs")
        Application.EnableVisualStyles()
        Application.Run(New VoucherUpdateForm)
    End Sub

End Module
