''' <summary>
''' PDF layout settings of this station: the layout (pdf_formato), the nine text lines, two print
''' options and the four images. Each goes to empresa.Sucursal, where the PDF code reads it.
''' </summary>
Public Class CFDi_FormatoPDF

    ''' <summary>
    ''' Gives the nine line boxes in order, so index i pairs with pdf_renglon(i+1); a new array is
    ''' built on each call.
    ''' </summary>
    Private Function renglones() As TextBox()
        Return New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9}
    End Function

    Public Sub mostrar()
        ' generaPDFcfdi chooses the layout by these exact texts.
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Estándar")
        ComboBox1.Items.Add("Estado de Cuenta")
        ' IndexOf gives -1 for a stored layout matching neither text, an empty one for example,
        ' and Math.Max turns that into 0, Estándar.
        ComboBox1.SelectedIndex = Math.Max(0, ComboBox1.Items.IndexOf(empresa.Sucursal.pdf_formato))
        CheckBox1.Checked = empresa.Sucursal.pdf_imprimir_ceros
        CheckBox2.Checked = empresa.Sucursal.pdf_imprimir_monoespacio
        With empresa.Sucursal
            ' The nine stored lines in the same order as renglones(); each is trimmed before
            ' display.
            Dim textos() As String = {.pdf_renglon1, .pdf_renglon2, .pdf_renglon3, .pdf_renglon4, .pdf_renglon5, .pdf_renglon6, .pdf_renglon7, .pdf_renglon8, .pdf_renglon9}
            For i As Integer = 0 To 8
                renglones()(i).Text = Trim(textos(i))
            Next
            PictureBox1.Image = .pdf_logotipo
            PictureBox2.Image = .pdf_piedepagina
            PictureBox3.Image = .pdf_inferiorizq
            PictureBox4.Image = .pdf_inferiorder
        End With
        ShowDialog()
    End Sub

    ''' <summary>
    ''' One handler serves all four boxes: the clicked PictureBox receives the image, so each box
    ''' keeps its own slot.
    ''' </summary>
    Private Sub PictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click, PictureBox2.Click, PictureBox3.Click, PictureBox4.Click
        OpenFileDialog1.Filter = "Imágenes (*.jpg;*.png;*.bmp;*.gif)|*.jpg;*.jpeg;*.png;*.bmp;*.gif|Todos los archivos (*.*)|*.*"
        OpenFileDialog1.Title = "Seleccione la imagen"
        OpenFileDialog1.Multiselect = False
        ' Cancelling leaves the box's current image in place.
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Try
            ' A copy in memory, so the file is not kept open.
            Using imagen As Image = Image.FromFile(OpenFileDialog1.FileName)
                CType(sender, PictureBox).Image = New Bitmap(imagen)
            End Using
        Catch ex As Exception
            ' A file that cannot be read as an image ends here, and the box keeps its previous
            ' image.
            errorLocal("No es posible abrir la imagen seleccionada.", ex)
        End Try
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            With empresa.Sucursal
                ' The layout is saved as the combo's text, the same text mostrar looks up on the
                ' next opening.
                .pdf_formato = ComboBox1.Text
                .pdf_imprimir_ceros = CheckBox1.Checked
                .pdf_imprimir_monoespacio = CheckBox2.Checked
                ' The lines are saved as typed, while mostrar trims them for display.
                .pdf_renglon1 = TextBox1.Text
                .pdf_renglon2 = TextBox2.Text
                .pdf_renglon3 = TextBox3.Text
                .pdf_renglon4 = TextBox4.Text
                .pdf_renglon5 = TextBox5.Text
                .pdf_renglon6 = TextBox6.Text
                .pdf_renglon7 = TextBox7.Text
                .pdf_renglon8 = TextBox8.Text
                .pdf_renglon9 = TextBox9.Text
                ' The image objects themselves are stored; a box never clicked keeps the image
                ' loaded in mostrar.
                .pdf_logotipo = PictureBox1.Image
                .pdf_piedepagina = PictureBox2.Image
                .pdf_inferiorizq = PictureBox3.Image
                .pdf_inferiorder = PictureBox4.Image
            End With
            ' OK is set only after every assignment succeeds; a failure shows the message and
            ' leaves the dialog open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox("Se generó un error al registrar la información, revise su conexión a la base de datos.", MsgBoxStyle.Exclamation, nombrePrograma)
        End Try
    End Sub
End Class
