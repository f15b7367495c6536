''' <summary>
''' Picks a date: OK hands it on in DLLModule.sPickDate and sets SelectPickDate; Cancel leaves
''' both as they were.
''' </summary>
Public Class ADPickDate
    Inherits Form

    Friend WithEvents PickDate As New DateTimePicker
    Friend WithEvents cmdOk As New Button
    Friend WithEvents cmdCancel As New Button

    Public Sub New()
        Me.Text = "Pick a Date"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(260, 80)
        ' The custom format only changes how the date is shown; Value stays a full Date.
        PickDate.Format = DateTimePickerFormat.Custom
        PickDate.CustomFormat = "dd/MMM/yyyy"
        PickDate.SetBounds(12, 12, 236, 20)
        cmdOk.Text = "OK"
        cmdOk.SetBounds(92, 45, 75, 23)
        cmdCancel.Text = "Cancel"
        cmdCancel.SetBounds(173, 45, 75, 23)
        Me.Controls.AddRange(New Control() {PickDate, cmdOk, cmdCancel})
        ' Enter and Escape press OK and Cancel, so the keyboard runs the same handlers as a click.
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdCancel
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        ' .Date drops the time of day, so a pick made at 14:30 is stored as midnight.
        sPickDate = PickDate.Value.Date
        ' This form never sets it back to False, so the caller clears it before each showing.
        SelectPickDate = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
