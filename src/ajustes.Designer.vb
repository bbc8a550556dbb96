<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ajustes
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ajustes))
        Me.Label5 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel
        Me.Button7 = New System.Windows.Forms.Button
        Me.p_licencia = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Button6 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.p_pdf = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.p_certificado = New System.Windows.Forms.Panel
        Me.LinkLabel11 = New System.Windows.Forms.LinkLabel
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.p_respaldos = New System.Windows.Forms.Panel
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.p_preferencias = New System.Windows.Forms.Panel
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.p_datos_empresa = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.p_estacion = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.p_correo = New System.Windows.Forms.Panel
        Me.Label27 = New System.Windows.Forms.Label
        Me.Button9 = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.p_internet = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.Button10 = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.p_licencia.SuspendLayout()
        Me.p_pdf.SuspendLayout()
        Me.p_certificado.SuspendLayout()
        Me.p_respaldos.SuspendLayout()
        Me.p_preferencias.SuspendLayout()
        Me.p_datos_empresa.SuspendLayout()
        Me.p_estacion.SuspendLayout()
        Me.p_correo.SuspendLayout()
        Me.p_internet.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(-5, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(198, 424)
        Me.Label5.TabIndex = 21
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LinkLabel1.Location = New System.Drawing.Point(0, 262)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(193, 28)
        Me.LinkLabel1.TabIndex = 22
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "   Licencia de uso"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(-2, -2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(593, 72)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Configuración del Sistema"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel2.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LinkLabel2.Location = New System.Drawing.Point(0, 222)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(193, 28)
        Me.LinkLabel2.TabIndex = 24
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "   Estación de trabajo"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LinkLabel3
        '
        Me.LinkLabel3.BackColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel3.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel3.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LinkLabel3.Location = New System.Drawing.Point(0, 102)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(193, 28)
        Me.LinkLabel3.TabIndex = 25
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "   Datos de la empresa"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LinkLabel4
        '
        Me.LinkLabel4.BackColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel4.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel4.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LinkLabel4.Location = New System.Drawing.Point(0, 142)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(193, 28)
        Me.LinkLabel4.TabIndex = 26
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "   Certificado de Sello Digital"
        Me.LinkLabel4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LinkLabel5
        '
        Me.LinkLabel5.BackColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel5.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel5.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LinkLabel5.Location = New System.Drawing.Point(0, 182)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(193, 28)
        Me.LinkLabel5.TabIndex = 27
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "   Formato del PDF"
        Me.LinkLabel5.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LinkLabel6
        '
        Me.LinkLabel6.BackColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel6.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel6.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LinkLabel6.Location = New System.Drawing.Point(0, 302)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(193, 28)
        Me.LinkLabel6.TabIndex = 28
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "   Correo electrónico"
        Me.LinkLabel6.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LinkLabel7
        '
        Me.LinkLabel7.BackColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel7.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel7.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LinkLabel7.Location = New System.Drawing.Point(0, 382)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(193, 28)
        Me.LinkLabel7.TabIndex = 29
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "   Respaldos"
        Me.LinkLabel7.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LinkLabel8
        '
        Me.LinkLabel8.BackColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel8.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel8.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LinkLabel8.Location = New System.Drawing.Point(0, 422)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(193, 28)
        Me.LinkLabel8.TabIndex = 30
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Text = "   Dirección de Internet (FTP)"
        Me.LinkLabel8.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'LinkLabel9
        '
        Me.LinkLabel9.BackColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel9.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel9.LinkColor = System.Drawing.Color.WhiteSmoke
        Me.LinkLabel9.Location = New System.Drawing.Point(0, 342)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(193, 28)
        Me.LinkLabel9.TabIndex = 31
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Text = "   Preferencias e impresión"
        Me.LinkLabel9.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(496, 455)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(81, 24)
        Me.Button7.TabIndex = 34
        Me.Button7.Text = "Cerrar"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'p_licencia
        '
        Me.p_licencia.Controls.Add(Me.Label16)
        Me.p_licencia.Controls.Add(Me.Button6)
        Me.p_licencia.Controls.Add(Me.Label3)
        Me.p_licencia.Controls.Add(Me.Label2)
        Me.p_licencia.Location = New System.Drawing.Point(203, 73)
        Me.p_licencia.Name = "p_licencia"
        Me.p_licencia.Size = New System.Drawing.Size(378, 376)
        Me.p_licencia.TabIndex = 35
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Firebrick
        Me.Label16.Location = New System.Drawing.Point(8, 68)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(359, 50)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "-"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.White
        Me.Button6.Location = New System.Drawing.Point(65, 316)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(258, 28)
        Me.Button6.TabIndex = 24
        Me.Button6.Text = "Ir a Licencia"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Location = New System.Drawing.Point(8, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(359, 202)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(3, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(372, 29)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Licencia de uso"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_pdf
        '
        Me.p_pdf.Controls.Add(Me.Button1)
        Me.p_pdf.Controls.Add(Me.Label4)
        Me.p_pdf.Controls.Add(Me.Label6)
        Me.p_pdf.Location = New System.Drawing.Point(215, 60)
        Me.p_pdf.Name = "p_pdf"
        Me.p_pdf.Size = New System.Drawing.Size(378, 376)
        Me.p_pdf.TabIndex = 36
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(65, 316)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(258, 28)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "Ir a Formato de PDF"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label4.Location = New System.Drawing.Point(8, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(359, 202)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Puede personalizar el diseño de la Factura para impresión, utilice esta herramien" & _
            "ta para configurar las imágenes, textos y opciones que se adecuen a sus preferen" & _
            "cias. "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(3, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(372, 29)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Formato del PDF"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_certificado
        '
        Me.p_certificado.Controls.Add(Me.LinkLabel11)
        Me.p_certificado.Controls.Add(Me.Label11)
        Me.p_certificado.Controls.Add(Me.Label10)
        Me.p_certificado.Controls.Add(Me.Label9)
        Me.p_certificado.Controls.Add(Me.Button2)
        Me.p_certificado.Controls.Add(Me.Label7)
        Me.p_certificado.Controls.Add(Me.Label8)
        Me.p_certificado.Location = New System.Drawing.Point(181, 90)
        Me.p_certificado.Name = "p_certificado"
        Me.p_certificado.Size = New System.Drawing.Size(378, 376)
        Me.p_certificado.TabIndex = 37
        '
        'LinkLabel11
        '
        Me.LinkLabel11.AutoSize = True
        Me.LinkLabel11.BackColor = System.Drawing.Color.White
        Me.LinkLabel11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel11.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel11.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel11.Location = New System.Drawing.Point(214, 353)
        Me.LinkLabel11.Name = "LinkLabel11"
        Me.LinkLabel11.Size = New System.Drawing.Size(109, 16)
        Me.LinkLabel11.TabIndex = 28
        Me.LinkLabel11.TabStop = True
        Me.LinkLabel11.Text = "Retirar certificado"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Firebrick
        Me.Label11.Location = New System.Drawing.Point(8, 242)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(359, 22)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Vigente hasta:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Firebrick
        Me.Label10.Location = New System.Drawing.Point(8, 216)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(359, 22)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Número de certificado:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Firebrick
        Me.Label9.Location = New System.Drawing.Point(8, 183)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(359, 22)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "CERTIFICADO VIGENTE"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(65, 316)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(258, 28)
        Me.Button2.TabIndex = 24
        Me.Button2.Text = "Registrar un nuevo certificado"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label7.Location = New System.Drawing.Point(8, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(359, 90)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Es indispensable registrar en el sistema su certificado de sello digital." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "El certificado que esta registrado actualmente en el si" & _
            "stema es:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(3, 28)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(372, 29)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Certificado de Sello Digital"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_respaldos
        '
        Me.p_respaldos.Controls.Add(Me.Button3)
        Me.p_respaldos.Controls.Add(Me.Label12)
        Me.p_respaldos.Controls.Add(Me.Label13)
        Me.p_respaldos.Location = New System.Drawing.Point(160, 103)
        Me.p_respaldos.Name = "p_respaldos"
        Me.p_respaldos.Size = New System.Drawing.Size(378, 376)
        Me.p_respaldos.TabIndex = 38
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(65, 316)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(258, 28)
        Me.Button3.TabIndex = 24
        Me.Button3.Text = "Ir a Respaldos de archivos"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label12.Location = New System.Drawing.Point(7, 69)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(359, 214)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = resources.GetString("Label12.Text")
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(3, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(372, 29)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Respaldos de archivos"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_preferencias
        '
        Me.p_preferencias.Controls.Add(Me.Button4)
        Me.p_preferencias.Controls.Add(Me.Label14)
        Me.p_preferencias.Controls.Add(Me.Label15)
        Me.p_preferencias.Location = New System.Drawing.Point(236, 50)
        Me.p_preferencias.Name = "p_preferencias"
        Me.p_preferencias.Size = New System.Drawing.Size(378, 376)
        Me.p_preferencias.TabIndex = 39
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.White
        Me.Button4.Location = New System.Drawing.Point(65, 303)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(258, 28)
        Me.Button4.TabIndex = 24
        Me.Button4.Text = "Ir a Preferencias e impresión"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label14.Location = New System.Drawing.Point(7, 69)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(359, 214)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Personalice el sistema con las opciones que se adecuen a sus necesidades." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Envíe a imprimir las facturas de f" & _
            "orma automática creando reglas de impresión."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(3, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(372, 29)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Preferencias e impresión"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_datos_empresa
        '
        Me.p_datos_empresa.Controls.Add(Me.Label23)
        Me.p_datos_empresa.Controls.Add(Me.Label24)
        Me.p_datos_empresa.Controls.Add(Me.Label17)
        Me.p_datos_empresa.Controls.Add(Me.Button5)
        Me.p_datos_empresa.Controls.Add(Me.Label18)
        Me.p_datos_empresa.Controls.Add(Me.Label19)
        Me.p_datos_empresa.Location = New System.Drawing.Point(256, 37)
        Me.p_datos_empresa.Name = "p_datos_empresa"
        Me.p_datos_empresa.Size = New System.Drawing.Size(378, 376)
        Me.p_datos_empresa.TabIndex = 40
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(9, 134)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(356, 15)
        Me.Label23.TabIndex = 103
        Me.Label23.Text = "Base de Datos"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.DimGray
        Me.Label24.Location = New System.Drawing.Point(8, 159)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(357, 42)
        Me.Label24.TabIndex = 102
        Me.Label24.Text = "Base de datos:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Firebrick
        Me.Label17.Location = New System.Drawing.Point(8, 68)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(359, 50)
        Me.Label17.TabIndex = 26
        Me.Label17.Text = "-"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.White
        Me.Button5.Location = New System.Drawing.Point(65, 316)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(258, 28)
        Me.Button5.TabIndex = 24
        Me.Button5.Text = "Ir a Datos de la empresa"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label18.Location = New System.Drawing.Point(8, 194)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(359, 103)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Capture la información fiscal de la empresa y las sucursales."
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(3, 28)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(372, 29)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Datos de la empresa"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_estacion
        '
        Me.p_estacion.Controls.Add(Me.Label20)
        Me.p_estacion.Controls.Add(Me.Button8)
        Me.p_estacion.Controls.Add(Me.Label21)
        Me.p_estacion.Controls.Add(Me.Label22)
        Me.p_estacion.Location = New System.Drawing.Point(280, 24)
        Me.p_estacion.Name = "p_estacion"
        Me.p_estacion.Size = New System.Drawing.Size(378, 376)
        Me.p_estacion.TabIndex = 41
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Firebrick
        Me.Label20.Location = New System.Drawing.Point(8, 68)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(359, 50)
        Me.Label20.TabIndex = 26
        Me.Label20.Text = "-"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.White
        Me.Button8.Location = New System.Drawing.Point(65, 316)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(258, 28)
        Me.Button8.TabIndex = 24
        Me.Button8.Text = "Ir a Estación de trabajo"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label21.Location = New System.Drawing.Point(8, 94)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(359, 202)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = resources.GetString("Label21.Text")
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(3, 28)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(372, 29)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Estación de Trabajo"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_correo
        '
        Me.p_correo.Controls.Add(Me.Label27)
        Me.p_correo.Controls.Add(Me.Button9)
        Me.p_correo.Controls.Add(Me.Label28)
        Me.p_correo.Controls.Add(Me.Label29)
        Me.p_correo.Location = New System.Drawing.Point(292, 10)
        Me.p_correo.Name = "p_correo"
        Me.p_correo.Size = New System.Drawing.Size(378, 376)
        Me.p_correo.TabIndex = 42
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Firebrick
        Me.Label27.Location = New System.Drawing.Point(8, 68)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(359, 50)
        Me.Label27.TabIndex = 26
        Me.Label27.Text = "-"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.White
        Me.Button9.Location = New System.Drawing.Point(65, 316)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(258, 28)
        Me.Button9.TabIndex = 24
        Me.Button9.Text = "Ir a Correo electrónico"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label28.Location = New System.Drawing.Point(12, 157)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(344, 103)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "Configure la cuenta de correo electrónico para enviar automáticamente loc comprob" & _
            "antes a sus clientes."
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(3, 28)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(372, 29)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "Correo electrónico"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p_internet
        '
        Me.p_internet.Controls.Add(Me.Label25)
        Me.p_internet.Controls.Add(Me.Button10)
        Me.p_internet.Controls.Add(Me.Label26)
        Me.p_internet.Controls.Add(Me.Label30)
        Me.p_internet.Location = New System.Drawing.Point(136, 133)
        Me.p_internet.Name = "p_internet"
        Me.p_internet.Size = New System.Drawing.Size(378, 376)
        Me.p_internet.TabIndex = 43
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Firebrick
        Me.Label25.Location = New System.Drawing.Point(8, 78)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(359, 50)
        Me.Label25.TabIndex = 26
        Me.Label25.Text = "-"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.White
        Me.Button10.Location = New System.Drawing.Point(65, 316)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(258, 28)
        Me.Button10.TabIndex = 24
        Me.Button10.Text = "Ir a Dirección de Internet"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label26.Location = New System.Drawing.Point(12, 158)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(344, 103)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "Configure un sitio en Internet para subir los archivos al momento que se generan " & _
            "las facturas."
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(3, 32)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(372, 29)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Dirección de Internet"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ajustes
        '
        Me.AcceptButton = Me.Button7
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(589, 491)
        Me.ControlBox = False
        Me.Controls.Add(Me.p_preferencias)
        Me.Controls.Add(Me.p_datos_empresa)
        Me.Controls.Add(Me.p_internet)
        Me.Controls.Add(Me.p_correo)
        Me.Controls.Add(Me.p_estacion)
        Me.Controls.Add(Me.p_licencia)
        Me.Controls.Add(Me.p_certificado)
        Me.Controls.Add(Me.p_respaldos)
        Me.Controls.Add(Me.p_pdf)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.LinkLabel9)
        Me.Controls.Add(Me.LinkLabel8)
        Me.Controls.Add(Me.LinkLabel7)
        Me.Controls.Add(Me.LinkLabel6)
        Me.Controls.Add(Me.LinkLabel5)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "ajustes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración"
        Me.p_licencia.ResumeLayout(False)
        Me.p_pdf.ResumeLayout(False)
        Me.p_certificado.ResumeLayout(False)
        Me.p_certificado.PerformLayout()
        Me.p_respaldos.ResumeLayout(False)
        Me.p_preferencias.ResumeLayout(False)
        Me.p_datos_empresa.ResumeLayout(False)
        Me.p_estacion.ResumeLayout(False)
        Me.p_correo.ResumeLayout(False)
        Me.p_internet.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents p_licencia As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents p_pdf As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents p_certificado As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel11 As System.Windows.Forms.LinkLabel
    Friend WithEvents p_respaldos As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents p_preferencias As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents p_datos_empresa As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents p_estacion As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents p_correo As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents p_internet As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
End Class
