' Validates the invoice form before a document is generated, with one function for the standard
' invoice and one for CFDi. Each function runs its checks in order, shows a message box for the
' first one that fails and returns False. It returns True only when every check passes. As a side
' effect, both copy the series and folio from the form into the shared serie and folio fields. Any
' exception, such as non-numeric text in a numeric box, ends in a generic message and False.
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Math
Imports System.Xml.XPath
Imports System.Web.Services.Protocols
Imports MySql.Data.MySqlClient
Imports Microsoft.Reporting.WinForms
Imports Microsoft.Office.Interop

Partial Public Class Factura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The on-screen checks come first, so the database and license lookups are reached only when
    ''' the captured data is complete.
    ''' </summary>
    Private Function validarFactura() As Boolean
        Try
            ' CDec throws on empty or non-numeric text, and the Catch turns that into False. A
            ' rate of zero or below is rejected here.
            If CDec(Me.TextBox8.Text) <= 0 Then
                MsgBox("Debe capturar un número válido para el Tipo de Cambio", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

            ' If no payment method is selected, SelectedItem is Nothing and ToString throws, so
            ' that case also ends in the Catch.
            If Trim(Me.ComboBox3.SelectedItem.ToString) = "" Then
                MsgBox("Debe capturar el método de pago del comprobante, si no lo sabe, escriba: NO IDENTIFICADO", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            ' The account is optional: empty passes and "1234" passes, but "123" (length 3) is
            ' rejected.
            If Trim(Me.TextBox5.Text).Length > 0 And Trim(Me.TextBox5.Text).Length < 4 Then
                MsgBox("Si captura la cuenta de pago, debe capturar al menos los últimos 4 dígitos de la cuenta.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            ' An Id of -1 means no client has been captured yet.
            If Me.cliente.Id = -1 Then
                MsgBox("Debe capturar los datos del cliente antes de generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            ' Label9 holds the displayed total, and either an empty item list or a total of zero
            ' or below blocks generation.
            If (Me.ListView1.Items.Count = 0) Or (CDec(Me.Label9.Text) <= 0) Then
                MsgBox("Debe capturar las partidas de la factura y que el importe total sea mayor que cero antes de generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            ' These fields are set before the duplicate and license checks, so they keep the new
            ' values even when a later check fails.
            Me.serie = Me.TextBox1.Text
            Me.folio = Convert.ToInt32(Me.NumericUpDown1.Value)
            ' Backslashes and single quotes are doubled so the series stays inside the quoted SQL
            ' literal. Any returned row means this series/folio pair is already used.
            If ejecutarSQLregresar("SELECT folio FROM facturas WHERE serie = '" & Me.serie.Replace("\", "\\").Replace("'", "''") & "' AND folio = " & Me.folio.ToString) IsNot Nothing Then
                MsgBox("Ya existe una factura con la serie y el folio de la factura que está intentando generar, cambie la serie o el folio a uno disponible para generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

            ' The license check depends on the action: 1 uses validaFolios, 4 uses validaFolios2,
            ' and any other value skips it.
            If accion = 1 AndAlso OP_CFD.validaFolios(Me.serie, Me.folio, Me.modoPrueba, Now) = False Then
                MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & Me.serie & "/" & Me.folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            If accion = 4 AndAlso OP_CFD.validaFolios2(Me.serie, Me.folio, Me.modoPrueba, Now) = False Then
                MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & Me.serie & "/" & Me.folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

            Return True

        Catch ex As Exception
            ' The exception is discarded, so the message does not say which check failed.
            MsgBox("Existe un problema con la validación de los datos", MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs the same sequence as validarFactura with document wording. It checks the same facturas
    ''' table for duplicates, and only action 1 gets a license check, through validaFoliosCFDi.
    ''' </summary>
    Private Function validarFacturaCFDi() As Boolean
        Try
            If CDec(Me.TextBox8.Text) <= 0 Then
                MsgBox("Debe capturar un número válido para el Tipo de Cambio", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

            If Trim(Me.ComboBox3.SelectedItem.ToString) = "" Then
                MsgBox("Debe capturar el método de pago del comprobante, si no lo sabe, escriba: NO IDENTIFICADO", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            If Trim(Me.TextBox5.Text).Length > 0 And Trim(Me.TextBox5.Text).Length < 4 Then
                MsgBox("Si captura la cuenta de pago, debe capturar al menos los últimos 4 dígitos de la cuenta.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            If Me.cliente.Id = -1 Then
                MsgBox("Debe capturar los datos del cliente antes de generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            If (Me.ListView1.Items.Count = 0) Or (CDec(Me.Label9.Text) <= 0) Then
                MsgBox("Debe capturar las partidas de la factura y que el importe total sea mayor que cero antes de generar el documento.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            Me.serie = Me.TextBox1.Text
            Me.folio = Convert.ToInt32(Me.NumericUpDown1.Value)
            If ejecutarSQLregresar("SELECT folio FROM facturas WHERE serie = '" & Me.serie.Replace("\", "\\").Replace("'", "''") & "' AND folio = " & Me.folio.ToString) IsNot Nothing Then
                MsgBox("Ya existe un documento con la serie y el folio de la factura que está intentando generar, cambie la serie o el folio a uno disponible para generar el documento.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If
            'comprobar la validacion
            If accion = 1 AndAlso OP_CFDI.validaFoliosCFDi(Me.serie, Me.folio, Me.modoPrueba, Now) = False Then
                MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & Me.serie & "/" & Me.folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

            ' Reached only after every check above has passed for the current form state.
            Return True

        Catch ex As Exception
            MsgBox("Existe un problema con la validación de los datos", MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End Try
    End Function

End Class
