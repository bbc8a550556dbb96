' Housekeeping and validation helpers for issuing documents, all working from the system RFC
' setting and shared module state. The first two functions read every row of the certificate or
' folio table and rewrite each row's estado depending on whether its rfc matches that setting.
' validaFoliosCFDi resets the shared cer* values and checks a series and folio against the
' licensed ranges in LicenciasSeries. texto_co flattens free text into one space-separated line.
' Each public function turns any runtime error into a False result.
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Web.Services.Protocols
Imports System.CodeDom.Compiler
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Math
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography
Imports System.ComponentModel.DataAnnotations
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ThoughtWorks.QRCode.Codec
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Module OP_CFDI

    Dim SQLtext As String
    Dim cad_org As String
    Dim dbInfo As MySqlDataReader
    Dim template_n As PdfTemplate
    Dim Tencabezado As Single
    Dim Tpiedepagina As Single
    Dim maxSellos As Single
    Dim maxCadenas As Single
    Dim Tterminacion As Single
    Dim col1x As Single
    Dim col2x As Single
    Dim col3x As Single
    Dim col4x As Single
    Dim col5x As Single
    Dim col6x As Single

    '**************************************************************
    '**** VALIDA QUE EXISTA UN CERTIFICADO CORRECTO PARA EL RFC ***
    '**************************************************************
    Public Function cfdi_valida_cers() As Boolean
        On Error GoTo Errores

        Dim cfdRFCs As String
        Dim cfdRst As DataTable
        Dim cfdReg As DataRow
        Dim cfdRFC As String

        ' Both sides of the comparison are uppercased, so RFC matching ignores case.
        cfdRFCs = obtenervalorsistema("dbRFC").ToUpper
        cfdRst = crearTablaDatos("SELECT * FROM dbcertificados")

        For Each cfdReg In cfdRst.Rows
            ' Rows with estado 4 are never rewritten. Any other row becomes 1 when its rfc matches
            ' the system RFC and 3 otherwise, so a row with estado 2 and a different rfc ends up
            ' as 3.
            If CType(cfdReg("estado"), Integer) <> 4 Then
                Dim nvoEstadolb As Integer = 3
                cfdRFC = cfdReg("rfc").ToString.ToUpper

                If cfdRFCs = cfdRFC Then nvoEstadolb = 1

                ' One UPDATE runs per row. If an error occurs partway through, the rows already
                ' updated keep their new estado.
                ejecutarSQL("UPDATE dbcertificados SET estado = " & nvoEstadolb & " WHERE Id = " & cfdReg("Id").ToString)
            End If
        Next

        cfdRst.Dispose()
        cfdRst = Nothing
        Return True

' On any error the table is disposed if it was created and the function returns False.
Errores:
        On Error Resume Next
        If cfdRst IsNot Nothing Then
            cfdRst.Dispose()
            cfdRst = Nothing
        End If
        Return False
    End Function
    '**************************************************************
    '**** VALIDA QUE EXISTAN FOLIOS CORRECTOS PARA EL RFC *********
    '**************************************************************
    Public Function cfdi_valida_fols() As Boolean
        On Error GoTo Errores

        Dim cfdRFCs As String
        Dim cfdRst As DataTable
        Dim cfdReg As DataRow
        Dim cfdRFC As String

        cfdRFCs = obtenervalorsistema("dbRFC").ToUpper
        cfdRst = crearTablaDatos("SELECT * FROM dbfolios")

        ' Unlike the certificate check, every folio row is rewritten, including rows with estado
        ' 4.
        For Each cfdReg In cfdRst.Rows
            Dim nvoEstadolb As Integer = 3
            cfdRFC = cfdReg("rfc").ToString.ToUpper

            If cfdRFCs = cfdRFC Then nvoEstadolb = 1

            ejecutarSQL("UPDATE dbfolios SET estado = " & nvoEstadolb & " WHERE Id = " & cfdReg("Id").ToString)
        Next

        cfdRst.Dispose()
        cfdRst = Nothing
        Return True

Errores:
        On Error Resume Next
        If cfdRst IsNot Nothing Then
            cfdRst.Dispose()
            cfdRst = Nothing
        End If
        Return False
    End Function
    Public Function validaFoliosCFDi(ByVal serie As String, ByVal folio As Integer, ByVal prueba As Boolean, ByVal fecha As Date) As Boolean
        On Error GoTo errores

        Dim i As Integer

        Dim ExisteSerie As Boolean

        ' These shared values are reset here and are not set again anywhere in this function,
        ' whatever the result.
        cerNumero = "0"
        cerAño = 0
        cerNumAprobacion = 0
        cerCertificado = ""

        ' VERIFICA QUE HAYA FOLIOS PARA EMISION
        i = 1
        ExisteSerie = False
        ' Rows are scanned from index 1 until the first row with an empty series. A series of "*"
        ' matches any serie, and columns 2 and 3 are inclusive bounds. For example, the row ("A",
        ' "1", "100") accepts serie A with folio 50 but rejects folio 101.
        Do While LicenciasSeries(i, 1) <> ""
            If LicenciasSeries(i, 1) = serie Or LicenciasSeries(i, 1) = "*" Then
                If CLng(LicenciasSeries(i, 2)) <= folio And folio <= CLng(LicenciasSeries(i, 3)) Then
                    ExisteSerie = True
                End If
            End If
            i = i + 1
        Loop
        If Not ExisteSerie Then Return False

        Return True
' Errors such as a non-numeric bound in CLng, or running past the array with no empty row, give
' False.
errores:
        Return False
    End Function


    '*******************************************************************************************
    '*******************************************************************************************
    '****** TEXTO CORRECTO PARA LA CADENA ORIGINAL Y EL ARCHIVO XML  ***************************
    '*******************************************************************************************
    '*******************************************************************************************
    Private Function texto_co(ByVal cadena As String) As String
        Dim i As Integer

        ' ELIMINA LOS PIPES Y CARACTERES NO VALIDOS PARA IMPRESION
        cadena = cadena.Replace("|", " ")
        cadena = cadena.Replace(Chr(9), " ")
        cadena = cadena.Replace(Chr(11), " ")
        ' CRLF is replaced before lone CR and LF, so each line break becomes a single space.
        cadena = cadena.Replace(Chr(13) & Chr(10), " ")
        cadena = cadena.Replace(Chr(13), " ")
        cadena = cadena.Replace(Chr(10), " ")
        cadena = cadena.Replace(Chr(12), " ")

        cadena = Trim(cadena)

        ' SUSTITUYE PARES DE ESPACIOS POR UNO SOLO
        i = 50000
        ' Starting i at 50000 forces at least one pass, and the loop repeats until the length
        ' stops changing. For "a    b" the length goes 6, then 4, then 3, and the loop exits on
        ' the unchanged 3. An empty string skips the loop.
        Do While Not (i = cadena.Length) And cadena.Length > 0
            i = cadena.Length
            cadena = cadena.Replace("  ", " ")
        Loop

        Return cadena
    End Function
End Module
