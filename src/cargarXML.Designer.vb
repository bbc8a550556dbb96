<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cargarXML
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
        Me.cargar = New System.Windows.Forms.Button()
        Me.buscar = New System.Windows.Forms.Button()
        Me.rutaArchivo = New System.Windows.Forms.TextBox()
        Me.LabelConfigLocation = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.lv_nodo = New System.Windows.Forms.ColumnHeader()
        Me.lv_campo = New System.Windows.Forms.ColumnHeader()
        Me.lv_valor = New System.Windows.Forms.ColumnHeader()
        Me.guardar = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cargar
        '
        Me.cargar.Location = New System.Drawing.Point(604, 46)
        Me.cargar.Name = "cargar"
        Me.cargar.Size = New System.Drawing.Size(77, 26)
        Me.cargar.TabIndex = 0
        Me.cargar.Text = "Cargar"
        Me.cargar.UseVisualStyleBackColor = True
        '
        'buscar
        '
        Me.buscar.Location = New System.Drawing.Point(452, 49)
        Me.buscar.Name = "buscar"
        Me.buscar.Size = New System.Drawing.Size(24, 20)
        Me.buscar.TabIndex = 12
        Me.buscar.Text = "..."
        Me.buscar.UseVisualStyleBackColor = True
        '
        'rutaArchivo
        '
        Me.rutaArchivo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.rutaArchivo.Location = New System.Drawing.Point(98, 49)
        Me.rutaArchivo.MaxLength = 255
        Me.rutaArchivo.Name = "rutaArchivo"
        Me.rutaArchivo.ReadOnly = True
        Me.rutaArchivo.Size = New System.Drawing.Size(348, 20)
        Me.rutaArchivo.TabIndex = 11
        '
        'LabelConfigLocation
        '
        Me.LabelConfigLocation.AutoSize = True
        Me.LabelConfigLocation.Location = New System.Drawing.Point(5, 51)
        Me.LabelConfigLocation.Name = "LabelConfigLocation"
        Me.LabelConfigLocation.Size = New System.Drawing.Size(88, 13)
        Me.LabelConfigLocation.TabIndex = 10
        Me.LabelConfigLocation.Text = "Archivo a cargar:"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 75)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(785, 493)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(777, 467)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Archivo Original"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.TextBox1.Location = New System.Drawing.Point(3, 3)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(768, 458)
        Me.TextBox1.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ListView1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(777, 467)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Datos Extraidos"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lv_nodo, Me.lv_campo, Me.lv_valor})
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(0, 3)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(774, 458)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'lv_nodo
        '
        Me.lv_nodo.Text = "NODO"
        Me.lv_nodo.Width = 122
        '
        'lv_campo
        '
        Me.lv_campo.Text = "CAMPO"
        Me.lv_campo.Width = 121
        '
        'lv_valor
        '
        Me.lv_valor.Text = "VALOR"
        Me.lv_valor.Width = 525
        '
        'guardar
        '
        Me.guardar.Location = New System.Drawing.Point(687, 46)
        Me.guardar.Name = "guardar"
        Me.guardar.Size = New System.Drawing.Size(101, 26)
        Me.guardar.TabIndex = 14
        Me.guardar.Text = "Guardar en DB"
        Me.guardar.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cargarXML
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(794, 572)
        Me.Controls.Add(Me.guardar)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.buscar)
        Me.Controls.Add(Me.rutaArchivo)
        Me.Controls.Add(Me.LabelConfigLocation)
        Me.Controls.Add(Me.cargar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "cargarXML"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cargar archivo XML"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cargar As System.Windows.Forms.Button
    Friend WithEvents buscar As System.Windows.Forms.Button
    Friend WithEvents rutaArchivo As System.Windows.Forms.TextBox
    Friend WithEvents LabelConfigLocation As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents guardar As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents lv_campo As System.Windows.Forms.ColumnHeader
    Friend WithEvents lv_valor As System.Windows.Forms.ColumnHeader
    Friend WithEvents lv_nodo As System.Windows.Forms.ColumnHeader
End Class
