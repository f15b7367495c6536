' Declares part of a Windows Forms form: fields for record position, mode, permission flags,
' search data and dates, a few controls, and disposal of the designer component container.
Imports System.Math
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class VoucherUpdateForm
    Inherits System.Windows.Forms.Form

    Dim ActiInit, CurRec, AddMode, misErrors As Integer, mQuery As String
    Dim MaxCode, CurrCode As Integer
    Dim mtranno As Integer
    Dim dtFindHelpData As DataTable
    Dim mFindQuery, mFindCond, mErrMessage As String
    Dim mCurrDate As Date
    Dim mCorrCode As String
    Dim AlowAdd, AlowEdt, AlowDel, AlowPrnt As Boolean
    ''' <summary>
    ''' Pattern for showing dates as a two-digit day, an abbreviated month name and a four-digit
    ''' year, separated by slashes.
    ''' </summary>
    Dim mdtfmtdisp As String = "dd/MMM/yyyy"
    Private mSaveDoc As Boolean = False

    ''' <summary>
    ''' A fixed en-US culture, so text formatted or parsed with it does not depend on the machine's
    ''' regional settings.
    ''' </summary>
    Dim _culture As System.Globalization.CultureInfo = _
        System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' The component container is released only on an explicit Dispose, not during
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents docname As System.Windows.Forms.TextBox
    Friend WithEvents PickFile As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdCopy As System.Windows.Forms.ToolStripButton

End Class
