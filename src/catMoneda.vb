''' <summary>
''' Maintains the moneda table: each row's CLAVE is listed in ListBox1 with its Id carried in a
''' ListItemData, and the user can add, rename or delete entries. cargar fills the list before
''' showing the form modally. Every successful add, edit or delete calls refreshMonedas again, so
''' the list, the count label and the button states follow the table. Selecting an item copies its
''' text into TextBox2 for editing, and edit and delete read the row Id from the selected item. Each
''' handler sends its errors to errorLocal through On Error GoTo.
''' </summary>
Public Class catMoneda
    ''' <summary>
    ''' Only refreshMonedas uses this field; the add and edit handlers declare a local textoSQL that
    ''' hides it.
    ''' </summary>
    Dim textoSQL As String

    ''' <summary>
    ''' Rebuilds the list from scratch in Id order while counting rows, so three rows give "3
    ''' Registros encontrados" and enable Button1 (edit) and Button2 (delete).
    ''' </summary>
    Private Sub refreshMonedas()
        On Error GoTo errorh
        textoSQL = "SELECT * FROM moneda ORDER BY Id "
        ' Clearing before the query means a failed query leaves the list empty rather than stale.
        ListBox1.Items.Clear()
        Dim tablaDatos As DataTable = crearTablaDatos(textoSQL)
        Dim fila As DataRow
        Dim numReg As Integer = 0
        For Each fila In tablaDatos.Rows
            ' The CLAVE text is what is shown and compared, and the Id kept in ItemData is what
            ' the edit and delete statements target.
            ListBox1.Items.Add(New ListItemData(fila("CLAVE").ToString, CInt(fila("Id"))))
            numReg = numReg + 1
        Next
        Label1.Text = numReg.ToString & " Registros encontrados"

        ' With no rows there is nothing to select, so edit and delete are switched off.
        If numReg = 0 Then
            Button1.Enabled = False
            Button2.Enabled = False
        Else
            Button1.Enabled = True
            Button2.Enabled = True
        End If

        tablaDatos.Dispose()
        tablaDatos = Nothing
        Exit Sub
