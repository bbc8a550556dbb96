Partial Class CFDi_Principal
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFDi_Principal))
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Button6 = New System.Windows.Forms.Button
        Me.Label92 = New System.Windows.Forms.Label
        Me.LinkLabel34 = New System.Windows.Forms.LinkLabel
        Me.Label55 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label30 = New System.Windows.Forms.Label
        Me.panelOpciones = New System.Windows.Forms.Panel
        Me.LinkLabel16 = New System.Windows.Forms.LinkLabel
        Me.Label24 = New System.Windows.Forms.Label
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.Label8 = New System.Windows.Forms.Label
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.panelPrincipal = New System.Windows.Forms.Panel
        Me.LinkLabel23 = New System.Windows.Forms.LinkLabel
        Me.Label39 = New System.Windows.Forms.Label
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.PanelOpManuales = New System.Windows.Forms.Panel
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.LinkLabel21 = New System.Windows.Forms.LinkLabel
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.PanelVentas = New System.Windows.Forms.Panel
        Me.LinkLabel60 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel59 = New System.Windows.Forms.LinkLabel
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.LinkLabel36 = New System.Windows.Forms.LinkLabel
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.LinkLabel35 = New System.Windows.Forms.LinkLabel
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.PanelMantenimiento = New System.Windows.Forms.Panel
        Me.LinkLabel58 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel56 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel15 = New System.Windows.Forms.LinkLabel
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.LinkLabel55 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel54 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel53 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel52 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel51 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel50 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel49 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel48 = New System.Windows.Forms.LinkLabel
        Me.Label49 = New System.Windows.Forms.Label
        Me.LinkLabel31 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel30 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel24 = New System.Windows.Forms.LinkLabel
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.LinkLabel14 = New System.Windows.Forms.LinkLabel
        Me.Label23 = New System.Windows.Forms.Label
        Me.LinkLabel13 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel12 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel11 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel10 = New System.Windows.Forms.LinkLabel
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.PanelAyuda = New System.Windows.Forms.Panel
        Me.Label91 = New System.Windows.Forms.Label
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.Label90 = New System.Windows.Forms.Label
        Me.LinkLabel45 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel44 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel43 = New System.Windows.Forms.LinkLabel
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.LinkLabel32 = New System.Windows.Forms.LinkLabel
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label75 = New System.Windows.Forms.Label
        Me.PanelLogin = New System.Windows.Forms.Panel
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.LinkLabel27 = New System.Windows.Forms.LinkLabel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.LinkLabel47 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel29 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel28 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel26 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel25 = New System.Windows.Forms.LinkLabel
        Me.Label43 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label42 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LinkLabel57 = New System.Windows.Forms.LinkLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelProcesos = New System.Windows.Forms.Panel
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.PanelAutomatizacionSQL = New System.Windows.Forms.Panel
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.PanelWEB = New System.Windows.Forms.Panel
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.PanelReportes = New System.Windows.Forms.Panel
        Me.LinkLabel46 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel42 = New System.Windows.Forms.LinkLabel
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.LinkLabel41 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel40 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel39 = New System.Windows.Forms.LinkLabel
        Me.Label86 = New System.Windows.Forms.Label
        Me.LinkLabel38 = New System.Windows.Forms.LinkLabel
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.LinkLabel20 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel19 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel18 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel17 = New System.Windows.Forms.LinkLabel
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.LinkLabel37 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel33 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel22 = New System.Windows.Forms.LinkLabel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MostrarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ACercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileSystemWatcher4 = New System.IO.FileSystemWatcher
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.FileSystemWatcher5 = New System.IO.FileSystemWatcher
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.FileSystemWatcher3 = New System.IO.FileSystemWatcher
        Me.FileSystemWatcher2 = New System.IO.FileSystemWatcher
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.LinkLabel61 = New System.Windows.Forms.LinkLabel
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.panelOpciones.SuspendLayout()
        Me.panelPrincipal.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOpManuales.SuspendLayout()
        Me.PanelVentas.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMantenimiento.SuspendLayout()
        Me.PanelAyuda.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLogin.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelProcesos.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelAutomatizacionSQL.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelWEB.SuspendLayout()
        Me.PanelReportes.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.FileSystemWatcher4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.TRADICIONAL
        Me.PictureBox3.Location = New System.Drawing.Point(564, 3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(140, 28)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 23
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 43)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label92)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LinkLabel34)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label55)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label46)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label32)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ProgressBar1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label30)
        Me.SplitContainer1.Panel1.Controls.Add(Me.panelOpciones)
        Me.SplitContainer1.Panel1.Controls.Add(Me.panelPrincipal)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel4)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelVentas)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelOpManuales)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelMantenimiento)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelAyuda)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelLogin)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelProcesos)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelAutomatizacionSQL)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelWEB)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelReportes)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox4)
        Me.SplitContainer1.Size = New System.Drawing.Size(707, 508)
        Me.SplitContainer1.SplitterDistance = 214
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 18
        Me.SplitContainer1.TabStop = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.White
        Me.Button6.Location = New System.Drawing.Point(3, 402)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(206, 28)
        Me.Button6.TabIndex = 23
        Me.Button6.Text = "Configuración del Sistema"
        Me.Button6.UseVisualStyleBackColor = False
        Me.Button6.Visible = False
        '
        'Label92
        '
        Me.Label92.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label92.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label92.Image = CType(resources.GetObject("Label92.Image"), System.Drawing.Image)
        Me.Label92.Location = New System.Drawing.Point(175, 450)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(34, 34)
        Me.Label92.TabIndex = 22
        Me.Label92.Visible = False
        '
        'LinkLabel34
        '
        Me.LinkLabel34.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel34.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.LinkLabel34.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel34.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel34.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LinkLabel34.Location = New System.Drawing.Point(59, 363)
        Me.LinkLabel34.Name = "LinkLabel34"
        Me.LinkLabel34.Size = New System.Drawing.Size(112, 13)
        Me.LinkLabel34.TabIndex = 21
        Me.LinkLabel34.TabStop = True
        Me.LinkLabel34.Text = "Modo de Operación"
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label55.ImageIndex = 7
        Me.Label55.ImageList = Me.ImageList1
        Me.Label55.Location = New System.Drawing.Point(18, 350)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(34, 34)
        Me.Label55.TabIndex = 20
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Reports.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Admin.bmp")
        Me.ImageList1.Images.SetKeyName(2, "CheckIn.bmp")
        Me.ImageList1.Images.SetKeyName(3, "CheckOut.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Help.bmp")
        Me.ImageList1.Images.SetKeyName(5, "LookupItem.bmp")
        Me.ImageList1.Images.SetKeyName(6, "PatronRecord.bmp")
        Me.ImageList1.Images.SetKeyName(7, "Process.bmp")
        Me.ImageList1.Images.SetKeyName(8, "pdf_icon2.png")
        Me.ImageList1.Images.SetKeyName(9, "xml_icono.png")
        Me.ImageList1.Images.SetKeyName(10, "AndroidOkButton_enabled.png")
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Gray
        Me.Label46.Location = New System.Drawing.Point(212, -3)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(1, 510)
        Me.Label46.TabIndex = 7
        Me.Label46.Text = "Label46"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(104, 482)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(102, 17)
        Me.Label32.TabIndex = 19
        Me.Label32.Text = "Actualizando..."
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label32.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 481)
        Me.ProgressBar1.MarqueeAnimationSpeed = 50
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(100, 18)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 18
        Me.ProgressBar1.Visible = False
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Maroon
        Me.Label30.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Snow
        Me.Label30.Location = New System.Drawing.Point(4, 431)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(206, 18)
        Me.Label30.TabIndex = 17
        Me.Label30.Text = "EMPRESA DEMO"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label30.UseMnemonic = False
        Me.Label30.Visible = False
        '
        'panelOpciones
        '
        Me.panelOpciones.Controls.Add(Me.LinkLabel16)
        Me.panelOpciones.Controls.Add(Me.Label24)
        Me.panelOpciones.Controls.Add(Me.LinkLabel3)
        Me.panelOpciones.Controls.Add(Me.Label8)
        Me.panelOpciones.Controls.Add(Me.LinkLabel6)
        Me.panelOpciones.Controls.Add(Me.Label11)
        Me.panelOpciones.Controls.Add(Me.Label12)
        Me.panelOpciones.Controls.Add(Me.LinkLabel7)
        Me.panelOpciones.Controls.Add(Me.Label13)
        Me.panelOpciones.Controls.Add(Me.Label48)
        Me.panelOpciones.Location = New System.Drawing.Point(3, 155)
        Me.panelOpciones.Name = "panelOpciones"
        Me.panelOpciones.Size = New System.Drawing.Size(210, 158)
        Me.panelOpciones.TabIndex = 1
        '
        'LinkLabel16
        '
        Me.LinkLabel16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel16.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.LinkLabel16.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel16.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel16.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LinkLabel16.Location = New System.Drawing.Point(56, 126)
        Me.LinkLabel16.Name = "LinkLabel16"
        Me.LinkLabel16.Size = New System.Drawing.Size(130, 13)
        Me.LinkLabel16.TabIndex = 12
        Me.LinkLabel16.TabStop = True
        Me.LinkLabel16.Text = "Validaciones y consultas"
        '
        'Label24
        '
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label24.ImageIndex = 10
        Me.Label24.ImageList = Me.ImageList1
        Me.Label24.Location = New System.Drawing.Point(15, 118)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(34, 34)
        Me.Label24.TabIndex = 11
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel3.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.LinkLabel3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel3.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel3.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LinkLabel3.Location = New System.Drawing.Point(56, 83)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(130, 14)
        Me.LinkLabel3.TabIndex = 8
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Operaciones Manuales"
        '
        'Label8
        '
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label8.ImageIndex = 3
        Me.Label8.ImageList = Me.ImageList1
        Me.Label8.Location = New System.Drawing.Point(15, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 34)
        Me.Label8.TabIndex = 7
        '
        'LinkLabel6
        '
        Me.LinkLabel6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel6.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.LinkLabel6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel6.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel6.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LinkLabel6.Location = New System.Drawing.Point(56, 40)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(85, 13)
        Me.LinkLabel6.TabIndex = 8
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "Administración"
        '
        'Label11
        '
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label11.ImageIndex = 1
        Me.Label11.ImageList = Me.ImageList1
        Me.Label11.Location = New System.Drawing.Point(15, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 34)
        Me.Label11.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(3, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(200, 1)
        Me.Label12.TabIndex = 5
        '
        'LinkLabel7
        '
        Me.LinkLabel7.AutoSize = True
        Me.LinkLabel7.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel7.Location = New System.Drawing.Point(162, 9)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(41, 13)
        Me.LinkLabel7.TabIndex = 6
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "Ocultar"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Opciones"
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label48.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.DarkGray
        Me.Label48.Location = New System.Drawing.Point(55, 67)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(163, 46)
        Me.Label48.TabIndex = 14
        Me.Label48.Text = ">  "
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panelPrincipal
        '
        Me.panelPrincipal.Controls.Add(Me.LinkLabel23)
        Me.panelPrincipal.Controls.Add(Me.Label39)
        Me.panelPrincipal.Controls.Add(Me.LinkLabel4)
        Me.panelPrincipal.Controls.Add(Me.Label9)
        Me.panelPrincipal.Controls.Add(Me.Label7)
        Me.panelPrincipal.Controls.Add(Me.LinkLabel2)
        Me.panelPrincipal.Controls.Add(Me.LinkLabel5)
        Me.panelPrincipal.Controls.Add(Me.Label10)
        Me.panelPrincipal.Controls.Add(Me.Label6)
        Me.panelPrincipal.Controls.Add(Me.Label47)
        Me.panelPrincipal.Location = New System.Drawing.Point(3, 3)
        Me.panelPrincipal.Name = "panelPrincipal"
        Me.panelPrincipal.Size = New System.Drawing.Size(210, 150)
        Me.panelPrincipal.TabIndex = 0
        '
        'LinkLabel23
        '
        Me.LinkLabel23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel23.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.LinkLabel23.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel23.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel23.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LinkLabel23.Location = New System.Drawing.Point(56, 120)
        Me.LinkLabel23.Name = "LinkLabel23"
        Me.LinkLabel23.Size = New System.Drawing.Size(130, 13)
        Me.LinkLabel23.TabIndex = 12
        Me.LinkLabel23.TabStop = True
        Me.LinkLabel23.Text = "Detener servicios y salir"
        '
        'Label39
        '
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label39.Image = CType(resources.GetObject("Label39.Image"), System.Drawing.Image)
        Me.Label39.Location = New System.Drawing.Point(15, 112)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(34, 34)
        Me.Label39.TabIndex = 11
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel4.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.LinkLabel4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel4.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel4.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LinkLabel4.Location = New System.Drawing.Point(56, 80)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(115, 13)
        Me.LinkLabel4.TabIndex = 10
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Información y soporte"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label9.ImageIndex = 4
        Me.Label9.ImageList = Me.ImageList1
        Me.Label9.Location = New System.Drawing.Point(15, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 34)
        Me.Label9.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(3, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(200, 1)
        Me.Label7.TabIndex = 5
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel2.Location = New System.Drawing.Point(162, 9)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(41, 13)
        Me.LinkLabel2.TabIndex = 6
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Ocultar"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel5.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.LinkLabel5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel5.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel5.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LinkLabel5.Location = New System.Drawing.Point(56, 40)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(85, 13)
        Me.LinkLabel5.TabIndex = 10
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "Ventas"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label10.Image = CType(resources.GetObject("Label10.Image"), System.Drawing.Image)
        Me.Label10.Location = New System.Drawing.Point(15, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 34)
        Me.Label10.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Principal"
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label47.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.DarkGray
        Me.Label47.Location = New System.Drawing.Point(55, 66)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(164, 46)
        Me.Label47.TabIndex = 13
        Me.Label47.Text = ">  "
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(3, 452)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(166, 28)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "Cerrar sesión"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.PictureBox10)
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(208, 448)
        Me.Panel4.TabIndex = 24
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(48, 34)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(108, 391)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox10.TabIndex = 0
        Me.PictureBox10.TabStop = False
        '
        'PanelOpManuales
        '
        Me.PanelOpManuales.Controls.Add(Me.CheckBox2)
        Me.PanelOpManuales.Controls.Add(Me.CheckBox1)
        Me.PanelOpManuales.Controls.Add(Me.Label84)
        Me.PanelOpManuales.Controls.Add(Me.Label85)
        Me.PanelOpManuales.Controls.Add(Me.LinkLabel21)
        Me.PanelOpManuales.Controls.Add(Me.Label81)
        Me.PanelOpManuales.Controls.Add(Me.Label80)
        Me.PanelOpManuales.Controls.Add(Me.Label41)
        Me.PanelOpManuales.Controls.Add(Me.Label37)
        Me.PanelOpManuales.Controls.Add(Me.Label38)
        Me.PanelOpManuales.Controls.Add(Me.TextBox6)
        Me.PanelOpManuales.Controls.Add(Me.TextBox7)
        Me.PanelOpManuales.Controls.Add(Me.Label36)
        Me.PanelOpManuales.Controls.Add(Me.Label35)
        Me.PanelOpManuales.Controls.Add(Me.TextBox5)
        Me.PanelOpManuales.Controls.Add(Me.TextBox4)
        Me.PanelOpManuales.Controls.Add(Me.Label29)
        Me.PanelOpManuales.Controls.Add(Me.Label28)
        Me.PanelOpManuales.Controls.Add(Me.LinkLabel9)
        Me.PanelOpManuales.Controls.Add(Me.LinkLabel8)
        Me.PanelOpManuales.Controls.Add(Me.Label15)
        Me.PanelOpManuales.Controls.Add(Me.Label78)
        Me.PanelOpManuales.Controls.Add(Me.Label79)
        Me.PanelOpManuales.Location = New System.Drawing.Point(6, 354)
        Me.PanelOpManuales.Name = "PanelOpManuales"
        Me.PanelOpManuales.Size = New System.Drawing.Size(483, 495)
        Me.PanelOpManuales.TabIndex = 3
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(281, 260)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(153, 17)
        Me.CheckBox2.TabIndex = 6
        Me.CheckBox2.Text = "Yo selecciono la ubicación"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(281, 137)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(153, 17)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Yo selecciono la ubicación"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label84
        '
        Me.Label84.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label84.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label84.Image = CType(resources.GetObject("Label84.Image"), System.Drawing.Image)
        Me.Label84.Location = New System.Drawing.Point(41, 382)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(34, 34)
        Me.Label84.TabIndex = 79
        '
        'Label85
        '
        Me.Label85.ForeColor = System.Drawing.Color.SlateGray
        Me.Label85.Location = New System.Drawing.Point(106, 404)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(338, 32)
        Me.Label85.TabIndex = 78
        Me.Label85.Text = "Mantenimiento y consulta de documentos generados por el sistema."
        '
        'LinkLabel21
        '
        Me.LinkLabel21.AutoSize = True
        Me.LinkLabel21.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel21.Location = New System.Drawing.Point(84, 382)
        Me.LinkLabel21.Name = "LinkLabel21"
        Me.LinkLabel21.Size = New System.Drawing.Size(154, 13)
        Me.LinkLabel21.TabIndex = 8
        Me.LinkLabel21.TabStop = True
        Me.LinkLabel21.Text = "Mantenimiento de Documentos"
        '
        'Label81
        '
        Me.Label81.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label81.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label81.ImageIndex = 9
        Me.Label81.ImageList = Me.ImageList1
        Me.Label81.Location = New System.Drawing.Point(41, 260)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(34, 34)
        Me.Label81.TabIndex = 76
        '
        'Label80
        '
        Me.Label80.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label80.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label80.ImageIndex = 8
        Me.Label80.ImageList = Me.ImageList1
        Me.Label80.Location = New System.Drawing.Point(41, 138)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(34, 34)
        Me.Label80.TabIndex = 75
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.White
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(14, 15)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(168, 16)
        Me.Label41.TabIndex = 32
        Me.Label41.Text = "Operaciones Manuales"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(243, 287)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(32, 13)
        Me.Label37.TabIndex = 31
        Me.Label37.Text = "Folio:"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(106, 287)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(34, 13)
        Me.Label38.TabIndex = 30
        Me.Label38.Text = "Serie:"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(281, 281)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(63, 20)
        Me.TextBox6.TabIndex = 5
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(143, 284)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(88, 20)
        Me.TextBox7.TabIndex = 4
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(243, 163)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(32, 13)
        Me.Label36.TabIndex = 27
        Me.Label36.Text = "Folio:"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(104, 163)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(34, 13)
        Me.Label35.TabIndex = 26
        Me.Label35.Text = "Serie:"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(281, 160)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(63, 20)
        Me.TextBox5.TabIndex = 1
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(141, 160)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(88, 20)
        Me.TextBox4.TabIndex = 0
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label29
        '
        Me.Label29.ForeColor = System.Drawing.Color.SlateGray
        Me.Label29.Location = New System.Drawing.Point(106, 307)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(338, 32)
        Me.Label29.TabIndex = 23
        Me.Label29.Text = "Vuelve a generar el archivo XML de un CDFi registrado y lo guarda en la ruta pred" & _
            "eterminada de la configuración de la estación de trabajo."
        '
        'Label28
        '
        Me.Label28.ForeColor = System.Drawing.Color.SlateGray
        Me.Label28.Location = New System.Drawing.Point(106, 183)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(338, 32)
        Me.Label28.TabIndex = 22
        Me.Label28.Text = "Vuelve a generar el archivo PDF de un CDFi registrado y lo guarda en la ruta pred" & _
            "eterminada de la configuración de la estación de trabajo."
        '
        'LinkLabel9
        '
        Me.LinkLabel9.AutoSize = True
        Me.LinkLabel9.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel9.Location = New System.Drawing.Point(84, 260)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(164, 13)
        Me.LinkLabel9.TabIndex = 7
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Text = "Generar archivo XML de un CFDi"
        '
        'LinkLabel8
        '
        Me.LinkLabel8.AutoSize = True
        Me.LinkLabel8.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel8.Location = New System.Drawing.Point(84, 138)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(163, 13)
        Me.LinkLabel8.TabIndex = 3
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Text = "Generar archivo PDF de un CFDi"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(14, 38)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(461, 50)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Utilice las siguientes funciones para crear nuevamente los archivos XML y PDF de " & _
            "los Comprobantes Fiscales Digitales por Internet que se generaron con el sistema" & _
            "."
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.Color.Black
        Me.Label78.Location = New System.Drawing.Point(-18, 95)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(505, 1)
        Me.Label78.TabIndex = 74
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.White
        Me.Label79.Location = New System.Drawing.Point(-7, 0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(517, 96)
        Me.Label79.TabIndex = 73
        '
        'PanelVentas
        '
        Me.PanelVentas.Controls.Add(Me.LinkLabel61)
        Me.PanelVentas.Controls.Add(Me.LinkLabel60)
        Me.PanelVentas.Controls.Add(Me.LinkLabel59)
        Me.PanelVentas.Controls.Add(Me.NumericUpDown1)
        Me.PanelVentas.Controls.Add(Me.Label63)
        Me.PanelVentas.Controls.Add(Me.Label62)
        Me.PanelVentas.Controls.Add(Me.Label61)
        Me.PanelVentas.Controls.Add(Me.TextBox9)
        Me.PanelVentas.Controls.Add(Me.LinkLabel36)
        Me.PanelVentas.Controls.Add(Me.Label59)
        Me.PanelVentas.Controls.Add(Me.Label56)
        Me.PanelVentas.Controls.Add(Me.LinkLabel35)
        Me.PanelVentas.Controls.Add(Me.Label57)
        Me.PanelVentas.Controls.Add(Me.Label58)
        Me.PanelVentas.Controls.Add(Me.Label60)
        Me.PanelVentas.Location = New System.Drawing.Point(7, 5)
        Me.PanelVentas.Name = "PanelVentas"
        Me.PanelVentas.Size = New System.Drawing.Size(485, 502)
        Me.PanelVentas.TabIndex = 0
        '
        'LinkLabel60
        '
        Me.LinkLabel60.AutoSize = True
        Me.LinkLabel60.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel60.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel60.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel60.Location = New System.Drawing.Point(112, 367)
        Me.LinkLabel60.Name = "LinkLabel60"
        Me.LinkLabel60.Size = New System.Drawing.Size(104, 16)
        Me.LinkLabel60.TabIndex = 76
        Me.LinkLabel60.TabStop = True
        Me.LinkLabel60.Text = "Generar Pedido"
        Me.LinkLabel60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel59
        '
        Me.LinkLabel59.AutoSize = True
        Me.LinkLabel59.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel59.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel59.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel59.Location = New System.Drawing.Point(112, 324)
        Me.LinkLabel59.Name = "LinkLabel59"
        Me.LinkLabel59.Size = New System.Drawing.Size(122, 16)
        Me.LinkLabel59.TabIndex = 75
        Me.LinkLabel59.TabStop = True
        Me.LinkLabel59.Text = "Generar Cotización"
        Me.LinkLabel59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(240, 273)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(105, 20)
        Me.NumericUpDown1.TabIndex = 2
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(112, 234)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(145, 16)
        Me.Label63.TabIndex = 74
        Me.Label63.Text = "Cancelación de factura"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(237, 257)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(32, 13)
        Me.Label62.TabIndex = 73
        Me.Label62.Text = "Folio:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(130, 257)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(34, 13)
        Me.Label61.TabIndex = 71
        Me.Label61.Text = "Serie:"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(133, 273)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(101, 20)
        Me.TextBox9.TabIndex = 1
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LinkLabel36
        '
        Me.LinkLabel36.AutoSize = True
        Me.LinkLabel36.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel36.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel36.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel36.Location = New System.Drawing.Point(352, 277)
        Me.LinkLabel36.Name = "LinkLabel36"
        Me.LinkLabel36.Size = New System.Drawing.Size(62, 16)
        Me.LinkLabel36.TabIndex = 3
        Me.LinkLabel36.TabStop = True
        Me.LinkLabel36.Text = "Cancelar"
        Me.LinkLabel36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Black
        Me.Label59.Location = New System.Drawing.Point(-17, 96)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(505, 1)
        Me.Label59.TabIndex = 68
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.White
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(13, 13)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(146, 16)
        Me.Label56.TabIndex = 21
        Me.Label56.Text = "Procesos de ventas"
        '
        'LinkLabel35
        '
        Me.LinkLabel35.AutoSize = True
        Me.LinkLabel35.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel35.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel35.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel35.Location = New System.Drawing.Point(112, 193)
        Me.LinkLabel35.Name = "LinkLabel35"
        Me.LinkLabel35.Size = New System.Drawing.Size(137, 16)
        Me.LinkLabel35.TabIndex = 0
        Me.LinkLabel35.TabStop = True
        Me.LinkLabel35.Text = "Generar venta directa"
        Me.LinkLabel35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.White
        Me.Label57.Location = New System.Drawing.Point(13, 36)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(459, 53)
        Me.Label57.TabIndex = 20
        Me.Label57.Text = resources.GetString("Label57.Text")
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(93, 165)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(69, 16)
        Me.Label58.TabIndex = 19
        Me.Label58.Text = "VENTAS"
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.White
        Me.Label60.Location = New System.Drawing.Point(-6, 1)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(517, 96)
        Me.Label60.TabIndex = 67
        '
        'PanelMantenimiento
        '
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel58)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel56)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel15)
        Me.PanelMantenimiento.Controls.Add(Me.TextBox8)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel55)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel54)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel53)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel52)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel51)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel50)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel49)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel48)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel22)
        Me.PanelMantenimiento.Controls.Add(Me.Label49)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel31)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel30)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel24)
        Me.PanelMantenimiento.Controls.Add(Me.Label40)
        Me.PanelMantenimiento.Controls.Add(Me.Label33)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel14)
        Me.PanelMantenimiento.Controls.Add(Me.Label23)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel13)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel12)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel11)
        Me.PanelMantenimiento.Controls.Add(Me.LinkLabel10)
        Me.PanelMantenimiento.Controls.Add(Me.Label17)
        Me.PanelMantenimiento.Controls.Add(Me.Label16)
        Me.PanelMantenimiento.Controls.Add(Me.Label76)
        Me.PanelMantenimiento.Controls.Add(Me.Label77)
        Me.PanelMantenimiento.Location = New System.Drawing.Point(216, 101)
        Me.PanelMantenimiento.Name = "PanelMantenimiento"
        Me.PanelMantenimiento.Size = New System.Drawing.Size(489, 495)
        Me.PanelMantenimiento.TabIndex = 0
        '
        'LinkLabel58
        '
        Me.LinkLabel58.AutoSize = True
        Me.LinkLabel58.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel58.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel58.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel58.Location = New System.Drawing.Point(48, 114)
        Me.LinkLabel58.Name = "LinkLabel58"
        Me.LinkLabel58.Size = New System.Drawing.Size(133, 16)
        Me.LinkLabel58.TabIndex = 85
        Me.LinkLabel58.TabStop = True
        Me.LinkLabel58.Text = "Reportes Mensuales"
        Me.LinkLabel58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel56
        '
        Me.LinkLabel56.AutoSize = True
        Me.LinkLabel56.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel56.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel56.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel56.Location = New System.Drawing.Point(48, 405)
        Me.LinkLabel56.Name = "LinkLabel56"
        Me.LinkLabel56.Size = New System.Drawing.Size(121, 16)
        Me.LinkLabel56.TabIndex = 84
        Me.LinkLabel56.TabStop = True
        Me.LinkLabel56.Text = "Impuestos Locales"
        Me.LinkLabel56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel15
        '
        Me.LinkLabel15.AutoSize = True
        Me.LinkLabel15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel15.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel15.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel15.Location = New System.Drawing.Point(48, 207)
        Me.LinkLabel15.Name = "LinkLabel15"
        Me.LinkLabel15.Size = New System.Drawing.Size(118, 16)
        Me.LinkLabel15.TabIndex = 1
        Me.LinkLabel15.TabStop = True
        Me.LinkLabel15.Text = "Contactos Internos"
        Me.LinkLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(265, 184)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(156, 20)
        Me.TextBox8.TabIndex = 3
        '
        'LinkLabel55
        '
        Me.LinkLabel55.AutoSize = True
        Me.LinkLabel55.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel55.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel55.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel55.Location = New System.Drawing.Point(48, 375)
        Me.LinkLabel55.Name = "LinkLabel55"
        Me.LinkLabel55.Size = New System.Drawing.Size(69, 16)
        Me.LinkLabel55.TabIndex = 83
        Me.LinkLabel55.TabStop = True
        Me.LinkLabel55.Text = "Productos"
        Me.LinkLabel55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel54
        '
        Me.LinkLabel54.AutoSize = True
        Me.LinkLabel54.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel54.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel54.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel54.Location = New System.Drawing.Point(48, 347)
        Me.LinkLabel54.Name = "LinkLabel54"
        Me.LinkLabel54.Size = New System.Drawing.Size(59, 16)
        Me.LinkLabel54.TabIndex = 82
        Me.LinkLabel54.TabStop = True
        Me.LinkLabel54.Text = "Familias"
        Me.LinkLabel54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel53
        '
        Me.LinkLabel53.AutoSize = True
        Me.LinkLabel53.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel53.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel53.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel53.Location = New System.Drawing.Point(48, 319)
        Me.LinkLabel53.Name = "LinkLabel53"
        Me.LinkLabel53.Size = New System.Drawing.Size(48, 16)
        Me.LinkLabel53.TabIndex = 81
        Me.LinkLabel53.TabStop = True
        Me.LinkLabel53.Text = "Líneas"
        Me.LinkLabel53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel52
        '
        Me.LinkLabel52.AutoSize = True
        Me.LinkLabel52.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel52.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel52.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel52.Location = New System.Drawing.Point(48, 291)
        Me.LinkLabel52.Name = "LinkLabel52"
        Me.LinkLabel52.Size = New System.Drawing.Size(53, 16)
        Me.LinkLabel52.TabIndex = 80
        Me.LinkLabel52.TabStop = True
        Me.LinkLabel52.Text = "Marcas"
        Me.LinkLabel52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel51
        '
        Me.LinkLabel51.AutoSize = True
        Me.LinkLabel51.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel51.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel51.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel51.Location = New System.Drawing.Point(48, 263)
        Me.LinkLabel51.Name = "LinkLabel51"
        Me.LinkLabel51.Size = New System.Drawing.Size(115, 16)
        Me.LinkLabel51.TabIndex = 79
        Me.LinkLabel51.TabStop = True
        Me.LinkLabel51.Text = "Métodos de pago"
        Me.LinkLabel51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel50
        '
        Me.LinkLabel50.AutoSize = True
        Me.LinkLabel50.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel50.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel50.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel50.Location = New System.Drawing.Point(48, 235)
        Me.LinkLabel50.Name = "LinkLabel50"
        Me.LinkLabel50.Size = New System.Drawing.Size(135, 16)
        Me.LinkLabel50.TabIndex = 78
        Me.LinkLabel50.TabStop = True
        Me.LinkLabel50.Text = "Unidades de medida"
        Me.LinkLabel50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel49
        '
        Me.LinkLabel49.AutoSize = True
        Me.LinkLabel49.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel49.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel49.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel49.Location = New System.Drawing.Point(48, 435)
        Me.LinkLabel49.Name = "LinkLabel49"
        Me.LinkLabel49.Size = New System.Drawing.Size(65, 16)
        Me.LinkLabel49.TabIndex = 77
        Me.LinkLabel49.TabStop = True
        Me.LinkLabel49.Text = "Monedas"
        Me.LinkLabel49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel48
        '
        Me.LinkLabel48.AutoSize = True
        Me.LinkLabel48.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel48.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel48.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel48.Location = New System.Drawing.Point(262, 294)
        Me.LinkLabel48.Name = "LinkLabel48"
        Me.LinkLabel48.Size = New System.Drawing.Size(104, 16)
        Me.LinkLabel48.TabIndex = 76
        Me.LinkLabel48.TabStop = True
        Me.LinkLabel48.Text = "Valores de CBB"
        Me.LinkLabel48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.ForeColor = System.Drawing.Color.LightSlateGray
        Me.Label49.Location = New System.Drawing.Point(262, 168)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(116, 13)
        Me.Label49.TabIndex = 23
        Me.Label49.Text = "Nombre de la estación:"
        '
        'LinkLabel31
        '
        Me.LinkLabel31.AutoSize = True
        Me.LinkLabel31.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel31.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel31.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel31.Location = New System.Drawing.Point(262, 237)
        Me.LinkLabel31.Name = "LinkLabel31"
        Me.LinkLabel31.Size = New System.Drawing.Size(213, 16)
        Me.LinkLabel31.TabIndex = 5
        Me.LinkLabel31.TabStop = True
        Me.LinkLabel31.Text = "Eliminar estación de trabajo actual"
        Me.LinkLabel31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel30
        '
        Me.LinkLabel30.AutoSize = True
        Me.LinkLabel30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel30.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel30.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel30.Location = New System.Drawing.Point(262, 209)
        Me.LinkLabel30.Name = "LinkLabel30"
        Me.LinkLabel30.Size = New System.Drawing.Size(159, 16)
        Me.LinkLabel30.TabIndex = 4
        Me.LinkLabel30.TabStop = True
        Me.LinkLabel30.Text = "Crear estación de trabajo"
        Me.LinkLabel30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel24
        '
        Me.LinkLabel24.AutoSize = True
        Me.LinkLabel24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel24.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel24.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel24.Location = New System.Drawing.Point(262, 405)
        Me.LinkLabel24.Name = "LinkLabel24"
        Me.LinkLabel24.Size = New System.Drawing.Size(146, 16)
        Me.LinkLabel24.TabIndex = 10
        Me.LinkLabel24.TabStop = True
        Me.LinkLabel24.Text = "Cambiar mi contraseña"
        Me.LinkLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(244, 349)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(211, 18)
        Me.Label40.TabIndex = 18
        Me.Label40.Text = "Administración de Seguridad"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.White
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(15, 10)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(194, 16)
        Me.Label33.TabIndex = 17
        Me.Label33.Text = "Administración del sistema"
        '
        'LinkLabel14
        '
        Me.LinkLabel14.AutoSize = True
        Me.LinkLabel14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel14.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel14.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel14.Location = New System.Drawing.Point(322, 75)
        Me.LinkLabel14.Name = "LinkLabel14"
        Me.LinkLabel14.Size = New System.Drawing.Size(158, 16)
        Me.LinkLabel14.TabIndex = 2
        Me.LinkLabel14.TabStop = True
        Me.LinkLabel14.Text = "Preferencias del Sistema"
        Me.LinkLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel14.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(244, 145)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 18)
        Me.Label23.TabIndex = 12
        Me.Label23.Text = "Opciones"
        '
        'LinkLabel13
        '
        Me.LinkLabel13.AutoSize = True
        Me.LinkLabel13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel13.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel13.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel13.Location = New System.Drawing.Point(48, 179)
        Me.LinkLabel13.Name = "LinkLabel13"
        Me.LinkLabel13.Size = New System.Drawing.Size(56, 16)
        Me.LinkLabel13.TabIndex = 0
        Me.LinkLabel13.TabStop = True
        Me.LinkLabel13.Text = "Clientes"
        Me.LinkLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel12
        '
        Me.LinkLabel12.AutoSize = True
        Me.LinkLabel12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel12.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel12.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel12.Location = New System.Drawing.Point(262, 435)
        Me.LinkLabel12.Name = "LinkLabel12"
        Me.LinkLabel12.Size = New System.Drawing.Size(52, 16)
        Me.LinkLabel12.TabIndex = 10
        Me.LinkLabel12.TabStop = True
        Me.LinkLabel12.Text = "Grupos"
        Me.LinkLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel12.Visible = False
        '
        'LinkLabel11
        '
        Me.LinkLabel11.AutoSize = True
        Me.LinkLabel11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel11.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel11.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel11.Location = New System.Drawing.Point(262, 377)
        Me.LinkLabel11.Name = "LinkLabel11"
        Me.LinkLabel11.Size = New System.Drawing.Size(62, 16)
        Me.LinkLabel11.TabIndex = 9
        Me.LinkLabel11.TabStop = True
        Me.LinkLabel11.Text = "Usuarios"
        Me.LinkLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel10
        '
        Me.LinkLabel10.AutoSize = True
        Me.LinkLabel10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel10.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel10.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel10.Location = New System.Drawing.Point(262, 265)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.Size = New System.Drawing.Size(125, 16)
        Me.LinkLabel10.TabIndex = 6
        Me.LinkLabel10.TabStop = True
        Me.LinkLabel10.Text = "Valores especiales"
        Me.LinkLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(15, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(451, 55)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = resources.GetString("Label17.Text")
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(29, 154)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 18)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "Catálogos"
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.Black
        Me.Label76.Location = New System.Drawing.Point(-14, 91)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(505, 1)
        Me.Label76.TabIndex = 74
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.White
        Me.Label77.Location = New System.Drawing.Point(-3, -4)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(517, 96)
        Me.Label77.TabIndex = 73
        '
        'PanelAyuda
        '
        Me.PanelAyuda.Controls.Add(Me.Label91)
        Me.PanelAyuda.Controls.Add(Me.PictureBox9)
        Me.PanelAyuda.Controls.Add(Me.PictureBox8)
        Me.PanelAyuda.Controls.Add(Me.Label90)
        Me.PanelAyuda.Controls.Add(Me.LinkLabel45)
        Me.PanelAyuda.Controls.Add(Me.LinkLabel44)
        Me.PanelAyuda.Controls.Add(Me.LinkLabel43)
        Me.PanelAyuda.Controls.Add(Me.Label88)
        Me.PanelAyuda.Controls.Add(Me.Label89)
        Me.PanelAyuda.Controls.Add(Me.Label74)
        Me.PanelAyuda.Controls.Add(Me.Label54)
        Me.PanelAyuda.Controls.Add(Me.Label53)
        Me.PanelAyuda.Controls.Add(Me.Label50)
        Me.PanelAyuda.Controls.Add(Me.LinkLabel32)
        Me.PanelAyuda.Controls.Add(Me.Label51)
        Me.PanelAyuda.Controls.Add(Me.Label52)
        Me.PanelAyuda.Controls.Add(Me.Label14)
        Me.PanelAyuda.Controls.Add(Me.Button3)
        Me.PanelAyuda.Controls.Add(Me.Label75)
        Me.PanelAyuda.Location = New System.Drawing.Point(110, 225)
        Me.PanelAyuda.Name = "PanelAyuda"
        Me.PanelAyuda.Size = New System.Drawing.Size(485, 497)
        Me.PanelAyuda.TabIndex = 2
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(262, 405)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(94, 13)
        Me.Label91.TabIndex = 79
        Me.Label91.Text = "Clic para detalle ->"
        '
        'PictureBox9
        '
        Me.PictureBox9.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox9.Image = My.Resources.Resources.buzone
        Me.PictureBox9.Location = New System.Drawing.Point(131, 432)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(170, 45)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox9.TabIndex = 78
        Me.PictureBox9.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox8.Image = My.Resources.Resources.proveedorautorizado
        Me.PictureBox8.Location = New System.Drawing.Point(362, 385)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(106, 110)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox8.TabIndex = 77
        Me.PictureBox8.TabStop = False
        '
        'Label90
        '
        Me.Label90.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.Location = New System.Drawing.Point(17, 387)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(451, 34)
        Me.Label90.TabIndex = 76
        Me.Label90.Text = "Sus documentos son certificados por Buzón e." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Proveedor autorizado por el SAT."
        '
        'LinkLabel45
        '
        Me.LinkLabel45.AutoSize = True
        Me.LinkLabel45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel45.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel45.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel45.Location = New System.Drawing.Point(64, 356)
        Me.LinkLabel45.Name = "LinkLabel45"
        Me.LinkLabel45.Size = New System.Drawing.Size(198, 16)
        Me.LinkLabel45.TabIndex = 75
        Me.LinkLabel45.TabStop = True
        Me.LinkLabel45.Text = "Herramienta de soporte remoto."
        Me.LinkLabel45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel44
        '
        Me.LinkLabel44.AutoSize = True
        Me.LinkLabel44.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel44.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel44.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel44.Location = New System.Drawing.Point(296, 333)
        Me.LinkLabel44.Name = "LinkLabel44"
        Me.LinkLabel44.Size = New System.Drawing.Size(122, 16)
        Me.LinkLabel44.TabIndex = 74
        Me.LinkLabel44.TabStop = True
        Me.LinkLabel44.Text = "Página de soporte."
        Me.LinkLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel43
        '
        Me.LinkLabel43.AutoSize = True
        Me.LinkLabel43.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel43.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel43.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel43.Location = New System.Drawing.Point(64, 334)
        Me.LinkLabel43.Name = "LinkLabel43"
        Me.LinkLabel43.Size = New System.Drawing.Size(175, 16)
        Me.LinkLabel43.TabIndex = 73
        Me.LinkLabel43.TabStop = True
        Me.LinkLabel43.Text = "Contacto con su distribuidor."
        Me.LinkLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(13, 267)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(127, 16)
        Me.Label88.TabIndex = 72
        Me.Label88.Text = "Soporte Técnico."
        '
        'Label89
        '
        Me.Label89.Location = New System.Drawing.Point(36, 288)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(428, 59)
        Me.Label89.TabIndex = 71
        Me.Label89.Text = resources.GetString("Label89.Text")
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Black
        Me.Label74.Location = New System.Drawing.Point(-18, 74)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(505, 1)
        Me.Label74.TabIndex = 70
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(17, 187)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(154, 16)
        Me.Label54.TabIndex = 23
        Me.Label54.Text = "Acerca del programa"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(40, 110)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(428, 39)
        Me.Label53.TabIndex = 22
        Me.Label53.Text = resources.GetString("Label53.Text")
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.White
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(17, 7)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(292, 16)
        Me.Label50.TabIndex = 21
        Me.Label50.Text = "Información y soporte del sistema obriRia."
        '
        'LinkLabel32
        '
        Me.LinkLabel32.AutoSize = True
        Me.LinkLabel32.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel32.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel32.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel32.Location = New System.Drawing.Point(64, 158)
        Me.LinkLabel32.Name = "LinkLabel32"
        Me.LinkLabel32.Size = New System.Drawing.Size(105, 16)
        Me.LinkLabel32.TabIndex = 18
        Me.LinkLabel32.TabStop = True
        Me.LinkLabel32.Text = "Licencia de uso."
        Me.LinkLabel32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.White
        Me.Label51.Location = New System.Drawing.Point(17, 29)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(451, 41)
        Me.Label51.TabIndex = 0
        Me.Label51.Text = resources.GetString("Label51.Text")
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(17, 90)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(202, 16)
        Me.Label52.TabIndex = 19
        Me.Label52.Text = "Administración de Licencias"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(40, 208)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(428, 31)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Para mostrar información adicional acerca del programa y los datos de contacto pa" & _
            "ra soporte técnico o ventas, haga clic en el botón A cerca de."
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(365, 238)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(99, 26)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "A cerca de ..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.White
        Me.Label75.Location = New System.Drawing.Point(-6, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(517, 75)
        Me.Label75.TabIndex = 69
        '
        'PanelLogin
        '
        Me.PanelLogin.Controls.Add(Me.Label45)
        Me.PanelLogin.Controls.Add(Me.Label44)
        Me.PanelLogin.Controls.Add(Me.LinkLabel27)
        Me.PanelLogin.Controls.Add(Me.Panel3)
        Me.PanelLogin.Controls.Add(Me.Panel1)
        Me.PanelLogin.Location = New System.Drawing.Point(294, 27)
        Me.PanelLogin.Name = "PanelLogin"
        Me.PanelLogin.Size = New System.Drawing.Size(486, 495)
        Me.PanelLogin.TabIndex = 0
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label45.Location = New System.Drawing.Point(3, 81)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(480, 27)
        Me.Label45.TabIndex = 23
        Me.Label45.Text = "Estación: No configurada"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label44.Location = New System.Drawing.Point(3, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(480, 78)
        Me.Label44.TabIndex = 22
        Me.Label44.Text = "Empresa: No configurada"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'LinkLabel27
        '
        Me.LinkLabel27.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel27.Location = New System.Drawing.Point(320, 476)
        Me.LinkLabel27.Name = "LinkLabel27"
        Me.LinkLabel27.Size = New System.Drawing.Size(144, 13)
        Me.LinkLabel27.TabIndex = 21
        Me.LinkLabel27.TabStop = True
        Me.LinkLabel27.Text = "Opciones   /\"
        Me.LinkLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LinkLabel47)
        Me.Panel3.Controls.Add(Me.LinkLabel29)
        Me.Panel3.Controls.Add(Me.LinkLabel28)
        Me.Panel3.Controls.Add(Me.LinkLabel26)
        Me.Panel3.Controls.Add(Me.LinkLabel25)
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Controls.Add(Me.LinkLabel1)
        Me.Panel3.Controls.Add(Me.Label42)
        Me.Panel3.Controls.Add(Me.ComboBox2)
        Me.Panel3.Controls.Add(Me.ComboBox1)
        Me.Panel3.Location = New System.Drawing.Point(22, 321)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(455, 151)
        Me.Panel3.TabIndex = 15
        Me.Panel3.Visible = False
        '
        'LinkLabel47
        '
        Me.LinkLabel47.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel47.LinkColor = System.Drawing.Color.Crimson
        Me.LinkLabel47.Location = New System.Drawing.Point(4, 125)
        Me.LinkLabel47.Name = "LinkLabel47"
        Me.LinkLabel47.Size = New System.Drawing.Size(150, 13)
        Me.LinkLabel47.TabIndex = 24
        Me.LinkLabel47.TabStop = True
        Me.LinkLabel47.Text = "Detener servicios y salir."
        Me.LinkLabel47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel29
        '
        Me.LinkLabel29.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel29.LinkColor = System.Drawing.Color.Maroon
        Me.LinkLabel29.Location = New System.Drawing.Point(4, 103)
        Me.LinkLabel29.Name = "LinkLabel29"
        Me.LinkLabel29.Size = New System.Drawing.Size(150, 13)
        Me.LinkLabel29.TabIndex = 23
        Me.LinkLabel29.TabStop = True
        Me.LinkLabel29.Text = "Cerrar operación de empresa."
        Me.LinkLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel28
        '
        Me.LinkLabel28.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel28.Location = New System.Drawing.Point(201, 103)
        Me.LinkLabel28.Name = "LinkLabel28"
        Me.LinkLabel28.Size = New System.Drawing.Size(241, 13)
        Me.LinkLabel28.TabIndex = 22
        Me.LinkLabel28.TabStop = True
        Me.LinkLabel28.Text = "Eliminar la conexión de esta empresa."
        Me.LinkLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel26
        '
        Me.LinkLabel26.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel26.Location = New System.Drawing.Point(203, 84)
        Me.LinkLabel26.Name = "LinkLabel26"
        Me.LinkLabel26.Size = New System.Drawing.Size(241, 13)
        Me.LinkLabel26.TabIndex = 21
        Me.LinkLabel26.TabStop = True
        Me.LinkLabel26.Text = "Agregar conexión de una empresa que ya existe."
        Me.LinkLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel25
        '
        Me.LinkLabel25.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel25.Location = New System.Drawing.Point(300, 122)
        Me.LinkLabel25.Name = "LinkLabel25"
        Me.LinkLabel25.Size = New System.Drawing.Size(144, 13)
        Me.LinkLabel25.TabIndex = 20
        Me.LinkLabel25.TabStop = True
        Me.LinkLabel25.Text = "Crear una empresa nueva."
        Me.LinkLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(4, 51)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(101, 13)
        Me.Label43.TabIndex = 19
        Me.Label43.Text = "Estación de trabajo:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.Location = New System.Drawing.Point(311, 51)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(133, 13)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Configuración de conexión"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(4, 24)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(105, 13)
        Me.Label42.TabIndex = 18
        Me.Label42.Text = "Nombre de empresa:"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(111, 48)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(173, 21)
        Me.ComboBox2.TabIndex = 17
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(111, 21)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(333, 21)
        Me.ComboBox1.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LinkLabel57)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(136, 141)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 175)
        Me.Panel1.TabIndex = 0
        '
        'LinkLabel57
        '
        Me.LinkLabel57.AutoSize = True
        Me.LinkLabel57.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel57.Location = New System.Drawing.Point(79, 141)
        Me.LinkLabel57.Name = "LinkLabel57"
        Me.LinkLabel57.Size = New System.Drawing.Size(146, 13)
        Me.LinkLabel57.TabIndex = 16
        Me.LinkLabel57.TabStop = True
        Me.LinkLabel57.Text = "Entrar con usuario por default"
        Me.LinkLabel57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(3, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(234, 27)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Iniciar sesión"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(128, 107)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(97, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Iniciar sesión"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(83, 76)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(63)
        Me.TextBox2.Size = New System.Drawing.Size(142, 20)
        Me.TextBox2.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Contraseña:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(83, 50)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(142, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Usuario:"
        '
        'PanelProcesos
        '
        Me.PanelProcesos.Controls.Add(Me.ListBox1)
        Me.PanelProcesos.Controls.Add(Me.Panel2)
        Me.PanelProcesos.Controls.Add(Me.Label22)
        Me.PanelProcesos.Controls.Add(Me.Label31)
        Me.PanelProcesos.Controls.Add(Me.RadioButton3)
        Me.PanelProcesos.Controls.Add(Me.Button5)
        Me.PanelProcesos.Controls.Add(Me.Button4)
        Me.PanelProcesos.Controls.Add(Me.Label21)
        Me.PanelProcesos.Controls.Add(Me.TextBox3)
        Me.PanelProcesos.Controls.Add(Me.Label20)
        Me.PanelProcesos.Controls.Add(Me.Label19)
        Me.PanelProcesos.Controls.Add(Me.RadioButton2)
        Me.PanelProcesos.Controls.Add(Me.RadioButton1)
        Me.PanelProcesos.Location = New System.Drawing.Point(139, 176)
        Me.PanelProcesos.Name = "PanelProcesos"
        Me.PanelProcesos.Size = New System.Drawing.Size(489, 501)
        Me.PanelProcesos.TabIndex = 5
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(17, 266)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(459, 225)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 88
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.RadioButton5)
        Me.Panel2.Controls.Add(Me.RadioButton8)
        Me.Panel2.Controls.Add(Me.RadioButton7)
        Me.Panel2.Controls.Add(Me.RadioButton6)
        Me.Panel2.Controls.Add(Me.RadioButton4)
        Me.Panel2.Location = New System.Drawing.Point(17, 242)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(374, 25)
        Me.Panel2.TabIndex = 89
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(95, 1)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(57, 17)
        Me.RadioButton5.TabIndex = 1
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Hecho"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(303, 1)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(66, 17)
        Me.RadioButton8.TabIndex = 4
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "Por subir"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(220, 1)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(77, 17)
        Me.RadioButton7.TabIndex = 3
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "Tradicional"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(158, 1)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(47, 17)
        Me.RadioButton6.TabIndex = 2
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Error"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(3, 1)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(86, 17)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Por Procesar"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(394, 247)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(82, 14)
        Me.Label22.TabIndex = 90
        Me.Label22.Text = "0 Archivos"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(42, 113)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(423, 29)
        Me.Label31.TabIndex = 13
        Me.Label31.Text = "Las facturas realizadas por el ERP no generan CFDis. Los archivos se mueven a la " & _
            "carpeta ...\Tradicional"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(19, 86)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(198, 24)
        Me.RadioButton3.TabIndex = 12
        Me.RadioButton3.Text = "Impresión Tradicional"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(377, 203)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(99, 26)
        Me.Button5.TabIndex = 11
        Me.Button5.Text = "Generar CFDi"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(329, 203)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(35, 25)
        Me.Button4.TabIndex = 10
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(42, 209)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(46, 13)
        Me.Label21.TabIndex = 9
        Me.Label21.Text = "Archivo:"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(94, 206)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(233, 20)
        Me.TextBox3.TabIndex = 8
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(42, 176)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(423, 46)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "Genera CFDis de forma manual. Seleccione un archivo para importar y generar el CF" & _
            "Di. El archivo se mueve  a la carpeta ...\Hecho"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(42, 39)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(423, 55)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Genera automáticamente los CFDis a partir del ERP. Se requiere tener configurada " & _
            "la ruta del directorio de entrada de archivos.  Los archivos generados se mueven" & _
            " a la carpeta ...\Hecho"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(19, 149)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(126, 24)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "CFD Manual"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(19, 12)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(163, 24)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "CFDi Automático"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'PanelAutomatizacionSQL
        '
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label70)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label71)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label72)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label73)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label67)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label69)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label68)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label66)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.TrackBar1)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label64)
        Me.PanelAutomatizacionSQL.Controls.Add(Me.Label65)
        Me.PanelAutomatizacionSQL.Location = New System.Drawing.Point(55, 243)
        Me.PanelAutomatizacionSQL.Name = "PanelAutomatizacionSQL"
        Me.PanelAutomatizacionSQL.Size = New System.Drawing.Size(488, 495)
        Me.PanelAutomatizacionSQL.TabIndex = 7
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Black
        Me.Label70.Location = New System.Drawing.Point(-16, 100)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(505, 1)
        Me.Label70.TabIndex = 72
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.White
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(14, 7)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(147, 16)
        Me.Label71.TabIndex = 70
        Me.Label71.Text = "Modo de operación."
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.White
        Me.Label72.Location = New System.Drawing.Point(14, 28)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(451, 66)
        Me.Label72.TabIndex = 69
        Me.Label72.Text = resources.GetString("Label72.Text")
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.White
        Me.Label73.Location = New System.Drawing.Point(-5, -3)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(517, 103)
        Me.Label73.TabIndex = 71
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label67.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(70, 303)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(131, 32)
        Me.Label67.TabIndex = 10
        Me.Label67.Text = "MANUAL"
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label69.Location = New System.Drawing.Point(73, 335)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(386, 60)
        Me.Label69.TabIndex = 9
        Me.Label69.Text = resources.GetString("Label69.Text")
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.White
        Me.Label68.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(70, 189)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(200, 32)
        Me.Label68.TabIndex = 8
        Me.Label68.Text = "AUTOMÁTICO"
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label66.Location = New System.Drawing.Point(67, 290)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(398, 120)
        Me.Label66.TabIndex = 6
        '
        'TrackBar1
        '
        Me.TrackBar1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar1.AutoSize = False
        Me.TrackBar1.BackColor = System.Drawing.Color.SteelBlue
        Me.TrackBar1.LargeChange = 1
        Me.TrackBar1.Location = New System.Drawing.Point(24, 171)
        Me.TrackBar1.Maximum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar1.Size = New System.Drawing.Size(43, 239)
        Me.TrackBar1.TabIndex = 4
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TrackBar1.Value = 1
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.White
        Me.Label64.Location = New System.Drawing.Point(73, 221)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(386, 60)
        Me.Label64.TabIndex = 3
        Me.Label64.Text = resources.GetString("Label64.Text")
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.White
        Me.Label65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label65.Location = New System.Drawing.Point(67, 171)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(398, 120)
        Me.Label65.TabIndex = 5
        '
        'PanelWEB
        '
        Me.PanelWEB.Controls.Add(Me.WebBrowser1)
        Me.PanelWEB.Location = New System.Drawing.Point(249, 61)
        Me.PanelWEB.Name = "PanelWEB"
        Me.PanelWEB.Size = New System.Drawing.Size(489, 495)
        Me.PanelWEB.TabIndex = 9
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(489, 495)
        Me.WebBrowser1.TabIndex = 0
        Me.WebBrowser1.Url = New System.Uri("http://www.proveedor-soporte.example/home/", System.UriKind.Absolute)
        '
        'PanelReportes
        '
        Me.PanelReportes.Controls.Add(Me.LinkLabel46)
        Me.PanelReportes.Controls.Add(Me.LinkLabel42)
        Me.PanelReportes.Controls.Add(Me.PictureBox7)
        Me.PanelReportes.Controls.Add(Me.PictureBox6)
        Me.PanelReportes.Controls.Add(Me.PictureBox5)
        Me.PanelReportes.Controls.Add(Me.Label87)
        Me.PanelReportes.Controls.Add(Me.LinkLabel41)
        Me.PanelReportes.Controls.Add(Me.LinkLabel40)
        Me.PanelReportes.Controls.Add(Me.LinkLabel39)
        Me.PanelReportes.Controls.Add(Me.Label86)
        Me.PanelReportes.Controls.Add(Me.LinkLabel38)
        Me.PanelReportes.Controls.Add(Me.Label34)
        Me.PanelReportes.Controls.Add(Me.Label27)
        Me.PanelReportes.Controls.Add(Me.LinkLabel20)
        Me.PanelReportes.Controls.Add(Me.LinkLabel19)
        Me.PanelReportes.Controls.Add(Me.LinkLabel18)
        Me.PanelReportes.Controls.Add(Me.LinkLabel17)
        Me.PanelReportes.Controls.Add(Me.Label25)
        Me.PanelReportes.Controls.Add(Me.Label26)
        Me.PanelReportes.Controls.Add(Me.Label82)
        Me.PanelReportes.Controls.Add(Me.Label83)
        Me.PanelReportes.Location = New System.Drawing.Point(180, 144)
        Me.PanelReportes.Name = "PanelReportes"
        Me.PanelReportes.Size = New System.Drawing.Size(486, 492)
        Me.PanelReportes.TabIndex = 6
        '
        'LinkLabel46
        '
        Me.LinkLabel46.AutoSize = True
        Me.LinkLabel46.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel46.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel46.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel46.Location = New System.Drawing.Point(57, 351)
        Me.LinkLabel46.Name = "LinkLabel46"
        Me.LinkLabel46.Size = New System.Drawing.Size(273, 16)
        Me.LinkLabel46.TabIndex = 83
        Me.LinkLabel46.TabStop = True
        Me.LinkLabel46.Text = "Tramitar un certificado de sello digital nuevo."
        Me.LinkLabel46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel42
        '
        Me.LinkLabel42.AutoSize = True
        Me.LinkLabel42.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel42.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel42.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel42.Location = New System.Drawing.Point(57, 191)
        Me.LinkLabel42.Name = "LinkLabel42"
        Me.LinkLabel42.Size = New System.Drawing.Size(107, 16)
        Me.LinkLabel42.TabIndex = 82
        Me.LinkLabel42.TabStop = True
        Me.LinkLabel42.Text = "Internet Explorer."
        Me.LinkLabel42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox7
        '
        Me.PictureBox7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox7.Image = My.Resources.Resources.sat
        Me.PictureBox7.Location = New System.Drawing.Point(356, 323)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(110, 80)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox7.TabIndex = 81
        Me.PictureBox7.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox6.Image = My.Resources.Resources.getjava
        Me.PictureBox6.Location = New System.Drawing.Point(383, 160)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(81, 43)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox6.TabIndex = 80
        Me.PictureBox6.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox5.Image = My.Resources.Resources.getacrobat
        Me.PictureBox5.Location = New System.Drawing.Point(259, 163)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(100, 38)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 79
        Me.PictureBox5.TabStop = False
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(33, 321)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(88, 16)
        Me.Label87.TabIndex = 78
        Me.Label87.Text = "Información"
        '
        'LinkLabel41
        '
        Me.LinkLabel41.AutoSize = True
        Me.LinkLabel41.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel41.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel41.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel41.Location = New System.Drawing.Point(57, 271)
        Me.LinkLabel41.Name = "LinkLabel41"
        Me.LinkLabel41.Size = New System.Drawing.Size(107, 16)
        Me.LinkLabel41.TabIndex = 77
        Me.LinkLabel41.TabStop = True
        Me.LinkLabel41.Text = "Verificar un CFD."
        Me.LinkLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel40
        '
        Me.LinkLabel40.AutoSize = True
        Me.LinkLabel40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel40.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel40.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel40.Location = New System.Drawing.Point(57, 291)
        Me.LinkLabel40.Name = "LinkLabel40"
        Me.LinkLabel40.Size = New System.Drawing.Size(236, 16)
        Me.LinkLabel40.TabIndex = 76
        Me.LinkLabel40.TabStop = True
        Me.LinkLabel40.Text = "Verificar Comprobante Fiscal Impreso."
        Me.LinkLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel39
        '
        Me.LinkLabel39.AutoSize = True
        Me.LinkLabel39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel39.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel39.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel39.Location = New System.Drawing.Point(57, 251)
        Me.LinkLabel39.Name = "LinkLabel39"
        Me.LinkLabel39.Size = New System.Drawing.Size(110, 16)
        Me.LinkLabel39.TabIndex = 75
        Me.LinkLabel39.TabStop = True
        Me.LinkLabel39.Text = "Verificar un CFDI."
        Me.LinkLabel39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(33, 221)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(82, 16)
        Me.Label86.TabIndex = 74
        Me.Label86.Text = "Validación"
        '
        'LinkLabel38
        '
        Me.LinkLabel38.AutoSize = True
        Me.LinkLabel38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel38.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel38.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel38.Location = New System.Drawing.Point(57, 171)
        Me.LinkLabel38.Name = "LinkLabel38"
        Me.LinkLabel38.Size = New System.Drawing.Size(45, 16)
        Me.LinkLabel38.TabIndex = 73
        Me.LinkLabel38.TabStop = True
        Me.LinkLabel38.Text = "JAVA."
        Me.LinkLabel38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.White
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(21, 11)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(181, 16)
        Me.Label34.TabIndex = 19
        Me.Label34.Text = "Validaciones y consultas"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(33, 421)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(95, 16)
        Me.Label27.TabIndex = 18
        Me.Label27.Text = "E-commerce"
        '
        'LinkLabel20
        '
        Me.LinkLabel20.AutoSize = True
        Me.LinkLabel20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel20.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel20.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel20.Location = New System.Drawing.Point(57, 451)
        Me.LinkLabel20.Name = "LinkLabel20"
        Me.LinkLabel20.Size = New System.Drawing.Size(195, 16)
        Me.LinkLabel20.TabIndex = 17
        Me.LinkLabel20.TabStop = True
        Me.LinkLabel20.Text = "Su portal de publicación CFDIs."
        Me.LinkLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel19
        '
        Me.LinkLabel19.AutoSize = True
        Me.LinkLabel19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel19.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel19.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel19.Location = New System.Drawing.Point(57, 371)
        Me.LinkLabel19.Name = "LinkLabel19"
        Me.LinkLabel19.Size = New System.Drawing.Size(285, 16)
        Me.LinkLabel19.TabIndex = 16
        Me.LinkLabel19.TabStop = True
        Me.LinkLabel19.Text = "Sobre los diferentes esquemas de facturación."
        Me.LinkLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel18
        '
        Me.LinkLabel18.AutoSize = True
        Me.LinkLabel18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel18.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel18.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel18.Location = New System.Drawing.Point(57, 391)
        Me.LinkLabel18.Name = "LinkLabel18"
        Me.LinkLabel18.Size = New System.Drawing.Size(193, 16)
        Me.LinkLabel18.TabIndex = 15
        Me.LinkLabel18.TabStop = True
        Me.LinkLabel18.Text = "Portal del SAT www.sat.gob.mx"
        Me.LinkLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel17
        '
        Me.LinkLabel17.AutoSize = True
        Me.LinkLabel17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel17.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel17.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel17.Location = New System.Drawing.Point(57, 151)
        Me.LinkLabel17.Name = "LinkLabel17"
        Me.LinkLabel17.Size = New System.Drawing.Size(107, 16)
        Me.LinkLabel17.TabIndex = 14
        Me.LinkLabel17.TabStop = True
        Me.LinkLabel17.Text = "Acrobat Reader."
        Me.LinkLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(21, 32)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(451, 60)
        Me.Label25.TabIndex = 13
        Me.Label25.Text = resources.GetString("Label25.Text")
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(33, 121)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(271, 16)
        Me.Label26.TabIndex = 12
        Me.Label26.Text = "Programas que debe tener su sistema"
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.Black
        Me.Label82.Location = New System.Drawing.Point(-16, 95)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(505, 1)
        Me.Label82.TabIndex = 72
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.White
        Me.Label83.Location = New System.Drawing.Point(-5, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(517, 96)
        Me.Label83.TabIndex = 71
        '
        'PictureBox4
        '
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox4.Image = My.Resources.Resources.SplashImage1
        Me.PictureBox4.Location = New System.Drawing.Point(82, 106)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(354, 277)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 8
        Me.PictureBox4.TabStop = False
        '
        'LinkLabel37
        '
        Me.LinkLabel37.AutoSize = True
        Me.LinkLabel37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel37.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel37.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel37.Location = New System.Drawing.Point(798, 87)
        Me.LinkLabel37.Name = "LinkLabel37"
        Me.LinkLabel37.Size = New System.Drawing.Size(110, 16)
        Me.LinkLabel37.TabIndex = 75
        Me.LinkLabel37.TabStop = True
        Me.LinkLabel37.Text = "Formato del PDF"
        Me.LinkLabel37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel37.Visible = False
        '
        'LinkLabel33
        '
        Me.LinkLabel33.AutoSize = True
        Me.LinkLabel33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel33.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel33.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel33.Location = New System.Drawing.Point(798, 104)
        Me.LinkLabel33.Name = "LinkLabel33"
        Me.LinkLabel33.Size = New System.Drawing.Size(148, 16)
        Me.LinkLabel33.TabIndex = 24
        Me.LinkLabel33.TabStop = True
        Me.LinkLabel33.Text = "Respaldos de archivos"
        Me.LinkLabel33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel33.Visible = False
        '
        'LinkLabel22
        '
        Me.LinkLabel22.AutoSize = True
        Me.LinkLabel22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel22.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel22.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.LinkLabel22.Location = New System.Drawing.Point(262, 294)
        Me.LinkLabel22.Name = "LinkLabel22"
        Me.LinkLabel22.Size = New System.Drawing.Size(167, 16)
        Me.LinkLabel22.TabIndex = 8
        Me.LinkLabel22.TabStop = True
        Me.LinkLabel22.Text = "Certificados, series y folios"
        Me.LinkLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel22.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.MANUAL
        Me.PictureBox2.Location = New System.Drawing.Point(564, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(140, 28)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label4.Location = New System.Drawing.Point(16, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(512, 23)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Inicie una sesión ... "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.UseMnemonic = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Image = My.Resources.Resources.AUTOMATICO
        Me.PictureBox1.Location = New System.Drawing.Point(564, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(140, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(800, 40)
        Me.Label5.TabIndex = 20
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.BalloonTipText = "El prgrama obriRia esta ejecutándose"
        Me.NotifyIcon1.BalloonTipTitle = "Sistema"
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "El programa obriRia esta ejecutándose."
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MostrarToolStripMenuItem, Me.ACercaDeToolStripMenuItem, Me.SalirToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(142, 70)
        '
        'MostrarToolStripMenuItem
        '
        Me.MostrarToolStripMenuItem.Name = "MostrarToolStripMenuItem"
        Me.MostrarToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.MostrarToolStripMenuItem.Text = "Mostrar"
        '
        'ACercaDeToolStripMenuItem
        '
        Me.ACercaDeToolStripMenuItem.Name = "ACercaDeToolStripMenuItem"
        Me.ACercaDeToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.ACercaDeToolStripMenuItem.Text = "A cerca de ..."
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.SalirToolStripMenuItem.Text = "Salir"
        '
        'FileSystemWatcher4
        '
        Me.FileSystemWatcher4.EnableRaisingEvents = True
        Me.FileSystemWatcher4.SynchronizingObject = Me
        '
        'Timer2
        '
        Me.Timer2.Interval = 60000
        '
        'FileSystemWatcher5
        '
        Me.FileSystemWatcher5.EnableRaisingEvents = True
        Me.FileSystemWatcher5.SynchronizingObject = Me
        '
        'Timer3
        '
        Me.Timer3.Interval = 5000
        '
        'FileSystemWatcher3
        '
        Me.FileSystemWatcher3.EnableRaisingEvents = True
        Me.FileSystemWatcher3.SynchronizingObject = Me
        '
        'FileSystemWatcher2
        '
        Me.FileSystemWatcher2.EnableRaisingEvents = True
        Me.FileSystemWatcher2.SynchronizingObject = Me
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'Timer4
        '
        Me.Timer4.Interval = 10000
        '
        'LinkLabel61
        '
        Me.LinkLabel61.AutoSize = True
        Me.LinkLabel61.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel61.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel61.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel61.LinkColor = System.Drawing.Color.Crimson
        Me.LinkLabel61.Location = New System.Drawing.Point(112, 410)
        Me.LinkLabel61.Name = "LinkLabel61"
        Me.LinkLabel61.Size = New System.Drawing.Size(154, 16)
        Me.LinkLabel61.TabIndex = 77
        Me.LinkLabel61.TabStop = True
        Me.LinkLabel61.Text = "Generar Nota de Crédito"
        Me.LinkLabel61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CFDi_Principal
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(715, 546)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LinkLabel37)
        Me.Controls.Add(Me.LinkLabel33)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "CFDi_Principal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Programa evroTo"
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.panelOpciones.ResumeLayout(False)
        Me.panelOpciones.PerformLayout()
        Me.panelPrincipal.ResumeLayout(False)
        Me.panelPrincipal.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOpManuales.ResumeLayout(False)
        Me.PanelOpManuales.PerformLayout()
        Me.PanelVentas.ResumeLayout(False)
        Me.PanelVentas.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMantenimiento.ResumeLayout(False)
        Me.PanelMantenimiento.PerformLayout()
        Me.PanelAyuda.ResumeLayout(False)
        Me.PanelAyuda.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLogin.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelProcesos.ResumeLayout(False)
        Me.PanelProcesos.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PanelAutomatizacionSQL.ResumeLayout(False)
        Me.PanelAutomatizacionSQL.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelWEB.ResumeLayout(False)
        Me.PanelReportes.ResumeLayout(False)
        Me.PanelReportes.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.FileSystemWatcher4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
