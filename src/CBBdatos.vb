''' <summary>
''' Approval data of the printed (CBB) invoices, kept per station: the approval number, its date
''' and the code. The CBB invoice and its PDF read them from empresa.Sucursal.
''' </summary>
Public Class CBBdatos

    Public Sub mostrar()
        TextBox1.Text = empresa.Sucursal.CBBnumAprobacion
        If IsDate(empresa.Sucursal.CBBfechaAprobacion) Then
            DateTimePicker1.Value = CDate(empresa.Sucursal.CBBfechaAprobacion)
        End If
        TextBox2.Text = empresa.Sucursal.CBBcodigo
        ShowDialog()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            empresa.Sucursal.CBBnumAprobacion = Trim(TextBox1.Text)
            ' Stored as yyyy/MM/dd, the form of the default that clase_sucursal writes.
            empresa.Sucursal.CBBfechaAprobacion = Format(DateTimePicker1.Value, "yyyy/MM/dd")
            empresa.Sucursal.CBBcodigo = Trim(TextBox2.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox("Se generó un error al registrar la información, revise su conexión a la base de datos.", MsgBoxStyle.Exclamation, nombrePrograma)
        End Try
    End Sub
End Class
