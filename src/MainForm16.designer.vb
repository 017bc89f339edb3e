Partial Public NotInheritable Class MainForm16
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm16))
        Me.cmbers = New System.Windows.Forms.ComboBox()
        Me.txter = New System.Windows.Forms.TextBox()
        Me.btner = New System.Windows.Forms.Button()
        Me.txterbr = New System.Windows.Forms.TextBox()
        Me.btnerbr = New System.Windows.Forms.Button()
        Me.txtercom = New System.Windows.Forms.TextBox()
        Me.txterhostname = New System.Windows.Forms.TextBox()
        Me.txterdriver = New System.Windows.Forms.TextBox()
        Me.txtersts = New System.Windows.Forms.TextBox()
        Me.txtercomer = New System.Windows.Forms.TextBox()
        Me.txtererver = New System.Windows.Forms.TextBox()
        Me.txtererror = New System.Windows.Forms.TextBox()
        Me.cmberstat = New System.Windows.Forms.ComboBox()
        Me.cmbercomer = New System.Windows.Forms.ComboBox()
        Me.cmbererver = New System.Windows.Forms.ComboBox()
        Me.cmbererror = New System.Windows.Forms.ComboBox()
        Me.txteredited = New System.Windows.Forms.TextBox()
        Me.cmberdriver = New System.Windows.Forms.ComboBox()
        Me.cmberhostname = New System.Windows.Forms.ComboBox()
        Me.txteridentity = New System.Windows.Forms.TextBox()
        Me.TxterGrRecno = New System.Windows.Forms.TextBox()
        Me.txtersearg = New System.Windows.Forms.Button()
        Me.btnerdel = New System.Windows.Forms.TextBox()
        Me.daters = New System.Windows.Forms.TextBox()
        Me.txterfind = New System.Windows.Forms.TextBox()
        Me.lblers = New System.Windows.Forms.Label()
        Me.lblerbr = New System.Windows.Forms.Label()
        Me.lblercom = New System.Windows.Forms.Label()
        Me.lblerdriver = New System.Windows.Forms.Label()
        Me.lblerhostname = New System.Windows.Forms.Label()
        Me.mainMenu = New System.Windows.Forms.MenuStrip()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditExtra1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditExtra2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuItem1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuItem2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthMenuItem1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthMenuItem2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbers2 = New System.Windows.Forms.ComboBox()
        Me.FormulaBar1 = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.ReSize1 = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.txterquerys = New System.Windows.Forms.Button()
        Me.cmberStatus2 = New System.Windows.Forms.ComboBox()
        Me.lblerdirv = New System.Windows.Forms.Label()
        Me.lblerdirec = New System.Windows.Forms.Label()
        Me.txterGrpCntl = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmberGrpCntl = New System.Windows.Forms.ComboBox()
        Me.cmberhostname2 = New System.Windows.Forms.TextBox()
        Me.cmberprofile = New System.Windows.Forms.ComboBox()
        Me.cmberdriver2 = New System.Windows.Forms.TextBox()
        Me.TextBoxEx1 = New System.Windows.Forms.TextBox()
        Me.TextBoxEx2 = New System.Windows.Forms.TextBox()
        Me.TextBoxEx3 = New System.Windows.Forms.TextBox()
        Me.txteradd = New System.Windows.Forms.Button()
        Me.TextBoxEx4 = New System.Windows.Forms.TextBox()
        Me.cmberhostname3 = New System.Windows.Forms.TextBox()
        Me.WorkbookView1 = New PrintableWorkbookView()
        Me.ThemedControl1 = New ThemedControl()
        Me.ButtonStrip1 = New ButtonStrip()
        Me.ButtonStrip2 = New ButtonStrip()
        Me.mainMenu.SuspendLayout
        Me.SuspendLayout
        '
        'cmbers
        '
        Me.cmbers.BackColor = System.Drawing.Color.White
        Me.cmbers.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbers.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbers.Location = New System.Drawing.Point(789, 219)
        Me.cmbers.Name = "cmbers"
        Me.cmbers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbers.Size = New System.Drawing.Size(62, 21)
        Me.cmbers.TabIndex = 35
        '
        'txter
        '
        Me.txter.AcceptsReturn = true
        Me.txter.BackColor = System.Drawing.Color.Honeydew
        Me.txter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txter.Font = New System.Drawing.Font("Tahoma", 7!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txter.Location = New System.Drawing.Point(408, 264)
        Me.txter.MaxLength = 0
        Me.txter.Name = "txter"
        Me.txter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txter.Size = New System.Drawing.Size(616, 18)
        Me.txter.TabIndex = 25
        Me.txter.Text = "QUERY"
        '
        'btner
        '
        Me.btner.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.btner.Cursor = System.Windows.Forms.Cursors.Default
        Me.btner.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btner.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btner.Location = New System.Drawing.Point(8, 241)
        Me.btner.Name = "btner"
        Me.btner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btner.Size = New System.Drawing.Size(156, 33)
        Me.btner.TabIndex = 24
        Me.btner.Text = "QUERY DATA"
        Me.btner.UseVisualStyleBackColor = false
        '
        'txterbr
        '
        Me.txterbr.AcceptsReturn = true
        Me.txterbr.BackColor = System.Drawing.Color.Honeydew
        Me.txterbr.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txterbr.Font = New System.Drawing.Font("Tahoma", 7!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txterbr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txterbr.Location = New System.Drawing.Point(408, 281)
        Me.txterbr.MaxLength = 0
        Me.txterbr.Name = "txterbr"
        Me.txterbr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txterbr.Size = New System.Drawing.Size(612, 18)
        Me.txterbr.TabIndex = 23
        Me.txterbr.Text = "BROADCAST"
        '
        'btnerbr
        '
        Me.btnerbr.BackColor = System.Drawing.Color.Red
        Me.btnerbr.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnerbr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnerbr.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnerbr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnerbr.Location = New System.Drawing.Point(939, 183)
        Me.btnerbr.Name = "btnerbr"
        Me.btnerbr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnerbr.Size = New System.Drawing.Size(81, 25)
        Me.btnerbr.TabIndex = 21
        Me.btnerbr.Text = "BROADCAST"
        Me.btnerbr.UseVisualStyleBackColor = false
        Me.btnerbr.Visible = false
        '
        'txtercom
        '
        Me.txtercom.AcceptsReturn = true
        Me.txtercom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtercom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtercom.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtercom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.txtercom.Location = New System.Drawing.Point(615, 173)
        Me.txtercom.MaxLength = 0
        Me.txtercom.Name = "txtercom"
        Me.txtercom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtercom.Size = New System.Drawing.Size(69, 19)
        Me.txtercom.TabIndex = 11
        '
        'txterhostname
        '
        Me.txterhostname.AcceptsReturn = true
        Me.txterhostname.BackColor = System.Drawing.Color.Honeydew
        Me.txterhostname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txterhostname.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txterhostname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txterhostname.Location = New System.Drawing.Point(366, 173)
        Me.txterhostname.MaxLength = 0
        Me.txterhostname.Multiline = true
        Me.txterhostname.Name = "txterhostname"
        Me.txterhostname.ReadOnly = true
        Me.txterhostname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txterhostname.Size = New System.Drawing.Size(243, 19)
        Me.txterhostname.TabIndex = 20
        Me.txterhostname.TabStop = false
        Me.txterhostname.Text = "Encryption"
        Me.txterhostname.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txterdriver
        '
        Me.txterdriver.AcceptsReturn = true
        Me.txterdriver.BackColor = System.Drawing.Color.Honeydew
        Me.txterdriver.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txterdriver.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txterdriver.Font = New System.Drawing.Font("Tahoma", 8.4!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txterdriver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txterdriver.Location = New System.Drawing.Point(7, 896)
        Me.txterdriver.MaxLength = 0
        Me.txterdriver.Multiline = true
        Me.txterdriver.Name = "txterdriver"
        Me.txterdriver.ReadOnly = true
        Me.txterdriver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txterdriver.Size = New System.Drawing.Size(265, 16)
        Me.txterdriver.TabIndex = 19
        Me.txterdriver.TabStop = false
        Me.txterdriver.Text = "Driver:"
        Me.txterdriver.Visible = false
        '
        'txtersts
        '
        Me.txtersts.AcceptsReturn = true
        Me.txtersts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtersts.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtersts.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtersts.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.txtersts.Location = New System.Drawing.Point(280, 896)
        Me.txtersts.MaxLength = 0
        Me.txtersts.Name = "txtersts"
        Me.txtersts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtersts.Size = New System.Drawing.Size(43, 19)
        Me.txtersts.TabIndex = 8
        Me.txtersts.Visible = false
        '
        'txtercomer
        '
        Me.txtercomer.AcceptsReturn = true
        Me.txtercomer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtercomer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtercomer.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtercomer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.txtercomer.Location = New System.Drawing.Point(329, 896)
        Me.txtercomer.MaxLength = 0
        Me.txtercomer.Name = "txtercomer"
        Me.txtercomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtercomer.Size = New System.Drawing.Size(43, 19)
        Me.txtercomer.TabIndex = 9
        Me.txtercomer.Visible = false
        '
        'txtererver
        '
        Me.txtererver.AcceptsReturn = true
        Me.txtererver.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.txtererver.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtererver.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtererver.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.txtererver.Location = New System.Drawing.Point(378, 896)
        Me.txtererver.MaxLength = 0
        Me.txtererver.Name = "txtererver"
        Me.txtererver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtererver.Size = New System.Drawing.Size(43, 19)
        Me.txtererver.TabIndex = 10
        Me.txtererver.Visible = false
        '
        'txtererror
        '
        Me.txtererror.AcceptsReturn = true
        Me.txtererror.BackColor = System.Drawing.Color.Honeydew
        Me.txtererror.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtererror.CausesValidation = false
        Me.txtererror.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtererror.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtererror.ForeColor = System.Drawing.Color.Black
        Me.txtererror.Location = New System.Drawing.Point(8, 171)
        Me.txtererror.MaxLength = 0
        Me.txtererror.Multiline = true
        Me.txtererror.Name = "txtererror"
        Me.txtererror.ReadOnly = true
        Me.txtererror.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtererror.Size = New System.Drawing.Size(252, 18)
        Me.txtererror.TabIndex = 18
        Me.txtererror.TabStop = false
        Me.txtererror.Text = "Status:"
        Me.txtererror.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmberstat
        '
        Me.cmberstat.BackColor = System.Drawing.Color.White
        Me.cmberstat.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmberstat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmberstat.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmberstat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmberstat.Items.AddRange(New Object() {"Active", "Inactive"})
        Me.cmberstat.Location = New System.Drawing.Point(267, 171)
        Me.cmberstat.Name = "cmberstat"
        Me.cmberstat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmberstat.Size = New System.Drawing.Size(89, 21)
        Me.cmberstat.TabIndex = 7
        '
        'cmbercomer
        '
        Me.cmbercomer.BackColor = System.Drawing.Color.White
        Me.cmbercomer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbercomer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbercomer.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbercomer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbercomer.Items.AddRange(New Object() {"Active", "Inactive"})
        Me.cmbercomer.Location = New System.Drawing.Point(267, 147)
        Me.cmbercomer.Name = "cmbercomer"
        Me.cmbercomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbercomer.Size = New System.Drawing.Size(89, 21)
        Me.cmbercomer.TabIndex = 6
        '
        'cmbererver
        '
        Me.cmbererver.BackColor = System.Drawing.Color.White
        Me.cmbererver.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbererver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbererver.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbererver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbererver.Items.AddRange(New Object() {"Table All", "Mastervendor", "Table Emp", "Table Priviledge", "Active", "QUERY DATA"})
        Me.cmbererver.Location = New System.Drawing.Point(267, 123)
        Me.cmbererver.Name = "cmbererver"
        Me.cmbererver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbererver.Size = New System.Drawing.Size(89, 21)
        Me.cmbererver.TabIndex = 5
        '
        'cmbererror
        '
        Me.cmbererror.BackColor = System.Drawing.Color.White
        Me.cmbererror.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbererror.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbererror.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbererror.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbererror.Location = New System.Drawing.Point(267, 99)
        Me.cmbererror.Name = "cmbererror"
        Me.cmbererror.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbererror.Size = New System.Drawing.Size(313, 21)
        Me.cmbererror.TabIndex = 4
        '
        'txteredited
        '
        Me.txteredited.AcceptsReturn = true
        Me.txteredited.BackColor = System.Drawing.Color.Honeydew
        Me.txteredited.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txteredited.CausesValidation = false
        Me.txteredited.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txteredited.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txteredited.ForeColor = System.Drawing.Color.Black
        Me.txteredited.Location = New System.Drawing.Point(8, 75)
        Me.txteredited.MaxLength = 0
        Me.txteredited.Multiline = true
        Me.txteredited.Name = "txteredited"
        Me.txteredited.ReadOnly = true
        Me.txteredited.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txteredited.Size = New System.Drawing.Size(252, 18)
        Me.txteredited.TabIndex = 17
        Me.txteredited.TabStop = false
        Me.txteredited.Text = "DatePicker:"
        Me.txteredited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmberdriver
        '
        Me.cmberdriver.BackColor = System.Drawing.Color.White
        Me.cmberdriver.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmberdriver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmberdriver.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmberdriver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmberdriver.Location = New System.Drawing.Point(267, 75)
        Me.cmberdriver.Name = "cmberdriver"
        Me.cmberdriver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmberdriver.Size = New System.Drawing.Size(233, 21)
        Me.cmberdriver.TabIndex = 3
        '
        'cmberhostname
        '
        Me.cmberhostname.BackColor = System.Drawing.Color.White
        Me.cmberhostname.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmberhostname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmberhostname.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmberhostname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmberhostname.Items.AddRange(New Object() {"DBO_TRG [dbhost.example\SQLINSTANCE]", "LIFO_TRG [dbhost.example\SQLINSTANCE]"})
        Me.cmberhostname.Location = New System.Drawing.Point(267, 51)
        Me.cmberhostname.Name = "cmberhostname"
        Me.cmberhostname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmberhostname.Size = New System.Drawing.Size(135, 21)
        Me.cmberhostname.TabIndex = 2
        '
        'txteridentity
        '
        Me.txteridentity.AcceptsReturn = true
        Me.txteridentity.BackColor = System.Drawing.Color.Honeydew
        Me.txteridentity.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txteridentity.CausesValidation = false
        Me.txteridentity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txteridentity.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txteridentity.ForeColor = System.Drawing.Color.Black
        Me.txteridentity.Location = New System.Drawing.Point(8, 123)
        Me.txteridentity.MaxLength = 0
        Me.txteridentity.Multiline = true
        Me.txteridentity.Name = "txteridentity"
        Me.txteridentity.ReadOnly = true
        Me.txteridentity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txteridentity.Size = New System.Drawing.Size(252, 18)
        Me.txteridentity.TabIndex = 15
        Me.txteridentity.TabStop = false
        Me.txteridentity.Text = "Email Logs:"
        Me.txteridentity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxterGrRecno
        '
        Me.TxterGrRecno.AcceptsReturn = true
        Me.TxterGrRecno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.TxterGrRecno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxterGrRecno.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxterGrRecno.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.TxterGrRecno.Location = New System.Drawing.Point(267, 27)
        Me.TxterGrRecno.MaxLength = 0
        Me.TxterGrRecno.Name = "TxterGrRecno"
        Me.TxterGrRecno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxterGrRecno.Size = New System.Drawing.Size(378, 19)
        Me.TxterGrRecno.TabIndex = 1
        '
        'txtersearg
        '
        Me.txtersearg.BackColor = System.Drawing.Color.Red
        Me.txtersearg.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtersearg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.txtersearg.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtersearg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtersearg.Location = New System.Drawing.Point(663, 27)
        Me.txtersearg.Name = "txtersearg"
        Me.txtersearg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtersearg.Size = New System.Drawing.Size(163, 40)
        Me.txtersearg.TabIndex = 12
        Me.txtersearg.Text = "SEARCH DATABASE VENDOR"
        Me.txtersearg.UseVisualStyleBackColor = false
        '
        'btnerdel
        '
        Me.btnerdel.AcceptsReturn = true
        Me.btnerdel.BackColor = System.Drawing.Color.Honeydew
        Me.btnerdel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.btnerdel.CausesValidation = false
        Me.btnerdel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.btnerdel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnerdel.ForeColor = System.Drawing.Color.Black
        Me.btnerdel.Location = New System.Drawing.Point(8, 99)
        Me.btnerdel.MaxLength = 0
        Me.btnerdel.Multiline = true
        Me.btnerdel.Name = "btnerdel"
        Me.btnerdel.ReadOnly = true
        Me.btnerdel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnerdel.Size = New System.Drawing.Size(252, 18)
        Me.btnerdel.TabIndex = 14
        Me.btnerdel.TabStop = false
        Me.btnerdel.Text = "Aggregates:"
        Me.btnerdel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'daters
        '
        Me.daters.AcceptsReturn = true
        Me.daters.BackColor = System.Drawing.Color.Honeydew
        Me.daters.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.daters.CausesValidation = false
        Me.daters.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.daters.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.daters.ForeColor = System.Drawing.Color.Black
        Me.daters.Location = New System.Drawing.Point(8, 51)
        Me.daters.MaxLength = 0
        Me.daters.Multiline = true
        Me.daters.Name = "daters"
        Me.daters.ReadOnly = true
        Me.daters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.daters.Size = New System.Drawing.Size(252, 18)
        Me.daters.TabIndex = 13
        Me.daters.TabStop = false
        Me.daters.Text = "Group Description:"
        Me.daters.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txterfind
        '
        Me.txterfind.AcceptsReturn = true
        Me.txterfind.BackColor = System.Drawing.Color.Honeydew
        Me.txterfind.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txterfind.CausesValidation = false
        Me.txterfind.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txterfind.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txterfind.ForeColor = System.Drawing.Color.Black
        Me.txterfind.Location = New System.Drawing.Point(8, 147)
        Me.txterfind.MaxLength = 0
        Me.txterfind.Multiline = true
        Me.txterfind.Name = "txterfind"
        Me.txterfind.ReadOnly = true
        Me.txterfind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txterfind.Size = New System.Drawing.Size(252, 18)
        Me.txterfind.TabIndex = 0
        Me.txterfind.TabStop = false
        Me.txterfind.Text = "Status:"
        Me.txterfind.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblers
        '
        Me.lblers.BackColor = System.Drawing.Color.Honeydew
        Me.lblers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblers.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblers.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblers.Location = New System.Drawing.Point(511, 75)
        Me.lblers.Name = "lblers"
        Me.lblers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblers.Size = New System.Drawing.Size(153, 20)
        Me.lblers.TabIndex = 36
        Me.lblers.Text = ""
        Me.lblers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblerbr
        '
        Me.lblerbr.BackColor = System.Drawing.Color.Honeydew
        Me.lblerbr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblerbr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblerbr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblerbr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblerbr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblerbr.Location = New System.Drawing.Point(406, 219)
        Me.lblerbr.Name = "lblerbr"
        Me.lblerbr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblerbr.Size = New System.Drawing.Size(377, 19)
        Me.lblerbr.TabIndex = 34
        Me.lblerbr.Text = ""
        Me.lblerbr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblercom
        '
        Me.lblercom.BackColor = System.Drawing.Color.Honeydew
        Me.lblercom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblercom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblercom.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblercom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblercom.Location = New System.Drawing.Point(8, 277)
        Me.lblercom.Name = "lblercom"
        Me.lblercom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblercom.Size = New System.Drawing.Size(394, 22)
        Me.lblercom.TabIndex = 31
        Me.lblercom.Text = "lblercom"
        Me.lblercom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblerdriver
        '
        Me.lblerdriver.BackColor = System.Drawing.Color.Honeydew
        Me.lblerdriver.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblerdriver.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblerdriver.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblerdriver.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblerdriver.Location = New System.Drawing.Point(167, 681)
        Me.lblerdriver.Name = "lblerdriver"
        Me.lblerdriver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblerdriver.Size = New System.Drawing.Size(391, 17)
        Me.lblerdriver.TabIndex = 29
        Me.lblerdriver.Text = ""
        '
        'lblerhostname
        '
        Me.lblerhostname.BackColor = System.Drawing.Color.Honeydew
        Me.lblerhostname.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblerhostname.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblerhostname.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblerhostname.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblerhostname.Location = New System.Drawing.Point(2, 681)
        Me.lblerhostname.Name = "lblerhostname"
        Me.lblerhostname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblerhostname.Size = New System.Drawing.Size(160, 17)
        Me.lblerhostname.TabIndex = 26
        Me.lblerhostname.Text = ""
        '
        'mainMenu
        '
        Me.mainMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.EditToolStripMenuItem, Me.ThirdMenuToolStripMenuItem, Me.FourthMenuToolStripMenuItem, Me.FifthMenuToolStripMenuItem})
        Me.mainMenu.Location = New System.Drawing.Point(0, 0)
        Me.mainMenu.Name = "mainMenu"
        Me.mainMenu.Size = New System.Drawing.Size(1032, 24)
        Me.mainMenu.TabIndex = 39
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem2, Me.OpenToolStripMenuItem})
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.NewToolStripMenuItem.Text = "File"
        '
        'NewToolStripMenuItem2
        '
        Me.NewToolStripMenuItem2.Name = "NewToolStripMenuItem2"
        Me.NewToolStripMenuItem2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E),System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem2.Size = New System.Drawing.Size(214, 22)
        Me.NewToolStripMenuItem2.Text = "New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S),System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.SelectAllToolStripMenuItem, Me.EditExtra1ToolStripMenuItem, Me.EditExtra2ToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X),System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C),System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V),System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N),System.Windows.Forms.Keys)
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'EditExtra1ToolStripMenuItem
        '
        Me.EditExtra1ToolStripMenuItem.Name = "EditExtra1ToolStripMenuItem"
        Me.EditExtra1ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B),System.Windows.Forms.Keys)
        Me.EditExtra1ToolStripMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.EditExtra1ToolStripMenuItem.Text = ""
        '
        'EditExtra2ToolStripMenuItem
        '
        Me.EditExtra2ToolStripMenuItem.Name = "EditExtra2ToolStripMenuItem"
        Me.EditExtra2ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F),System.Windows.Forms.Keys)
        Me.EditExtra2ToolStripMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.EditExtra2ToolStripMenuItem.Text = ""
        '
        'ThirdMenuToolStripMenuItem
        '
        Me.ThirdMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ThirdMenuItem1ToolStripMenuItem, Me.ThirdMenuItem2ToolStripMenuItem})
        Me.ThirdMenuToolStripMenuItem.Name = "ThirdMenuToolStripMenuItem"
        Me.ThirdMenuToolStripMenuItem.Size = New System.Drawing.Size(175, 20)
        Me.ThirdMenuToolStripMenuItem.Text = ""
        '
        'ThirdMenuItem1ToolStripMenuItem
        '
        Me.ThirdMenuItem1ToolStripMenuItem.Name = "ThirdMenuItem1ToolStripMenuItem"
        Me.ThirdMenuItem1ToolStripMenuItem.Size = New System.Drawing.Size(566, 22)
        Me.ThirdMenuItem1ToolStripMenuItem.Text = ""
        '
        'ThirdMenuItem2ToolStripMenuItem
        '
        Me.ThirdMenuItem2ToolStripMenuItem.Name = "ThirdMenuItem2ToolStripMenuItem"
        Me.ThirdMenuItem2ToolStripMenuItem.Size = New System.Drawing.Size(566, 22)
        Me.ThirdMenuItem2ToolStripMenuItem.Text = ""
        '
        'FourthMenuToolStripMenuItem
        '
        Me.FourthMenuToolStripMenuItem.Name = "FourthMenuToolStripMenuItem"
        Me.FourthMenuToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.FourthMenuToolStripMenuItem.Text = ""
        '
        'FifthMenuToolStripMenuItem
        '
        Me.FifthMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FifthMenuItem1ToolStripMenuItem, Me.FifthMenuItem2ToolStripMenuItem})
        Me.FifthMenuToolStripMenuItem.Enabled = false
        Me.FifthMenuToolStripMenuItem.Name = "FifthMenuToolStripMenuItem"
        Me.FifthMenuToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.FifthMenuToolStripMenuItem.Text = ""
        Me.FifthMenuToolStripMenuItem.Visible = false
        '
        'FifthMenuItem1ToolStripMenuItem
        '
        Me.FifthMenuItem1ToolStripMenuItem.Enabled = false
        Me.FifthMenuItem1ToolStripMenuItem.Name = "FifthMenuItem1ToolStripMenuItem"
        Me.FifthMenuItem1ToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.FifthMenuItem1ToolStripMenuItem.Text = ""
        Me.FifthMenuItem1ToolStripMenuItem.Visible = false
        '
        'FifthMenuItem2ToolStripMenuItem
        '
        Me.FifthMenuItem2ToolStripMenuItem.Name = "FifthMenuItem2ToolStripMenuItem"
        Me.FifthMenuItem2ToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.FifthMenuItem2ToolStripMenuItem.Text = ""
        '
        'cmbers2
        '
        Me.cmbers2.BackColor = System.Drawing.Color.White
        Me.cmbers2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbers2.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbers2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbers2.Items.AddRange(New Object() {"Inactive", "Active"})
        Me.cmbers2.Location = New System.Drawing.Point(670, 75)
        Me.cmbers2.Name = "cmbers2"
        Me.cmbers2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbers2.Size = New System.Drawing.Size(69, 21)
        Me.cmbers2.TabIndex = 41
        '
        'FormulaBar1
        '
        Me.FormulaBar1.Location = New System.Drawing.Point(0, 300)
        Me.FormulaBar1.Name = "FormulaBar1"
        Me.FormulaBar1.Size = New System.Drawing.Size(661, 27)
        Me.FormulaBar1.TabIndex = 45
        Me.FormulaBar1.TabStop = false
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(366, 197)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(220, 19)
        Me.DateTimePicker1.TabIndex = 44
        Me.DateTimePicker1.Visible = false
        '
        'ReSize1
        '
        Me.ReSize1.About = Nothing
        Me.ReSize1.AutoCenterFormOnLoad = false
        Me.ReSize1.Enabled = true
        Me.ReSize1.HostContainer = Me
        Me.ReSize1.InitialHostContainerHeight = 701.0R
        Me.ReSize1.InitialHostContainerWidth = 1032.0R
        Me.ReSize1.Tag = Nothing
        '
        'txterquerys
        '
        Me.txterquerys.BackColor = System.Drawing.Color.Gainsboro
        Me.txterquerys.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txterquerys.Location = New System.Drawing.Point(857, 27)
        Me.txterquerys.Name = "txterquerys"
        Me.txterquerys.Size = New System.Drawing.Size(163, 40)
        Me.txterquerys.TabIndex = 46
        Me.txterquerys.Text = "SEARCH DATABASE USER"
        Me.txterquerys.UseVisualStyleBackColor = false
        '
        'cmberStatus2
        '
        Me.cmberStatus2.BackColor = System.Drawing.Color.White
        Me.cmberStatus2.FormattingEnabled = true
        Me.cmberStatus2.Items.AddRange(New Object() {"Active", "Inactive"})
        Me.cmberStatus2.Location = New System.Drawing.Point(267, 195)
        Me.cmberStatus2.Name = "cmberStatus2"
        Me.cmberStatus2.Size = New System.Drawing.Size(88, 21)
        Me.cmberStatus2.TabIndex = 47
        '
        'lblerdirv
        '
        Me.lblerdirv.BackColor = System.Drawing.Color.Honeydew
        Me.lblerdirv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblerdirv.Location = New System.Drawing.Point(8, 195)
        Me.lblerdirv.Name = "lblerdirv"
        Me.lblerdirv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblerdirv.Size = New System.Drawing.Size(252, 18)
        Me.lblerdirv.TabIndex = 48
        Me.lblerdirv.Text = "Security Role:"
        Me.lblerdirv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblerdirec
        '
        Me.lblerdirec.BackColor = System.Drawing.Color.Honeydew
        Me.lblerdirec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblerdirec.Location = New System.Drawing.Point(8, 219)
        Me.lblerdirec.Name = "lblerdirec"
        Me.lblerdirec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblerdirec.Size = New System.Drawing.Size(252, 18)
        Me.lblerdirec.TabIndex = 49
        Me.lblerdirec.Text = "Server Location:"
        Me.lblerdirec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txterGrpCntl
        '
        Me.txterGrpCntl.Location = New System.Drawing.Point(267, 219)
        Me.txterGrpCntl.Name = "txterGrpCntl"
        Me.txterGrpCntl.Size = New System.Drawing.Size(129, 19)
        Me.txterGrpCntl.TabIndex = 50
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(993, 685)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(10, 13)
        Me.Button1.TabIndex = 51
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = true
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1007, 685)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(13, 13)
        Me.Button2.TabIndex = 52
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = true
        '
        'cmberGrpCntl
        '
        Me.cmberGrpCntl.BackColor = System.Drawing.Color.White
        Me.cmberGrpCntl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmberGrpCntl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmberGrpCntl.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmberGrpCntl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmberGrpCntl.Items.AddRange(New Object() {"rthrthrth", "fkhgjkheljk", "lol", "afahsah", "dasld.acm", "user1@mail.example", "user2@mail.example", "user3@mail.example"})
        Me.cmberGrpCntl.Location = New System.Drawing.Point(822, 241)
        Me.cmberGrpCntl.Name = "cmberGrpCntl"
        Me.cmberGrpCntl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmberGrpCntl.Size = New System.Drawing.Size(134, 21)
        Me.cmberGrpCntl.TabIndex = 53
        '
        'cmberhostname2
        '
        Me.cmberhostname2.AcceptsReturn = true
        Me.cmberhostname2.BackColor = System.Drawing.Color.Honeydew
        Me.cmberhostname2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cmberhostname2.CausesValidation = false
        Me.cmberhostname2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cmberhostname2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmberhostname2.ForeColor = System.Drawing.Color.Black
        Me.cmberhostname2.Location = New System.Drawing.Point(675, 241)
        Me.cmberhostname2.MaxLength = 0
        Me.cmberhostname2.Multiline = true
        Me.cmberhostname2.Name = "cmberhostname2"
        Me.cmberhostname2.ReadOnly = true
        Me.cmberhostname2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmberhostname2.Size = New System.Drawing.Size(146, 20)
        Me.cmberhostname2.TabIndex = 54
        Me.cmberhostname2.TabStop = false
        Me.cmberhostname2.Text = "Group Primary Group:"
        Me.cmberhostname2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmberprofile
        '
        Me.cmberprofile.BackColor = System.Drawing.Color.White
        Me.cmberprofile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmberprofile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmberprofile.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmberprofile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmberprofile.Items.AddRange(New Object() {"rthrthrth", "Acesss Control Lists", "Blind NT Account", "Lotus Notes Name", "Customer Information System", "Email ID", "Employee ID", "Home Phone", "Human Resource Management", "Mainframe ID"})
        Me.cmberprofile.Location = New System.Drawing.Point(310, 241)
        Me.cmberprofile.Name = "cmberprofile"
        Me.cmberprofile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmberprofile.Size = New System.Drawing.Size(359, 21)
        Me.cmberprofile.TabIndex = 55
        '
        'cmberdriver2
        '
        Me.cmberdriver2.AcceptsReturn = true
        Me.cmberdriver2.BackColor = System.Drawing.Color.Honeydew
        Me.cmberdriver2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cmberdriver2.CausesValidation = false
        Me.cmberdriver2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cmberdriver2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmberdriver2.ForeColor = System.Drawing.Color.Black
        Me.cmberdriver2.Location = New System.Drawing.Point(167, 241)
        Me.cmberdriver2.MaxLength = 0
        Me.cmberdriver2.Multiline = true
        Me.cmberdriver2.Name = "cmberdriver2"
        Me.cmberdriver2.ReadOnly = true
        Me.cmberdriver2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmberdriver2.Size = New System.Drawing.Size(139, 20)
        Me.cmberdriver2.TabIndex = 56
        Me.cmberdriver2.TabStop = false
        Me.cmberdriver2.Text = "Group Description:"
        Me.cmberdriver2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxEx1
        '
        Me.TextBoxEx1.AcceptsReturn = true
        Me.TextBoxEx1.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxEx1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxEx1.CausesValidation = false
        Me.TextBoxEx1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxEx1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEx1.ForeColor = System.Drawing.Color.Black
        Me.TextBoxEx1.Location = New System.Drawing.Point(8, 27)
        Me.TextBoxEx1.MaxLength = 0
        Me.TextBoxEx1.Multiline = true
        Me.TextBoxEx1.Name = "TextBoxEx1"
        Me.TextBoxEx1.ReadOnly = true
        Me.TextBoxEx1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxEx1.Size = New System.Drawing.Size(252, 18)
        Me.TextBoxEx1.TabIndex = 57
        Me.TextBoxEx1.TabStop = false
        Me.TextBoxEx1.Text = "Identity Column:"
        Me.TextBoxEx1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxEx2
        '
        Me.TextBoxEx2.AcceptsReturn = true
        Me.TextBoxEx2.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxEx2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxEx2.CausesValidation = false
        Me.TextBoxEx2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxEx2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEx2.ForeColor = System.Drawing.Color.Black
        Me.TextBoxEx2.Location = New System.Drawing.Point(366, 123)
        Me.TextBoxEx2.MaxLength = 0
        Me.TextBoxEx2.Multiline = true
        Me.TextBoxEx2.Name = "TextBoxEx2"
        Me.TextBoxEx2.ReadOnly = true
        Me.TextBoxEx2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxEx2.Size = New System.Drawing.Size(116, 18)
        Me.TextBoxEx2.TabIndex = 59
        Me.TextBoxEx2.TabStop = false
        Me.TextBoxEx2.Text = "ContactType:"
        Me.TextBoxEx2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxEx2.Visible = false
        '
        'TextBoxEx3
        '
        Me.TextBoxEx3.AcceptsReturn = true
        Me.TextBoxEx3.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxEx3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxEx3.CausesValidation = false
        Me.TextBoxEx3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxEx3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEx3.ForeColor = System.Drawing.Color.Black
        Me.TextBoxEx3.Location = New System.Drawing.Point(366, 147)
        Me.TextBoxEx3.MaxLength = 0
        Me.TextBoxEx3.Multiline = true
        Me.TextBoxEx3.Name = "TextBoxEx3"
        Me.TextBoxEx3.ReadOnly = true
        Me.TextBoxEx3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxEx3.Size = New System.Drawing.Size(116, 18)
        Me.TextBoxEx3.TabIndex = 61
        Me.TextBoxEx3.TabStop = false
        Me.TextBoxEx3.Text = "Place of Birth:"
        Me.TextBoxEx3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxEx3.Visible = false
        '
        'txteradd
        '
        Me.txteradd.Location = New System.Drawing.Point(870, 212)
        Me.txteradd.Name = "txteradd"
        Me.txteradd.Size = New System.Drawing.Size(150, 25)
        Me.txteradd.TabIndex = 62
        Me.txteradd.Text = "Add Vendor Record"
        Me.txteradd.UseVisualStyleBackColor = true
        '
        'TextBoxEx4
        '
        Me.TextBoxEx4.Location = New System.Drawing.Point(488, 123)
        Me.TextBoxEx4.Name = "TextBoxEx4"
        Me.TextBoxEx4.Size = New System.Drawing.Size(419, 19)
        Me.TextBoxEx4.TabIndex = 63
        Me.TextBoxEx4.Text = "Delete"
        Me.TextBoxEx4.Visible = false
        '
        'cmberhostname3
        '
        Me.cmberhostname3.Location = New System.Drawing.Point(488, 147)
        Me.cmberhostname3.Name = "cmberhostname3"
        Me.cmberhostname3.Size = New System.Drawing.Size(419, 19)
        Me.cmberhostname3.TabIndex = 64
        Me.cmberhostname3.Text = "Update"
        Me.cmberhostname3.Visible = false
        '
        'WorkbookView1
        '
        Me.WorkbookView1.UnsupportedFlagSetting(false)
        Me.WorkbookView1.BackgroundCalculation = false
        Me.WorkbookView1.SetUserData(Nothing)
        Me.WorkbookView1.UnsupportedMode = false
        Me.WorkbookView1.DefaultEnabled = true
        Me.WorkbookView1.SetFontBold(false)
        Me.WorkbookView1.SetFontName("")
        Me.WorkbookView1.SetFontSize(12)
        Me.WorkbookView1.SetUnderline(false)
        Me.WorkbookView1.FormulaBar = Me.FormulaBar1
        Me.WorkbookView1.NoOpLevel(0)
        Me.WorkbookView1.PrintRepeatRows(0)
        Me.WorkbookView1.NoOpCount(0)
        Me.WorkbookView1.NoOpCount2(30)
        Me.WorkbookView1.ZoomLevel = 0
        Me.WorkbookView1.Location = New System.Drawing.Point(0, 320)
        Me.WorkbookView1.ColumnLimit = 1
        Me.WorkbookView1.RowLimit(1)
        Me.WorkbookView1.WorkbookModified(false)
        Me.WorkbookView1.DefaultAlignment(ViewMode.Normal)
        Me.WorkbookView1.Name = "WorkbookView1"
        Me.WorkbookView1.PrintArea(String.Empty)
        Me.WorkbookView1.PrintScale(0R)
        Me.WorkbookView1.NoOpSetting(false)
        Me.WorkbookView1.UnsupportedFactor(0R)
        Me.WorkbookView1.UnsupportedScale(0R)
        Me.WorkbookView1.UnsupportedFlagSetting2(false)
        Me.WorkbookView1.FitToWidth(false)
        Me.WorkbookView1.UnsupportedPrintTitles(String.Empty)
        Me.WorkbookView1.UnsupportedState(false)
        Me.WorkbookView1.GridlineWidth = 0
        Me.WorkbookView1.PrintCopies = 0
        Me.WorkbookView1.UnsupportedOption(0)
        Me.WorkbookView1.PageSpacing(0)
        Me.WorkbookView1.SetPrintReady(false)
        Me.WorkbookView1.Size = New System.Drawing.Size(1024, 341)
        Me.WorkbookView1.TabIndex = 40
        Me.WorkbookView1.SheetTitle(String.Empty)
        Me.WorkbookView1.NoOpLabel(String.Empty)
        Me.WorkbookView1.NoOpText(String.Empty)
        Me.WorkbookView1.UnsupportedSetting(0)
        Me.WorkbookView1.NoOpIndex = 0
        Me.WorkbookView1.WorkbookSetState = resources.GetString("WorkbookView1.WorkbookSetState")
        '
        'ThemedControl1
        '
        Me.ThemedControl1.Spacing(CType(0, Short))
        Me.ThemedControl1.AccentColor(System.Drawing.Color.Black)
        Me.ThemedControl1.Gutter(CType(0, Short))
        Me.ThemedControl1.Inset(CType(0, Short))
        Me.ThemedControl1.Font = New System.Drawing.Font("Tahoma", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemedControl1.Offset(0)
        Me.ThemedControl1.CaptionFace(CType(Nothing, System.Drawing.Font))
        Me.ThemedControl1.BorderColor(System.Drawing.Color.Black)
        Me.ThemedControl1.HighlightColor(System.Drawing.Color.Black)
        Me.ThemedControl1.Location = New System.Drawing.Point(913, 71)
        Me.ThemedControl1.Rank(CType(0, Short))
        Me.ThemedControl1.Weight(CType(0, Short))
        Me.ThemedControl1.Name = "ThemedControl1"
        Me.ThemedControl1.Collapsed(false)
        Me.ThemedControl1.Locked(false)
        Me.ThemedControl1.Pinned(false)
        Me.ThemedControl1.Dimmed(false)
        Me.ThemedControl1.Frozen(false)
        Me.ThemedControl1.Size = New System.Drawing.Size(107, 70)
        Me.ThemedControl1.TabIndex = 42
        Me.ThemedControl1.HeaderFont(CType(Nothing, System.Drawing.Font))
        Me.ThemedControl1.ShadowColor(System.Drawing.Color.Black)
        Me.ThemedControl1.Payload(Nothing)
        Me.ThemedControl1.Flagged(false)
        Me.ThemedControl1.Visible = false
        Me.ThemedControl1.Ordinal(CType(0, Short))
        '
        'ButtonStrip1
        '
        Me.ButtonStrip1.Location = New System.Drawing.Point(971, 143)
        Me.ButtonStrip1.Name = "ButtonStrip1"
        Me.ButtonStrip1.Size = New System.Drawing.Size(49, 25)
        Me.ButtonStrip1.SetAnchorStyle(AnchorStyle.None)
        Me.ButtonStrip1.TabIndex = 28
        '
        'ButtonStrip2
        '
        Me.ButtonStrip2.Location = New System.Drawing.Point(913, 143)
        Me.ButtonStrip2.Name = "ButtonStrip2"
        Me.ButtonStrip2.Size = New System.Drawing.Size(53, 25)
        Me.ButtonStrip2.SetAnchorStyle(AnchorStyle.None)
        Me.ButtonStrip2.TabIndex = 27
        '
        'MainForm16
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1032, 701)
        Me.Controls.Add(Me.cmberhostname3)
        Me.Controls.Add(Me.TextBoxEx4)
        Me.Controls.Add(Me.txteradd)
        Me.Controls.Add(Me.TextBoxEx3)
        Me.Controls.Add(Me.TextBoxEx2)
        Me.Controls.Add(Me.TextBoxEx1)
        Me.Controls.Add(Me.cmberprofile)
        Me.Controls.Add(Me.cmberdriver2)
        Me.Controls.Add(Me.cmberGrpCntl)
        Me.Controls.Add(Me.cmberhostname2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txterGrpCntl)
        Me.Controls.Add(Me.lblerdirec)
        Me.Controls.Add(Me.lblerdirv)
        Me.Controls.Add(Me.cmberStatus2)
        Me.Controls.Add(Me.txterquerys)
        Me.Controls.Add(Me.FormulaBar1)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.cmbers2)
        Me.Controls.Add(Me.WorkbookView1)
        Me.Controls.Add(Me.ThemedControl1)
        Me.Controls.Add(Me.ButtonStrip1)
        Me.Controls.Add(Me.cmbers)
        Me.Controls.Add(Me.ButtonStrip2)
        Me.Controls.Add(Me.txter)
        Me.Controls.Add(Me.btner)
        Me.Controls.Add(Me.txterbr)
        Me.Controls.Add(Me.btnerbr)
        Me.Controls.Add(Me.txtercom)
        Me.Controls.Add(Me.txterhostname)
        Me.Controls.Add(Me.txterdriver)
        Me.Controls.Add(Me.txtersts)
        Me.Controls.Add(Me.txtercomer)
        Me.Controls.Add(Me.txtererver)
        Me.Controls.Add(Me.txtererror)
        Me.Controls.Add(Me.cmberstat)
        Me.Controls.Add(Me.cmbercomer)
        Me.Controls.Add(Me.cmbererver)
        Me.Controls.Add(Me.cmbererror)
        Me.Controls.Add(Me.txteredited)
        Me.Controls.Add(Me.cmberdriver)
        Me.Controls.Add(Me.cmberhostname)
        Me.Controls.Add(Me.txteridentity)
        Me.Controls.Add(Me.TxterGrRecno)
        Me.Controls.Add(Me.txtersearg)
        Me.Controls.Add(Me.btnerdel)
        Me.Controls.Add(Me.daters)
        Me.Controls.Add(Me.txterfind)
        Me.Controls.Add(Me.lblers)
        Me.Controls.Add(Me.lblerbr)
        Me.Controls.Add(Me.lblercom)
        Me.Controls.Add(Me.lblerdriver)
        Me.Controls.Add(Me.lblerhostname)
        Me.Controls.Add(Me.mainMenu)
        Me.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MainMenuStrip = Me.mainMenu
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "LIFO_TRG"
        Me.Text = "User Details"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mainMenu.ResumeLayout(false)
        Me.mainMenu.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

    End Sub

    Friend WithEvents cmbers As System.Windows.Forms.ComboBox
    Friend WithEvents txter As System.Windows.Forms.TextBox
    Friend WithEvents btner As System.Windows.Forms.Button
    Friend WithEvents txterbr As System.Windows.Forms.TextBox
    Friend WithEvents btnerbr As System.Windows.Forms.Button
    Friend WithEvents txtercom As System.Windows.Forms.TextBox
    Friend WithEvents txterhostname As System.Windows.Forms.TextBox
    Friend WithEvents txterdriver As System.Windows.Forms.TextBox
    Friend WithEvents txtersts As System.Windows.Forms.TextBox
    Friend WithEvents txtercomer As System.Windows.Forms.TextBox
    Friend WithEvents txtererver As System.Windows.Forms.TextBox
    Friend WithEvents txtererror As System.Windows.Forms.TextBox
    Friend WithEvents cmberstat As System.Windows.Forms.ComboBox
    Friend WithEvents cmbercomer As System.Windows.Forms.ComboBox
    Friend WithEvents cmbererver As System.Windows.Forms.ComboBox
    Friend WithEvents cmbererror As System.Windows.Forms.ComboBox
    Friend WithEvents txteredited As System.Windows.Forms.TextBox
    Friend WithEvents cmberdriver As System.Windows.Forms.ComboBox
    Friend WithEvents cmberhostname As System.Windows.Forms.ComboBox
    Friend WithEvents txteridentity As System.Windows.Forms.TextBox
    Friend WithEvents TxterGrRecno As System.Windows.Forms.TextBox
    Friend WithEvents txtersearg As System.Windows.Forms.Button
    Friend WithEvents btnerdel As System.Windows.Forms.TextBox
    Friend WithEvents daters As System.Windows.Forms.TextBox
    Friend WithEvents txterfind As System.Windows.Forms.TextBox
    Friend WithEvents lblers As System.Windows.Forms.Label
    Friend WithEvents lblerbr As System.Windows.Forms.Label
    Friend WithEvents lblercom As System.Windows.Forms.Label
    Friend WithEvents lblerdriver As System.Windows.Forms.Label
    Friend WithEvents lblerhostname As System.Windows.Forms.Label
    Friend mainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditExtra1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditExtra2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuItem1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuItem2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthMenuItem1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthMenuItem2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbers2 As System.Windows.Forms.ComboBox
    Friend WithEvents FormulaBar1 As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents ReSize1 As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents txterquerys As System.Windows.Forms.Button
    Friend WithEvents cmberStatus2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblerdirv As System.Windows.Forms.Label
    Friend WithEvents lblerdirec As System.Windows.Forms.Label
    Friend WithEvents txterGrpCntl As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmberGrpCntl As System.Windows.Forms.ComboBox
    Friend WithEvents cmberhostname2 As System.Windows.Forms.TextBox
    Friend WithEvents cmberprofile As System.Windows.Forms.ComboBox
    Friend WithEvents cmberdriver2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEx1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEx2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEx3 As System.Windows.Forms.TextBox
    Friend WithEvents txteradd As System.Windows.Forms.Button
    Friend WithEvents TextBoxEx4 As System.Windows.Forms.TextBox
    Friend WithEvents cmberhostname3 As System.Windows.Forms.TextBox
    Friend WithEvents WorkbookView1 As PrintableWorkbookView
    Friend WithEvents ThemedControl1 As ThemedControl
    Friend WithEvents ButtonStrip1 As ButtonStrip
    Friend WithEvents ButtonStrip2 As ButtonStrip

End Class
