''' <summary>
''' The session values that the ERP's menu shell hands a component before it opens one of its
''' forms.
''' </summary>
Public Module DLLModule
    Public sUserId As String = ""
    ''' <summary>Rights by position: 1 add, 2 edit, 3 delete, 4 print; "1" grants.</summary>
    Public sAccess As String = ""
    ''' <summary>The form's parameter from the menu; for this form the voucher type.</summary>
    Public sFormpara As String = ""
    Public sMenudesc As String = ""
    Public sCompName As String = ""
    ''' <summary>A voucher number to open instead of the latest one.</summary>
    Public sLinkDoc As String = ""
    Public sComponentPath As String = ""
    Public sStartupPath As String = ""
    Public sErrMessage As String = ""
    ''' <summary>1 or more lets the voucher date be changed while adding or editing.</summary>
    Public sEdtdateAlow As Integer = 0
    ''' <summary>How many days back browsing reaches; 0 is no limit.</summary>
    Public sReportLimitDays As Integer = 0
    ''' <summary>The date format of SQL literals.</summary>
    Public sDtQuery As String = "yyyy-MM-dd"
    ''' <summary>Set by ADPickDate when a date was chosen.</summary>
    Public SelectPickDate As Boolean = False
    Public sPickDate As Date
End Module
