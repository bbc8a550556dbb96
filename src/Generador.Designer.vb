<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Generador
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.TextBoxId = New System.Windows.Forms.TextBox
        Me.LabelConfigLocation = New System.Windows.Forms.Label
        Me.GeneraXML = New System.Windows.Forms.Button
        Me.GeneraPDF = New System.Windows.Forms.Button
        Me.VerPDF = New System.Windows.Forms.Button
        Me.VerXML = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.TextBoxFOLIO = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.AllowColumnReorder = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.HoverSelection = True
        Me.ListView1.Location = New System.Drawing.Point(2, 100)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(779, 461)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "FOLIO"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 70
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "RFC"
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "RAZÓN SOCIAL"
        Me.ColumnHeader4.Width = 350
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "XML"
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "PDF"
        Me.ColumnHeader6.Width = 100
        '
        'TextBoxId
        '
        Me.TextBoxId.BackColor = System.Drawing.SystemColors.HighlightText
        Me.TextBoxId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxId.ForeColor = System.Drawing.Color.MediumBlue
        Me.TextBoxId.Location = New System.Drawing.Point(55, 70)
        Me.TextBoxId.MaxLength = 255
        Me.TextBoxId.Name = "TextBoxId"
        Me.TextBoxId.ReadOnly = True
        Me.TextBoxId.Size = New System.Drawing.Size(76, 22)
        Me.TextBoxId.TabIndex = 14
        Me.TextBoxId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelConfigLocation
        '
        Me.LabelConfigLocation.AutoSize = True
        Me.LabelConfigLocation.Location = New System.Drawing.Point(3, 76)
        Me.LabelConfigLocation.Name = "LabelConfigLocation"
        Me.LabelConfigLocation.Size = New System.Drawing.Size(46, 13)
        Me.LabelConfigLocation.TabIndex = 13
        Me.LabelConfigLocation.Text = "Factura:"
        '
        'GeneraXML
        '
        Me.GeneraXML.Location = New System.Drawing.Point(137, 68)
        Me.GeneraXML.Name = "GeneraXML"
        Me.GeneraXML.Size = New System.Drawing.Size(121, 26)
        Me.GeneraXML.TabIndex = 12
        Me.GeneraXML.Text = "Generar XML"
        Me.GeneraXML.UseVisualStyleBackColor = True
        '
        'GeneraPDF
        '
        Me.GeneraPDF.Location = New System.Drawing.Point(264, 68)
        Me.GeneraPDF.Name = "GeneraPDF"
        Me.GeneraPDF.Size = New System.Drawing.Size(121, 26)
        Me.GeneraPDF.TabIndex = 15
        Me.GeneraPDF.Text = "Generar PDF"
        Me.GeneraPDF.UseVisualStyleBackColor = True
        '
        'VerPDF
        '
        Me.VerPDF.Location = New System.Drawing.Point(553, 68)
        Me.VerPDF.Name = "VerPDF"
        Me.VerPDF.Size = New System.Drawing.Size(121, 26)
        Me.VerPDF.TabIndex = 17
        Me.VerPDF.Text = "Ver PDF"
        Me.VerPDF.UseVisualStyleBackColor = True
        '
        'VerXML
        '
        Me.VerXML.Location = New System.Drawing.Point(426, 68)
        Me.VerXML.Name = "VerXML"
        Me.VerXML.Size = New System.Drawing.Size(121, 26)
        Me.VerXML.TabIndex = 16
        Me.VerXML.Text = "Ver XML"
        Me.VerXML.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(727, 68)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(54, 26)
        Me.Button4.TabIndex = 18
        Me.Button4.Text = "Act"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TextBoxFOLIO
        '
        Me.TextBoxFOLIO.BackColor = System.Drawing.SystemColors.HighlightText
        Me.TextBoxFOLIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxFOLIO.ForeColor = System.Drawing.Color.MediumBlue
        Me.TextBoxFOLIO.Location = New System.Drawing.Point(705, 40)
        Me.TextBoxFOLIO.MaxLength = 255
        Me.TextBoxFOLIO.Name = "TextBoxFOLIO"
        Me.TextBoxFOLIO.ReadOnly = True
        Me.TextBoxFOLIO.Size = New System.Drawing.Size(76, 22)
        Me.TextBoxFOLIO.TabIndex = 19
        Me.TextBoxFOLIO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Generador
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.TextBoxFOLIO)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.VerPDF)
        Me.Controls.Add(Me.VerXML)
        Me.Controls.Add(Me.GeneraPDF)
        Me.Controls.Add(Me.TextBoxId)
        Me.Controls.Add(Me.LabelConfigLocation)
        Me.Controls.Add(Me.GeneraXML)
        Me.Controls.Add(Me.ListView1)
        Me.Name = "Generador"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generador de XML y PDF"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents TextBoxId As System.Windows.Forms.TextBox
    Friend WithEvents LabelConfigLocation As System.Windows.Forms.Label
    Friend WithEvents GeneraXML As System.Windows.Forms.Button
    Friend WithEvents GeneraPDF As System.Windows.Forms.Button
    Friend WithEvents VerPDF As System.Windows.Forms.Button
    Friend WithEvents VerXML As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TextBoxFOLIO As System.Windows.Forms.TextBox
End Class
