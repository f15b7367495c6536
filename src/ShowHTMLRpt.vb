''' <summary>
''' The report preview: a window that a browser fills, given the report as its DocumentText.
''' </summary>
Public Class ShowHTMLRpt
    Inherits Form

    Friend WithEvents WebBrowser1 As New WebBrowser

    Public Sub New()
        Me.Text = "Preview"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(900, 600)
        WebBrowser1.Dock = DockStyle.Fill
        Me.Controls.Add(WebBrowser1)
    End Sub

End Class
