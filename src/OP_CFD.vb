' Module-wide state: one shared XmlDocument, fixed-size string tables each paired with an integer
' count starting at 0, and single-precision layout positions.
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Web
Partial Module OP_CFD
    Public xmldoc As New System.Xml.XmlDocument
    ''' <summary>
    ''' The upper bound of 100 gives indices 0 through 100, so 101 slots; nothing here ties
    ''' max_conceptos to that size.
    ''' </summary>
    Public mat_conceptos(100) As String
    Public max_conceptos As Integer = 0

    ''' <summary>
    ''' Bounds (100, 2) give 101 rows of three columns each.
    ''' </summary>
    Public mat_informacionaduanera(100, 2) As String
    Public max_informacionaduanera As Integer = 0

    Public mat_parte(100, 2) As String
    Public max_parte As Integer = 0

    Public mat_informacionaduaneraparte(100, 2) As String
    Public max_informacionaduaneraparte As Integer = 0

    Public mat_retencion(100) As String
    Public max_retencion As Integer = 0

    Public mat_traslados(100) As String
    Public max_traslados As Integer = 0
    Private dbInfo As MySqlDataReader
    Dim Sd_Y, CO_Y As Single
    Dim col6X, col7X, col8X, col9X As Single
    Dim maxY As Single = 31.0F
    Dim col1X As Single = 44.5F
    Dim col2X As Single = 58.5F
    Dim col3X As Single = 324.5F
    Dim col4X As Single = 61.5F
    ''' <summary>
    ''' Gets the width left after the other four columns: 554.0 − 44.5 − 58.5 − 324.5 − 61.5 = 65.0.
    ''' </summary>
    Dim col5X As Single = 554.0F - col1X - col2X - col3X - col4X

    Dim consignatario As Boolean
    Dim Xconsignatario As Integer

    Dim empiezaPartidas As Integer
    Dim cad_org As String
    Public SQLfacturas As String

    Public archivo_xml As String

    Public subproceso As Integer = 0
End Module
