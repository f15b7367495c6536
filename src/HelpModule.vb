''' <summary>
''' Code lookups: a modal list of one help type's codes and descriptions, from which the user
''' picks a code.
''' </summary>
Public Module HelpModule

    ''' <summary>
    ''' Returns the code of the row picked with a double-click or Enter, or "" when the list is
    ''' closed without a pick (Escape) or the help type has no list. For account codes vFilter is
    ''' the branch.
    ''' </summary>
    Public Function HelpShow(ByVal sHelpType As String, ByVal sFormName As String, ByVal sPara As String, ByVal sField As String, ByVal vFilter As Object, ByVal sCond As String) As String
        Dim mQuery, sTitle As String
        Select Case sHelpType
            Case "acctcode"
                sTitle = "Accounts"
                mQuery = "select acctcode as Code,acctdesc as Description from glaccts "
                mQuery &= "where (iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and brancode=@p0 order by acctcode"
            Case "brancode"
                sTitle = "Branches"
                mQuery = "select brancode as Code,brandesc as Description from adbranches where (iscancel is null or iscancel<=0) order by brancode"
            Case "projcode"
                sTitle = "Projects"
                mQuery = "select projcode as Code,projdesc as Description from glprojects where (iscancel is null or iscancel<=0) order by projcode"
            Case Else
                Return ""
        End Select
        Using f As New HelpList(sTitle, getdata(dsnCompType, dsnCompStr, mQuery, Val(vFilter)))
            f.ShowDialog()
            Return f.sPicked
        End Using
    End Function

End Module

''' <summary>The list that HelpShow shows.</summary>
Friend Class HelpList
    Inherits Form

    Friend WithEvents HelpGrid As New DataGridView
    Friend sPicked As String = ""

    Public Sub New(ByVal sTitle As String, ByVal dtCodes As DataTable)
        Me.Text = sTitle
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(480, 360)
        With HelpGrid
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .DataSource = dtCodes
        End With
        Me.Controls.Add(HelpGrid)
    End Sub

    Private Sub Pick(ByVal nRow As Integer)
        If nRow < 0 Then Exit Sub
        sPicked = HelpGrid.Rows(nRow).Cells("Code").Value & ""
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub HelpGrid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles HelpGrid.CellDoubleClick
        Pick(e.RowIndex)
    End Sub

    ' Enter picks the current row and Escape closes, wherever the focus is in the list.
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                If HelpGrid.CurrentRow IsNot Nothing Then Pick(HelpGrid.CurrentRow.Index)
                Return True
            Case Keys.Escape
                Me.Close()
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
