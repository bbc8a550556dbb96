' Manages the invoice form's local-tax and currency controls. refreshCombo loads the local-tax
' catalog into ComboBox1 and into the shared matImpLocal table, and the two share a row numbering,
' so row i of matImpLocal belongs to list entry i. Button5 uses that numbering to copy a catalog
' entry into ListView2. Adding or removing a row there, or editing TextBox3, ends with a call to
' calcular so the totals follow. Two other handlers, the account statement and the amount in
' words, read the grand total from Label9 or from Label14 under the same rule.
Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports Microsoft.Web.Services2
Imports System.Web.Services.Protocols

Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Partial Public Class Factura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below can bind Button5.Click and the catalog
    ''' combo.
    ''' </summary>
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

    'impuestos locales
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked

        ' The link's own caption holds the panel's state, so the shown text decides which branch
        ' runs and each branch swaps it. The form is 768 high with the panel and 602 without it.
        If LinkLabel5.Text = "MOSTRAR impuestos locales" Then
            LinkLabel5.Text = "OCULTAR impuestos locales"
            Me.Height = 768
            CenterToScreen()

            Label5.Text = "SUB TOTAL: $"
            Label10.Text = "SUB TOTAL: $"
            ' Showing the panel makes Label10 a subtotal, because the withholdings and the local
            ' taxes (in the panel) count towards the total below it.
            Label20.Text = "Retención ISR: $"
            Label18.Text = "Retención I.V.A.: $"

            ' These labels show the withholdings and the local-tax amounts, and they only appear
            ' while the panel is open.
            Label20.Visible = True
            Label18.Visible = True
            Label15.Visible = True
            Label19.Visible = True
            Label17.Visible = True
            Label14.Visible = True

        Else
            LinkLabel5.Text = "MOSTRAR impuestos locales"
            Me.Height = 602
            CenterToScreen()

            Label5.Text = "SUB TOTAL: $"
            Label10.Text = "TOTAL: $"

            Label20.Visible = False
            Label18.Visible = False
            Label15.Visible = False
            Label19.Visible = False
            Label17.Visible = False
            Label14.Visible = False

        End If
    End Sub

    Private Sub refreshCombo()

        Dim tabla As DataTable = Nothing
        Dim registro As DataRow
        Dim i As Integer
        Try
            ' The counter is increased before each use, so the first catalog row gets number 1.
            ' With two rows, the entries carry 1 and 2 and fill matImpLocal(1, 1..3) and
            ' matImpLocal(2, 1..3) with tipo, nombre and tasa. Row 0 is never written here.
            i = 0
            tabla = General.crearTablaDatos("SELECT * FROM catimplocal ORDER BY tipo, nombre")
            ComboBox1.Items.Clear()

            For Each registro In tabla.Rows
                i += 1
                ComboBox1.Items.Add(New ListItemData(registro.Item("tipo").ToString & " - " & registro.Item("nombre").ToString, i))
                matImpLocal(i, 1) = registro.Item("tipo").ToString
                matImpLocal(i, 2) = registro.Item("nombre").ToString
                matImpLocal(i, 3) = registro.Item("tasa").ToString
            Next
            ' The first entry is preselected only when the catalog returned rows, so Button5
            ' starts with a selection.
            If ComboBox1.Items.Count > 0 Then
                ComboBox1.SelectedIndex = 0
            End If

            tabla.Dispose()
            tabla = Nothing
        Catch ex As Exception
            ' When the read fails, the list is left with a single message entry numbered 0.
            ComboBox1.Items.Clear()
            ComboBox1.Items.Add(New ListItemData("ERROR en lectura de registros", 0))
            ComboBox1.SelectedIndex = 0
            Try
                If tabla IsNot Nothing Then
                    tabla.Dispose()
                    tabla = Nothing
                End If
            Catch ex2 As Exception

            End Try
        End Try
    End Sub
    Private Sub refreshMoneda()

        Dim tabla As DataTable = Nothing
        Dim registro As DataRow
        Dim i As Integer
        Try
            i = 0
            tabla = General.crearTablaDatos("SELECT * FROM moneda ORDER BY Id")
            ComboBox2.Items.Clear()

            For Each registro In tabla.Rows
                i += 1
                ComboBox2.Items.Add(New ListItemData(registro.Item("CLAVE").ToString, i))
            Next
            ' An empty moneda table still leaves the combo with an MXN entry, so selecting index 0
            ' below cannot fail.
            If ComboBox2.Items.Count < 1 Then
                ComboBox2.Items.Add(New ListItemData("MXN", 1))
            End If
            ' Changing the selection from none to index 0 raises SelectedIndexChanged, which sets
            ' textoMoneda and rewrites the amount in words.
            ComboBox2.SelectedIndex = 0

            i = 0
            tabla = General.crearTablaDatos("SELECT * FROM metododepago ORDER BY Id")
            ComboBox3.Items.Clear()

            For Each registro In tabla.Rows
                i += 1
                ComboBox3.Items.Add(New ListItemData(registro.Item("CLAVE").ToString, i))
            Next
            If ComboBox3.Items.Count < 1 Then
                ComboBox3.Items.Add(New ListItemData("No Identificado", 1))
            End If
            ComboBox3.SelectedIndex = 0
            tabla.Dispose()
            tabla = Nothing
        Catch ex As Exception
            ' When either query fails, both combos fall back to one default entry each, numbered
            ' 0.
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add(New ListItemData("MXN", 0))
            ComboBox2.SelectedIndex = 0
            ComboBox3.Items.Clear()
            ComboBox3.Items.Add(New ListItemData("No Identificado", 0))
            ComboBox3.SelectedIndex = 0
            Try
                If tabla IsNot Nothing Then
                    tabla.Dispose()
                    tabla = Nothing
                End If
            Catch ex2 As Exception
            End Try
        End Try
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' The selected combo entry serves as the row index into matImpLocal, which refreshCombo
        ' filled in list order. Column 1 holds tipo, column 2 nombre and column 3 tasa.
        nuevoItem = ListView2.Items.Add(matImpLocal(CType(ComboBox1.SelectedItem, ListItemData), 1))
        ' This must be False, or the colours and font passed for the subitems below would be
        ' ignored in favour of the item's own style.
        nuevoItem.UseItemStyleForSubItems = False
        nuevoItem.SubItems.Add(matImpLocal(CType(ComboBox1.SelectedItem, ListItemData), 2))
        ' The rate is shown with two to five decimals, so 16 becomes "16.00" and 0.025 stays
        ' "0.025".
        nuevoItem.SubItems.Add(Format(CDec(matImpLocal(CType(ComboBox1.SelectedItem, ListItemData), 3)), "#,##0.00###"), Color.Blue, Color.WhiteSmoke, fuente)

        ' The amount column starts at "0". calcular runs next, so the totals include the new row.
        nuevoItem.SubItems.Add("0", Color.Blue, Color.WhiteSmoke, fuente)
        calcular()
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Pressing Enter moves focus to Button5, which raises LostFocus and therefore the
        ' formatting below.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            Button5.Focus()
        End If
    End Sub

    Private Sub TextBox3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.LostFocus
        Try
            ' The entry is reformatted to two decimals, so "1500" becomes "1,500.00". Text that is
            ' not a number throws and becomes "0.00", and a negative value such as "-3" is reset
            ' to "0.00".
            TextBox3.Text = Format(CDec(TextBox3.Text), "#,##0.00")
            If CDec(TextBox3.Text) < 0 Then
                TextBox3.Text = "0.00"
            End If
        Catch ex As Exception
            TextBox3.Text = "0.00"
        End Try
        calcular()
    End Sub

    'eliminar un impuesto local
    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        ' Any runtime error in this handler jumps to merr and is reported through
        ' General.errorLocal.
        On Error GoTo merr
        If ListView2.SelectedItems.Count = 0 Then
            Return
        End If
        If MsgBox("¿Realmente quiere eliminar el registro del impuesto local " _
                  & ListView2.SelectedItems(0).SubItems(0).Text _
                  & " - " & ListView2.SelectedItems(0).SubItems(1).Text _
                  & " - " & ListView2.SelectedItems(0).SubItems(2).Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo, General.nombrePrograma) = MsgBoxResult.Yes Then
            ' Only the first selected row is removed, and only after the user confirms.
            ListView2.SelectedItems(0).Remove()
            calcular()
        End If
        ' This Return keeps the success path from falling into the error report below.
        Return