' Resume Next keeps a failing Dispose from raising again, and tablaDatos is Nothing when
' crearTablaDatos itself failed.
errorh:
        errorLocal("Se generó un error en la búsqueda de registros de monedas.", Err.GetException)
        On Error Resume Next
        If Not IsNothing(tablaDatos) Then
            tablaDatos.Dispose()
            tablaDatos = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The list is filled first because ShowDialog blocks until the form closes.
    ''' </summary>
    Public Sub cargar()
        Me.refreshMonedas()
        Me.ShowDialog()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo errorh
        ' This check runs before the selection check, so a one-item list always shows the message
        ' and the table keeps at least one row.
        If Me.ListBox1.Items.Count < 2 Then
            MsgBox("No es posible eliminar el último elemento de la lista, el sistema debe tener al menos una moneda.", vbInformation, nombrePrograma)
            Exit Sub
        End If

        If Me.ListBox1.SelectedIndex = -1 Then Exit Sub

        ' This is an exact, case-sensitive match against the displayed CLAVE.
        If Me.ListBox1.SelectedItem.ToString = "MXN" Then
            MsgBox("No está permitido eliminar la moneda nacional (PESOS).", vbExclamation, nombrePrograma)
            Exit Sub
        End If

        Dim item As ListItemData = Me.ListBox1.SelectedItem
        ' The row is deleted only when the user answers Yes, and the list is then reloaded.
        If MsgBox("¿Realmente quiere eliminar el registro de la moneda " & Me.ListBox1.SelectedItem.ToString & "? ", vbQuestion + vbYesNo, nombrePrograma) = MsgBoxResult.Yes Then
            ejecutarSQL("DELETE FROM moneda WHERE Id = " & item.ItemData.ToString)
            MsgBox("Registro de la moneda eliminado.", vbInformation, nombrePrograma)
            Me.refreshMonedas()
        End If
        Exit Sub
errorh:
        errorLocal("Error al eliminar el registro de la moneda.", Err.GetException)
    End Sub

    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        ' SelectedIndexChanged below does the same, which also covers selection changed from the
        ' keyboard.
        If ListBox1.SelectedIndex > -1 Then Me.TextBox2.Text = Me.ListBox1.Items(Me.ListBox1.SelectedIndex).ToString
    End Sub

    Private Sub ActAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        On Error GoTo errorh
        ' Blank and whitespace-only entries are rejected.
        If Trim(Me.TextBox1.Text) = "" Then
            MsgBox("Debe escribir la abreviatura de la moneda en el cuadro de texto arriba del botón Agregar.", vbExclamation + vbOKOnly, nombrePrograma)
            Me.TextBox1.Focus()
            Exit Sub
        End If

        ' Both sides are uppercased, UCASE on the column and ToUpper on the textoDB result, so
        ' "usd" matches an existing "USD"; any non-Nothing result counts as a duplicate.
        Dim textoSQL As String = "SELECT * FROM moneda WHERE UCASE(CLAVE) = " & textoDB(Trim(Me.TextBox1.Text)).ToUpper
        If Not ejecutarSQLregresar(textoSQL) Is Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre de la moneda, no es posible registrar uno nuevo", vbExclamation + vbOKOnly, nombrePrograma)
            Me.TextBox1.Focus()
            Exit Sub
        End If

        'Continuamos con el guardado
        textoSQL = "INSERT INTO moneda SET "
        ' The new CLAVE is stored uppercased and trimmed.
        textoSQL &= "CLAVE = " & textoDB(Trim(Me.TextBox1.Text.ToUpper)) & ";"

        ejecutarSQL(textoSQL)

        ' The box is cleared and refocused so the next entry can be typed at once.
        Me.TextBox1.Text = ""
        Me.TextBox1.Focus()
        MsgBox("Hecho.", vbInformation + vbOKOnly, nombrePrograma)
        refreshMonedas()
        Exit Sub
errorh:
        errorLocal("Se generó un error al tratar de registrar de la moneda, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Renames the selected row, rejecting an empty name and any name already used by another row.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo errorh
        If ListBox1.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo..", vbExclamation + vbOKOnly, nombrePrograma)
        Else
            Dim item As ListItemData = Me.ListBox1.SelectedItem
            If Trim(Me.TextBox2.Text) = "" Then
                MsgBox("Debe escribir la abreviatura de la moneda en el cuadro de texto arriba del botón Editar.", vbExclamation + vbOKOnly, nombrePrograma)
                Me.TextBox2.Focus()
                Exit Sub
            End If

            ' Every row is checked except the selected one.
            Dim textoSQL As String = "SELECT * FROM moneda WHERE UCASE(CLAVE) = " & textoDB(Trim(Me.TextBox2.Text)).ToUpper & " AND Id <> " & item.ItemData.ToString
            If Not ejecutarSQLregresar(textoSQL) Is Nothing Then
                MsgBox("Ya existe un registro con el mismo nombre de la moneda, no es posible registrar uno nuevo", vbExclamation + vbOKOnly, nombrePrograma)
                Me.TextBox2.Focus()
                Exit Sub
            End If

            'Continuamos con la actualización de los datos
            textoSQL = "UPDATE moneda SET "
            ' The edited value is stored trimmed but with the case as typed.
            textoSQL &= "CLAVE = " & textoDB(Trim(Me.TextBox2.Text)) & " WHERE Id = " & item.ItemData & ";"
            ejecutarSQL(textoSQL)
            MsgBox("Hecho.", vbInformation, nombrePrograma)
            Me.TextBox2.Text = ""
            refreshMonedas()
        End If
        Exit Sub
errorh:
        errorLocal("Se generó un error al tratar de editar la moneda, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter moves focus to the Add button, so a second Enter presses it.
        If e.KeyChar = CChar(ChrW(13)) Then Me.ActAdd.Focus()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Enter moves focus to the edit button in the same way.
        If e.KeyChar = CChar(ChrW(13)) Then Me.Button1.Focus()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex > -1 Then Me.TextBox2.Text = Me.ListBox1.Items(Me.ListBox1.SelectedIndex).ToString
    End Sub

    Private Sub catMoneda_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the ISO 4217 currency code page with the system's default handler.
        System.Diagnostics.Process.Start("http://es.wikipedia.org/wiki/ISO_4217")
    End Sub
End Class
