Partial Class VoucherUpdateForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VoucherUpdateForm))
        Me.lblLine = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewButton = New System.Windows.Forms.ToolStripButton()
        Me.cmdEdt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveButton = New System.Windows.Forms.ToolStripButton()
        Me.cmdRev = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.PreviewButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrev = New System.Windows.Forms.ToolStripButton()
        Me.cmdNext = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdExt = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.txtMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ShowRemarks = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.remarks = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.docname = New System.Windows.Forms.TextBox()
        Me.PickFile = New System.Windows.Forms.Button()
        Me.DiffAmnt = New System.Windows.Forms.TextBox()
        Me.Tcramount = New System.Windows.Forms.TextBox()
        Me.Tdramount = New System.Windows.Forms.TextBox()
        Me.lblDiff = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.BAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.BDel = New System.Windows.Forms.ToolStripButton()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cancuser = New System.Windows.Forms.TextBox()
        Me.cancdttm = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.updtuser = New System.Windows.Forms.TextBox()
        Me.UpdatedAtBox = New System.Windows.Forms.TextBox()
        Me.entruser = New System.Windows.Forms.TextBox()
        Me.EnteredAtBox = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.linkvochno = New System.Windows.Forms.TextBox()
        Me.vochtype = New System.Windows.Forms.TextBox()
        Me.vochno = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.vochdate = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.islocked = New System.Windows.Forms.Label()
        Me.isCancel = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.FindGrid = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.findvoch = New System.Windows.Forms.TextBox()
        Me.FindNow = New System.Windows.Forms.Button()
        Me.FindAcct = New System.Windows.Forms.TextBox()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ShowRemarks.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.FindGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Navy
        Me.lblLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLine.Location = New System.Drawing.Point(0, 38)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(1035, 3)
        Me.lblLine.TabIndex = 1
        Me.lblLine.Text = "Label1"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewButton, Me.cmdEdt, Me.ToolStripSeparator1, Me.SaveButton, Me.cmdRev, Me.ToolStripSeparator2, Me.cmdDel, Me.ToolStripSeparator5, Me.cmdCopy, Me.ToolStripSeparator3, Me.PreviewButton, Me.ToolStripSeparator10, Me.cmdPrev, Me.cmdNext, Me.ToolStripSeparator4, Me.cmdExt})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1035, 38)
        Me.ToolStrip.TabIndex = 0
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'NewButton
        '
        Me.NewButton.AutoSize = False
        Me.NewButton.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.NewButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(40, 33)
        Me.NewButton.Tag = "F01-08"
        Me.NewButton.Text = "&New"
        Me.NewButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdEdt
        '
        Me.cmdEdt.AutoSize = False
        Me.cmdEdt.Image = CType(resources.GetObject("cmdEdt.Image"), System.Drawing.Image)
        Me.cmdEdt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdEdt.Name = "cmdEdt"
        Me.cmdEdt.Size = New System.Drawing.Size(40, 33)
        Me.cmdEdt.Text = "&Edit"
        Me.cmdEdt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'SaveButton
        '
        Me.SaveButton.AutoSize = False
        Me.SaveButton.Image = CType(resources.GetObject("cmdSav.Image"), System.Drawing.Image)
        Me.SaveButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(40, 33)
        Me.SaveButton.Tag = "F01-04"
        Me.SaveButton.Text = "&Save"
        Me.SaveButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdRev
        '
        Me.cmdRev.AutoSize = False
        Me.cmdRev.Image = CType(resources.GetObject("cmdRev.Image"), System.Drawing.Image)
        Me.cmdRev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRev.Name = "cmdRev"
        Me.cmdRev.Size = New System.Drawing.Size(40, 33)
        Me.cmdRev.Tag = "F01-06"
        Me.cmdRev.Text = "&Undo"
        Me.cmdRev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 38)
        '
        'cmdDel
        '
        Me.cmdDel.AutoSize = False
        Me.cmdDel.Image = CType(resources.GetObject("cmdDel.Image"), System.Drawing.Image)
        Me.cmdDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(40, 33)
        Me.cmdDel.Tag = "E01-02"
        Me.cmdDel.Text = "&Delete"
        Me.cmdDel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 38)
        '
        'cmdCopy
        '
        Me.cmdCopy.AutoSize = False
        Me.cmdCopy.Image = CType(resources.GetObject("cmdCopy.Image"), System.Drawing.Image)
        Me.cmdCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(40, 33)
        Me.cmdCopy.Tag = "E01-02"
        Me.cmdCopy.Text = "C&opy"
        Me.cmdCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'PreviewButton
        '
        Me.PreviewButton.AutoSize = False
        Me.PreviewButton.Image = CType(resources.GetObject("cmdPrvw.Image"), System.Drawing.Image)
        Me.PreviewButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(50, 33)
        Me.PreviewButton.Tag = "F01-07"
        Me.PreviewButton.Text = "Pre&view"
        Me.PreviewButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 38)
        '
        'cmdPrev
        '
        Me.cmdPrev.Image = CType(resources.GetObject("cmdPrev.Image"), System.Drawing.Image)
        Me.cmdPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(56, 35)
        Me.cmdPrev.Text = "P&revious"
        Me.cmdPrev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdNext
        '
        Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
        Me.cmdNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(36, 35)
        Me.cmdNext.Text = "Nex&t"
        Me.cmdNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 38)
        '
        'cmdExt
        '
        Me.cmdExt.AutoSize = False
        Me.cmdExt.Image = CType(resources.GetObject("cmdExt.Image"), System.Drawing.Image)
        Me.cmdExt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdExt.Name = "cmdExt"
        Me.cmdExt.Size = New System.Drawing.Size(40, 33)
        Me.cmdExt.Tag = "F01-03"
        Me.cmdExt.Text = "&Close"
        Me.cmdExt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 535)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(1035, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'txtMessage
        '
        Me.txtMessage.ForeColor = System.Drawing.Color.Red
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(53, 17)
        Me.txtMessage.Text = "Message"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 41)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1035, 494)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Controls.Add(Me.ToolStrip1)
        Me.TabPage1.Controls.Add(Me.TabControl2)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1027, 468)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Transaction"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.Panel1.Controls.Add(Me.ShowRemarks)
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 183)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1021, 200)
        Me.Panel1.TabIndex = 170
        '
        'ShowRemarks
        '
        Me.ShowRemarks.Controls.Add(Me.Button1)
        Me.ShowRemarks.Controls.Add(Me.Label4)
        Me.ShowRemarks.Controls.Add(Me.remarks)
        Me.ShowRemarks.Location = New System.Drawing.Point(162, 45)
        Me.ShowRemarks.Name = "ShowRemarks"
        Me.ShowRemarks.Size = New System.Drawing.Size(467, 100)
        Me.ShowRemarks.TabIndex = 314
        Me.ShowRemarks.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.DarkGray
        Me.Button1.Location = New System.Drawing.Point(407, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(51, 23)
        Me.Button1.TabIndex = 267
        Me.Button1.TabStop = False
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 178
        Me.Label4.Text = "Narration"
        '
        'remarks
        '
        Me.remarks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.remarks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.remarks.BackColor = System.Drawing.Color.White
        Me.remarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remarks.Location = New System.Drawing.Point(12, 29)
        Me.remarks.MaxLength = 200
        Me.remarks.Multiline = True
        Me.remarks.Name = "remarks"
        Me.remarks.Size = New System.Drawing.Size(446, 64)
        Me.remarks.TabIndex = 177
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1021, 200)
        Me.DataGridView1.TabIndex = 8
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Lavender
        Me.Panel4.Controls.Add(Me.cmdClear)
        Me.Panel4.Controls.Add(Me.cmdView)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.docname)
        Me.Panel4.Controls.Add(Me.PickFile)
        Me.Panel4.Controls.Add(Me.DiffAmnt)
        Me.Panel4.Controls.Add(Me.Tcramount)
        Me.Panel4.Controls.Add(Me.Tdramount)
        Me.Panel4.Controls.Add(Me.lblDiff)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(3, 383)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1021, 82)
        Me.Panel4.TabIndex = 169
        '
        'cmdClear
        '
        Me.cmdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClear.Location = New System.Drawing.Point(356, 14)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(134, 24)
        Me.cmdClear.TabIndex = 388
        Me.cmdClear.Text = "Clear Attachment"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdView
        '
        Me.cmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdView.Location = New System.Drawing.Point(222, 14)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(128, 24)
        Me.cmdView.TabIndex = 387
        Me.cmdView.Text = "&View Document"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(124, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 386
        Me.Label6.Text = "Document Name :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'docname
        '
        Me.docname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.docname.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.docname.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.docname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.docname.Location = New System.Drawing.Point(222, 44)
        Me.docname.MaxLength = 200
        Me.docname.Multiline = True
        Me.docname.Name = "docname"
        Me.docname.ReadOnly = True
        Me.docname.Size = New System.Drawing.Size(326, 27)
        Me.docname.TabIndex = 385
        '
        'PickFile
        '
        Me.PickFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PickFile.Image = CType(resources.GetObject("PickFile.Image"), System.Drawing.Image)
        Me.PickFile.Location = New System.Drawing.Point(554, 40)
        Me.PickFile.Name = "PickFile"
        Me.PickFile.Size = New System.Drawing.Size(41, 35)
        Me.PickFile.TabIndex = 384
        Me.PickFile.UseVisualStyleBackColor = True
        '
        'DiffAmnt
        '
        Me.DiffAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DiffAmnt.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DiffAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiffAmnt.Location = New System.Drawing.Point(106, 10)
        Me.DiffAmnt.MaxLength = 0
        Me.DiffAmnt.Name = "DiffAmnt"
        Me.DiffAmnt.ReadOnly = True
        Me.DiffAmnt.Size = New System.Drawing.Size(102, 20)
        Me.DiffAmnt.TabIndex = 286
        Me.DiffAmnt.TabStop = False
        Me.DiffAmnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tcramount
        '
        Me.Tcramount.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Tcramount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Tcramount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tcramount.Location = New System.Drawing.Point(742, 10)
        Me.Tcramount.MaxLength = 0
        Me.Tcramount.Name = "Tcramount"
        Me.Tcramount.ReadOnly = True
        Me.Tcramount.Size = New System.Drawing.Size(102, 20)
        Me.Tcramount.TabIndex = 285
        Me.Tcramount.TabStop = False
        Me.Tcramount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tdramount
        '
        Me.Tdramount.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Tdramount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Tdramount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tdramount.Location = New System.Drawing.Point(580, 10)
        Me.Tdramount.MaxLength = 0
        Me.Tdramount.Name = "Tdramount"
        Me.Tdramount.ReadOnly = True
        Me.Tdramount.Size = New System.Drawing.Size(102, 20)
        Me.Tdramount.TabIndex = 284
        Me.Tdramount.TabStop = False
        Me.Tdramount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDiff
        '
        Me.lblDiff.AutoSize = True
        Me.lblDiff.BackColor = System.Drawing.Color.Transparent
        Me.lblDiff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiff.Location = New System.Drawing.Point(26, 13)
        Me.lblDiff.Name = "lblDiff"
        Me.lblDiff.Size = New System.Drawing.Size(74, 13)
        Me.lblDiff.TabIndex = 281
        Me.lblDiff.Text = "Difference :"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(529, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 282
        Me.Label11.Text = "Debit :"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(688, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 283
        Me.Label10.Text = "Credit :"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BAdd, Me.ToolStripSeparator6, Me.BDel})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 158)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1021, 25)
        Me.ToolStrip1.TabIndex = 168
        Me.ToolStrip1.TabStop = True
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'BAdd
        '
        Me.BAdd.Image = CType(resources.GetObject("BAdd.Image"), System.Drawing.Image)
        Me.BAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BAdd.Name = "BAdd"
        Me.BAdd.Size = New System.Drawing.Size(49, 22)
        Me.BAdd.Tag = "F01-08"
        Me.BAdd.Text = "Add"
        Me.BAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'BDel
        '
        Me.BDel.Image = CType(resources.GetObject("BDel.Image"), System.Drawing.Image)
        Me.BDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BDel.Name = "BDel"
        Me.BDel.Size = New System.Drawing.Size(60, 22)
        Me.BDel.Tag = "E01-02"
        Me.BDel.Text = "Delete"
        Me.BDel.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl2.Location = New System.Drawing.Point(3, 43)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(1021, 115)
        Me.TabControl2.TabIndex = 167
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Lavender
        Me.TabPage4.Controls.Add(Me.Label23)
        Me.TabPage4.Controls.Add(Me.cancuser)
        Me.TabPage4.Controls.Add(Me.cancdttm)
        Me.TabPage4.Controls.Add(Me.Label24)
        Me.TabPage4.Controls.Add(Me.Label25)
        Me.TabPage4.Controls.Add(Me.updtuser)
        Me.TabPage4.Controls.Add(Me.UpdatedAtBox)
        Me.TabPage4.Controls.Add(Me.entruser)
        Me.TabPage4.Controls.Add(Me.EnteredAtBox)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1013, 89)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Status"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(18, 58)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(117, 13)
        Me.Label23.TabIndex = 177
        Me.Label23.Text = "Cancelled/Deleted By :"
        '
        'cancuser
        '
        Me.cancuser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cancuser.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cancuser.BackColor = System.Drawing.Color.White
        Me.cancuser.Enabled = False
        Me.cancuser.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cancuser.ForeColor = System.Drawing.Color.Black
        Me.cancuser.Location = New System.Drawing.Point(149, 54)
        Me.cancuser.MaxLength = 20
        Me.cancuser.Name = "cancuser"
        Me.cancuser.ReadOnly = True
        Me.cancuser.Size = New System.Drawing.Size(103, 21)
        Me.cancuser.TabIndex = 176
        '
        'cancdttm
        '
        Me.cancdttm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cancdttm.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cancdttm.BackColor = System.Drawing.Color.White
        Me.cancdttm.Enabled = False
        Me.cancdttm.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cancdttm.ForeColor = System.Drawing.Color.Black
        Me.cancdttm.Location = New System.Drawing.Point(258, 54)
        Me.cancdttm.MaxLength = 20
        Me.cancdttm.Name = "cancdttm"
        Me.cancdttm.ReadOnly = True
        Me.cancdttm.Size = New System.Drawing.Size(136, 21)
        Me.cancdttm.TabIndex = 175
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(18, 34)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(123, 13)
        Me.Label24.TabIndex = 174
        Me.Label24.Text = "Last Entered/Edited By :"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(76, 10)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 13)
        Me.Label25.TabIndex = 173
        Me.Label25.Text = "Entered By :"
        '
        'updtuser
        '
        Me.updtuser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.updtuser.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.updtuser.BackColor = System.Drawing.Color.White
        Me.updtuser.Enabled = False
        Me.updtuser.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.updtuser.ForeColor = System.Drawing.Color.Black
        Me.updtuser.Location = New System.Drawing.Point(149, 30)
        Me.updtuser.MaxLength = 20
        Me.updtuser.Name = "updtuser"
        Me.updtuser.ReadOnly = True
        Me.updtuser.Size = New System.Drawing.Size(103, 21)
        Me.updtuser.TabIndex = 172
        '
        'UpdatedAtBox
        '
        Me.UpdatedAtBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.UpdatedAtBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.UpdatedAtBox.BackColor = System.Drawing.Color.White
        Me.UpdatedAtBox.Enabled = False
        Me.UpdatedAtBox.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpdatedAtBox.ForeColor = System.Drawing.Color.Black
        Me.UpdatedAtBox.Location = New System.Drawing.Point(258, 30)
        Me.UpdatedAtBox.MaxLength = 20
        Me.UpdatedAtBox.Name = "UpdatedAtBox"
        Me.UpdatedAtBox.ReadOnly = True
        Me.UpdatedAtBox.Size = New System.Drawing.Size(136, 21)
        Me.UpdatedAtBox.TabIndex = 171
        '
        'entruser
        '
        Me.entruser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.entruser.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.entruser.BackColor = System.Drawing.Color.White
        Me.entruser.Enabled = False
        Me.entruser.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.entruser.ForeColor = System.Drawing.Color.Black
        Me.entruser.Location = New System.Drawing.Point(149, 6)
        Me.entruser.MaxLength = 20
        Me.entruser.Name = "entruser"
        Me.entruser.ReadOnly = True
        Me.entruser.Size = New System.Drawing.Size(103, 21)
        Me.entruser.TabIndex = 170
        '
        'EnteredAtBox
        '
        Me.EnteredAtBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.EnteredAtBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.EnteredAtBox.BackColor = System.Drawing.Color.White
        Me.EnteredAtBox.Enabled = False
        Me.EnteredAtBox.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnteredAtBox.ForeColor = System.Drawing.Color.Black
        Me.EnteredAtBox.Location = New System.Drawing.Point(258, 6)
        Me.EnteredAtBox.MaxLength = 20
        Me.EnteredAtBox.Name = "EnteredAtBox"
        Me.EnteredAtBox.ReadOnly = True
        Me.EnteredAtBox.Size = New System.Drawing.Size(136, 21)
        Me.EnteredAtBox.TabIndex = 169
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Lavender
        Me.Panel2.Controls.Add(Me.linkvochno)
        Me.Panel2.Controls.Add(Me.vochtype)
        Me.Panel2.Controls.Add(Me.vochno)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.vochdate)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.islocked)
        Me.Panel2.Controls.Add(Me.isCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1021, 40)
        Me.Panel2.TabIndex = 150
        '
        'linkvochno
        '
        Me.linkvochno.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.linkvochno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.linkvochno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkvochno.Location = New System.Drawing.Point(468, 12)
        Me.linkvochno.MaxLength = 0
        Me.linkvochno.Name = "linkvochno"
        Me.linkvochno.ReadOnly = True
        Me.linkvochno.Size = New System.Drawing.Size(106, 20)
        Me.linkvochno.TabIndex = 266
        Me.linkvochno.TabStop = False
        Me.linkvochno.Visible = False
        '
        'vochtype
        '
        Me.vochtype.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vochtype.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.vochtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vochtype.Location = New System.Drawing.Point(292, 12)
        Me.vochtype.MaxLength = 0
        Me.vochtype.Name = "vochtype"
        Me.vochtype.ReadOnly = True
        Me.vochtype.Size = New System.Drawing.Size(57, 20)
        Me.vochtype.TabIndex = 246
        Me.vochtype.TabStop = False
        '
        'vochno
        '
        Me.vochno.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vochno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.vochno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vochno.Location = New System.Drawing.Point(355, 12)
        Me.vochno.MaxLength = 0
        Me.vochno.Name = "vochno"
        Me.vochno.ReadOnly = True
        Me.vochno.Size = New System.Drawing.Size(106, 20)
        Me.vochno.TabIndex = 247
        Me.vochno.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(200, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 13)
        Me.Label8.TabIndex = 245
        Me.Label8.Text = "Voucher No. :"
        '
        'vochdate
        '
        Me.vochdate.CustomFormat = "dd/MMM/yyyy"
        Me.vochdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.vochdate.Location = New System.Drawing.Point(91, 12)
        Me.vochdate.Name = "vochdate"
        Me.vochdate.Size = New System.Drawing.Size(103, 20)
        Me.vochdate.TabIndex = 243
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(51, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 244
        Me.Label12.Text = "Date"
        '
        'islocked
        '
        Me.islocked.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.islocked.AutoSize = True
        Me.islocked.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.islocked.ForeColor = System.Drawing.Color.Red
        Me.islocked.Location = New System.Drawing.Point(822, 12)
        Me.islocked.Name = "islocked"
        Me.islocked.Size = New System.Drawing.Size(74, 13)
        Me.islocked.TabIndex = 242
        Me.islocked.Text = "* LOCKED *"
        Me.islocked.Visible = False
        '
        'isCancel
        '
        Me.isCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.isCancel.AutoSize = True
        Me.isCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isCancel.ForeColor = System.Drawing.Color.Red
        Me.isCancel.Location = New System.Drawing.Point(902, 12)
        Me.isCancel.Name = "isCancel"
        Me.isCancel.Size = New System.Drawing.Size(97, 13)
        Me.isCancel.TabIndex = 241
        Me.isCancel.Text = "* CANCELLED *"
        Me.isCancel.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.FindGrid)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1027, 468)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "List-View"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'FindGrid
        '
        Me.FindGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FindGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FindGrid.Location = New System.Drawing.Point(3, 61)
        Me.FindGrid.Name = "FindGrid"
        Me.FindGrid.Size = New System.Drawing.Size(1021, 404)
        Me.FindGrid.TabIndex = 150
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Lavender
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.findvoch)
        Me.Panel3.Controls.Add(Me.FindNow)
        Me.Panel3.Controls.Add(Me.FindAcct)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1021, 58)
        Me.Panel3.TabIndex = 149
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(202, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 149
        Me.Label3.Text = "Description"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 148
        Me.Label2.Text = "Voucher No."
        '
        'findvoch
        '
        Me.findvoch.BackColor = System.Drawing.Color.AliceBlue
        Me.findvoch.ForeColor = System.Drawing.Color.DarkGreen
        Me.findvoch.Location = New System.Drawing.Point(16, 25)
        Me.findvoch.MaxLength = 0
        Me.findvoch.Name = "findvoch"
        Me.findvoch.Size = New System.Drawing.Size(117, 20)
        Me.findvoch.TabIndex = 59
        '
        'FindNow
        '
        Me.FindNow.Location = New System.Drawing.Point(401, 24)
        Me.FindNow.Name = "FindNow"
        Me.FindNow.Size = New System.Drawing.Size(66, 25)
        Me.FindNow.TabIndex = 58
        Me.FindNow.Text = "Find &Now"
        Me.FindNow.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.FindNow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindNow.UseVisualStyleBackColor = True
        '
        'FindAcct
        '
        Me.FindAcct.BackColor = System.Drawing.Color.AliceBlue
        Me.FindAcct.ForeColor = System.Drawing.Color.DarkGreen
        Me.FindAcct.Location = New System.Drawing.Point(139, 25)
        Me.FindAcct.MaxLength = 0
        Me.FindAcct.Name = "FindAcct"
        Me.FindAcct.Size = New System.Drawing.Size(256, 20)
        Me.FindAcct.TabIndex = 57
        '
        'VoucherUpdateForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1035, 557)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.ToolStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "VoucherUpdateForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ShowRemarks.ResumeLayout(False)
        Me.ShowRemarks.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.FindGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
