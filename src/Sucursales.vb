''' <summary>
''' Branch editor over the table sucursales: number, name, serie, the fiscal address (d_*) and the
''' place of issue (e_*). agregar and editar return True when the row was written.
''' </summary>
Public Class Sucursales

    ' 0 while adding a new branch.
    Private Id As Integer

    ' Column of each text box, in the order cajas returns them.
    Private ReadOnly columnas() As String = {"nombre", "serie", _
        "d_calle", "d_noExterior", "d_noInterior", "d_colonia", "d_localidad", "d_referencia", "d_municipio", "d_estado", "d_pais", "d_codigoPostal", _
        "e_calle", "e_noExterior", "e_noInterior", "e_colonia", "e_localidad", "e_referencia", "e_municipio", "e_estado", "e_pais", "e_codigoPostal"}

    Private Function cajas() As TextBox()
        Return New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, _
            TextBox12, TextBox13, TextBox14, TextBox15, TextBox16, TextBox17, TextBox18, TextBox19, TextBox20, TextBox21, TextBox22}
    End Function

    Public Function agregar() As Boolean
        Id = 0
        NumericUpDown1.Value = 0
        For Each caja As TextBox In cajas()
            caja.Text = ""
        Next
        habilitar(True)
        Return ShowDialog() = Windows.Forms.DialogResult.OK
    End Function

    Public Function editar(ByVal Id As Integer) As Boolean
        cargar(Id)
        habilitar(True)
        Return ShowDialog() = Windows.Forms.DialogResult.OK
    End Function

    Public Sub mostrar(ByVal Id As Integer)
        cargar(Id)
        habilitar(False)
        ShowDialog()
    End Sub

    Private Sub cargar(ByVal num_suc As Integer)
        Id = num_suc
        Try
            Dim tabla As DataTable = crearTablaDatos("SELECT * FROM sucursales WHERE Id = " & num_suc.ToString)
            For Each r As DataRow In tabla.Rows
                NumericUpDown1.Value = obtenerEnteroDB(r("numero"))
                For i As Integer = 0 To columnas.Length - 1
                    cajas()(i).Text = obtenerTextoDB(r(columnas(i)))
                Next
            Next
            tabla.Dispose()
        Catch ex As Exception
            errorLocal("Se generó un error al leer el registro de la sucursal.", ex)
        End Try
    End Sub

    ' Show opens the same fields read-only and without the Aceptar button.
    Private Sub habilitar(ByVal editable As Boolean)
        NumericUpDown1.Enabled = editable
        For Each caja As TextBox In cajas()
            caja.ReadOnly = Not editable
        Next
        Button7.Visible = editable
        Button6.Text = IIf(editable, "Cancelar", "Cerrar")
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("", ipcfdDB)
            Dim sql As String = IIf(Id = 0, "INSERT INTO sucursales SET ", "UPDATE sucursales SET ") & "numero = ?numero"
            cmd.Parameters.AddWithValue("?numero", CInt(NumericUpDown1.Value))
            For i As Integer = 0 To columnas.Length - 1
                sql &= ", " & columnas(i) & " = ?" & columnas(i)
                cmd.Parameters.AddWithValue("?" & columnas(i), Trim(cajas()(i).Text))
            Next
            If Id <> 0 Then
                sql &= " WHERE Id = ?Id"
                cmd.Parameters.AddWithValue("?Id", Id)
            End If
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The station's fiscal branch is held in memory: reload it so the next invoice uses
            ' the edited address.
            If Id <> 0 And Id = empresa.Sucursal.suc_Id Then empresa.sucursal_fiscal.cargar(Id)

            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            errorLocal("Se generó un error al tratar de grabar el registro de la sucursal, revise la información y que la base de datos esté disponible.", ex)
        End Try
    End Sub
End Class
