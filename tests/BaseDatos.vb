Imports MySql.Data.MySqlClient

' Every test that uses a database goes through General.ipcfdDB, which is one for the whole program.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: a company database of its own for a test, made from the schema the program ships
''' (src/schema.sql) on the local MariaDB (127.0.0.1:3306, user jaldarel/jaldarel).
''' </summary>
Public Module BaseDatos
    ''' <summary>The station Crear adds (General.agregarEstacion stores it upper-cased).</summary>
    Public Const Estacion As String = "CAJA1"

    ''' <summary>The connection entry of database nombre, as My.Settings.conexionDB and LocalizaDB carry it.</summary>
    Public Function Entrada(nombre As String, Optional clave As String = "jaldarel") As String
        Return "server=127.0.0.1;user id=jaldarel;password=" & clave & ";persist security info=false;database=" & nombre & ";port=3306;rfc=AAA010101AAA;empresa=" & nombre
    End Function

    ''' <summary>
    ''' Drops database nombre and makes it anew from the shipped schema. It becomes the only company
    ''' of the configuration (matEmpresas(1), My.Settings.conexionDB), is opened in General.ipcfdDB by
    ''' General.conectarDB(1) as the program opens it, and gets station Estacion, whose folders are Carpeta(nombre).
    ''' </summary>
    Public Sub Crear(nombre As String)
        ServicioLocal.Iniciar() ' no test reaches the service addresses written in the code
        Using cnn As New MySqlConnection("server=127.0.0.1;user id=jaldarel;password=jaldarel;port=3306")
            cnn.Open()
            Call New MySqlCommand("DROP DATABASE IF EXISTS `" & nombre & "`; CREATE DATABASE `" & nombre & "`", cnn).ExecuteNonQuery()
        End Using
        General.matEmpresas(1) = Entrada(nombre)
        General.maxEmpresas = 1
        General.guardarEmpresas()
        Assert.True(General.conectarDB(1))
        General.ejecutarSQL(Esquema())
        Assert.True(General.agregarEstacion(Estacion))
        For Each nombreValor As String In {"dir_entrada", "salida_PDF", "salida_XML"}
            General.establecervalorsistema(Estacion, nombreValor, Carpeta(nombre))
        Next
    End Sub

    ''' <summary>The station's root and output folders (not agregarEstacion's c:\): nombre under the temp folder, ending in a separator.</summary>
    Public Function Carpeta(nombre As String) As String
        Return Path.Combine(Path.GetTempPath(), nombre) & Path.DirectorySeparatorChar
    End Function

    ''' <summary>The shipped schema, as the program reads it.</summary>
    Public Function Esquema() As String
        Using lector As New StreamReader(GetType(JaldaRel.My.MySettings).Assembly.GetManifestResourceStream("schema.sql"))
            Return lector.ReadToEnd()
        End Using
    End Function
End Module
