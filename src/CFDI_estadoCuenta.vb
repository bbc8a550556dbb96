''' <summary>
''' Edits a document's account statement: the extra charges are the rows of ListView1, the advance
''' is TextBox4, and calcular rebuilds edo from both after every change and shows its totals.
''' mostrar copies the received charges and advance into the controls and carries only the cfdi
''' amount into a fresh edo. The received object is swapped for edo through the ByRef parameter when
''' the dialog returns OK. All totals shown come from edo.calcular.
''' </summary>
Public Class CFDI_estadoCuenta

    'Estado de cuenta del documento: cargos extra (concepto, importe y notas) y anticipo. El
    'estado de cuenta recibido se reemplaza sólo al aceptar.

    Dim edo As New edocta

    Public Sub mostrar(ByRef e As edocta)
        ' A new edo on each opening, so charges from an earlier opening cannot remain; everything
        ' but cfdi is rebuilt by calcular from the list.
        edo = New edocta
        edo.cfdi = e.cfdi
        ListView1.Items.Clear()
        For i As Integer = 0 To e.maxItems - 1
            ' The amount is kept as text in the "#,##0.00" form, which calcular reads back with
            ' CDec.
            ListView1.Items.Add(e.mat(i).concepto).SubItems.AddRange(New String() {Format(e.mat(i).importe, "#,##0.00"), e.mat(i).notas})
        Next
        TextBox4.Text = Format(e.anticipo, "0.00")
        calcular()
        If ShowDialog() = Windows.Forms.DialogResult.OK Then e = edo
    End Sub

    Private Sub calcular()
        ' Each pass refills slots 0 to Count-1 with new nota objects, so a removed row drops out
        ' of edo.
        edo.maxItems = ListView1.Items.Count
        For i As Integer = 0 To edo.maxItems - 1
            edo.mat(i) = New nota
            edo.mat(i).concepto = ListView1.Items(i).Text
            edo.mat(i).importe = CDec(ListView1.Items(i).SubItems(1).Text)
            edo.mat(i).notas = ListView1.Items(i).SubItems(2).Text
        Next
        ' A blank or non-numeric advance counts as 0, so typing in TextBox4 never stops the
        ' recalculation.
        If Not Decimal.TryParse(TextBox4.Text, edo.anticipo) Then edo.anticipo = 0
        edo.calcular()
        Label5.Text = Format(edo.cfdi, "#,##0.00")
        Label7.Text = Format(edo.pagos, "#,##0.00")
        Label9.Text = Format(edo.total, "#,##0.00")
        Label12.Text = Format(edo.saldo, "#,##0.00")
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        calcular()
    End Sub

    'Agregar un cargo; la factura guarda como máximo 50.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim importe As Decimal
        ' Notes are required as well as the concept, and the amount must parse as a Decimal before
        ' the row is added.
        If Trim(TextBox1.Text) = "" Or Trim(TextBox3.Text) = "" Or Not Decimal.TryParse(TextBox2.Text, importe) Or ListView1.Items.Count >= 50 Then
            MsgBox("Capture el concepto, un importe válido y las notas del cargo (máximo 50 cargos).", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If
        ' For example, an amount typed as 1234.5 is listed as 1,234.50.
        ListView1.Items.Add(Trim(TextBox1.Text)).SubItems.AddRange(New String() {Format(importe, "#,##0.00"), Trim(TextBox3.Text)})
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        calcular()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Only the first selected row is removed.
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ListView1.SelectedItems(0).Remove()
        calcular()
    End Sub

End Class