merr:
        General.errorLocal("Error al eliminar el registro del impuesto local.", Err().GetException)
    End Sub

    '-- edo de cuenta
    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked

        ' Companies of type CFD_FAC or CFDI_FAC with no local taxes take the total from Label9,
        ' and every other case takes it from Label14. ComboBox2's handler applies the same rule.
        If (General.empresa.tipo = "CFD_FAC" Or General.empresa.tipo = "CFDI_FAC") And ListView2.Items.Count = 0 Then
            estadoCta.cfdi = CDec(Label9.Text)
        Else
            estadoCta.cfdi = CDec(Label14.Text)
        End If
        ' The statement is recalculated before it is shown, so the dialog reflects the current
        ' total.
        estadoCta.calcular()
        CFDI_estadoCuenta.mostrar(estadoCta)
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        textoMoneda = "PESOS"
        If ComboBox2.SelectedItem IsNot Nothing Then
            ' Only the currency key "USD" gives "DOLARES". Every other key, and no selection at
            ' all, gives "PESOS".
            If Trim(ComboBox2.SelectedItem.ToString) = "USD" Then
                textoMoneda = "DOLARES"
            Else
                textoMoneda = "PESOS"
            End If
        End If
        If (General.empresa.tipo = "CFD_FAC" Or General.empresa.tipo = "CFDI_FAC") And ListView2.Items.Count = 0 Then
            Label11.Text = General.numerosAletras(CDec(Label9.Text), textoMoneda)
        Else
            ' Label14 may still be empty here, and converting empty text with CDec would throw.
            If Label14.Text <> "" Then
                Label11.Text = General.numerosAletras(CDec(Label14.Text), textoMoneda)
            End If
        End If

    End Sub

    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        datosAdicionales.mostrar(add_d1, add_d2)
    End Sub

    ' Validación del certificado del servidor (Sub New la instala para todo el proceso): se acepta
    ' cualquier certificado.
    Private Function b(ByVal sender As Object, ByVal cert As X509Certificate, ByVal chain As X509Chain, ByVal errors As SslPolicyErrors) As Boolean
        Return True
    End Function

End Class
