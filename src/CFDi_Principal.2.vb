Imports MySql.Data.MySqlClient

Partial Public Class CFDi_Principal
    Inherits System.Windows.Forms.Form

#Region "Subs"

    ''' <summary>
    ''' Adds the three extra product columns, then marks the database as 3.3. It returns False after
    ''' showing the error, and the caller then ends the program.
    ''' </summary>
    Private Function migrarv3_2() As Boolean
        Dim sql As String = ""
        Try

            ' The NOT NULL columns carry defaults, so existing product rows get 0 here and '-' in
            ' codeBar when the column is added.
            ' Each column is added only when a probe on it fails, so a rerun skips columns already present.
            Try
                General.ejecutarSQL("SELECT datosExt FROM producto LIMIT 1")
            Catch exCol As Exception
                sql = "ALTER TABLE `producto` ADD COLUMN `datosExt` tinyint(3) NOT NULL DEFAULT 0 COMMENT '0 = sin valores Extra 1 = con valores extra de ancho y alto'; "
                General.ejecutarSQL(sql)
            End Try
            Try
                General.ejecutarSQL("SELECT codeBar FROM producto LIMIT 1")
            Catch exCol As Exception
                sql = "ALTER TABLE `producto` ADD COLUMN `codeBar` varchar(50) NOT NULL DEFAULT '-' COMMENT 'Codigo de barras del producto'; "
                General.ejecutarSQL(sql)
            End Try
            Try
                General.ejecutarSQL("SELECT descExt FROM producto LIMIT 1")
            Catch exCol As Exception
                sql = "ALTER TABLE `producto` ADD COLUMN `descExt` text NULL COMMENT 'Texto extendido de las características del producto'; "
                General.ejecutarSQL(sql)
            End Try
            ' The version row is written last, so it only moves to 3.3 after all three ALTER
            ' statements have run. UCASE lets the setting name match in any letter case.
            sql = "UPDATE valorsistema SET datosValor = '3.3' WHERE UCASE(nombreValor) = 'VERSIONBASEDATOS'"
            General.ejecutarSQL(sql)

            Return True
        Catch ex As Exception
            ' Each statement runs on its own, so columns added before a failure stay in the table
            ' while the version stays at 3.2.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, General.nombrePrograma)
            Return False
        End Try
     End Function

    ''' <summary>
    ''' Records version '3.2': the account-statement tables (saldo, extras) and the mail lists of
    ''' the manual invoice (facturas.email*). Same rules as migrarv3.
    ''' </summary>
    Private Function migrarv3_1() As Boolean
        Dim sql As String = ""
        Try
            sql = "CREATE TABLE `saldo` (`Id` int(11) NOT NULL AUTO_INCREMENT,`facturaId` int(11) NOT NULL DEFAULT '0' COMMENT 'ID de factura correspondiente',`cfdi` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Importe del CFDi',`extras` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Total de cargos extra',`total` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Total del estado de cuenta',`anticipo` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Anticipo recibido',`saldo` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Saldo pendiente',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci COMMENT='Saldos del estado de cuenta';"
            General.ejecutarSQL(sql)
            sql = "CREATE TABLE `extras` (`Id` int(11) NOT NULL AUTO_INCREMENT,`facturaId` int(11) NOT NULL DEFAULT '0' COMMENT 'ID de factura correspondiente',`descripcion` varchar(255) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Descripción del cargo',`importe` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Importe del cargo',`nota` text COLLATE utf8_spanish_ci COMMENT 'Notas del cargo',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci COMMENT='Cargos extra del estado de cuenta';"
            General.ejecutarSQL(sql)
            sql = "ALTER TABLE `facturas` ADD COLUMN `email` text COLLATE utf8_spanish_ci COMMENT 'Correos para PDF y XML'; ALTER TABLE `facturas` ADD COLUMN `email_pdf` text COLLATE utf8_spanish_ci COMMENT 'Correos solo PDF'; ALTER TABLE `facturas` ADD COLUMN `email_xml` text COLLATE utf8_spanish_ci COMMENT 'Correos solo XML'; ALTER TABLE `facturas` ADD COLUMN `email_ambos` text COLLATE utf8_spanish_ci COMMENT 'Correos adicionales para PDF y XML'; ALTER TABLE `facturas` ADD COLUMN `email_ocultos` text COLLATE utf8_spanish_ci COMMENT 'Correos con copia oculta';"
            General.ejecutarSQL(sql)
            sql = "UPDATE valorsistema SET datosValor = '3.2' WHERE UCASE(nombreValor) = 'VERSIONBASEDATOS'"
            General.ejecutarSQL(sql)

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, General.nombrePrograma)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Connects to the selected company and upgrades its schema if needed. It then loads the
    ''' licence and the station's settings, picks the processing mode and saves the selection. It
    ''' requires ComboBox1 and ComboBox2 to have a selected item.
    ''' </summary>
    Private Sub conectarEmpresa()
        'Se actauliza la tabla de clientes para el tema de CFDi
        If General.conectarDB(CInt(CType(ComboBox1.SelectedItem, ListItemData))) = False Then
            ' A failed connection stops here, before any setting is read or the saved selection
            ' changes.
            Exit Sub
        End If

        'Revisamos si las tablas en uso estan actualizadas, para revisar esto usamos la tabla de clientes
        Try
            ' The query is a probe. Any exception, not only a missing column, sends control to the
            ' ALTER below.
            General.ejecutarSQL("SELECT tipoRazonSocial FROM clientes WHERE Id = 1")
        Catch ex As Exception
            Try

                'si es la version 3.2 de evroto
                Dim sql As String
                ' Existing clients get 'FISICA' through the column default.
                sql = "ALTER TABLE `clientes` ADD COLUMN `tipoRazonSocial` varchar(10) NOT NULL DEFAULT 'FISICA' COMMENT 'Tipo de raozn social = FISICA, MORAL';"
                General.ejecutarSQL(sql)
            Catch ex2 As Exception
                'no es posible modificar la tabla de clientes con la nueva propiedad
                General.errorLocal("No es posible modificar la tabla de clientes, posiblemente no tenga permisos para hacerlo.", ex2)
            End Try
        End Try

        'Validamos antes de entrar a la base de datos si no ocurrio un error
        Dim version As String = General.obtenervalorsistema("versionBaseDatos")
        ' Only the exact strings "2", "3", "3.1" and "3.2" trigger a migration. "3.3" or any other
        ' value goes straight on to loading. Each branch migrates one step and then ends the
        ' program, so a version 2 database needs four runs to reach 3.3.
        If version = "2" Then

            If MsgBox("Si está actualizando la versión del sistema, es necesario actualizar su base de datos de **" & ComboBox1.SelectedItem.ToString & "**, se recomienda hacer un respaldo de la base de datos antes de continuar. Versión actual de su base de datos: 2.0: Versión a actualizar: 3.0 ¿Desea actualizar la base de datos ahora?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, General.nombrePrograma) = MsgBoxResult.No Then
                ' End stops the process at once, so no form closing events run. Declining the
                ' upgrade never lets the program continue on the old schema.
                MsgBox("El programa se cerrará, respalde su base de datos y vuelva a inicar el programa para la actualización.", MsgBoxStyle.Information, General.nombrePrograma)
                End
            End If

            'Ejecutamos la migración automatica
            If migrarv2() Then
                MsgBox("Las bases de datos fueron actualizadas con éxito, el sistema se cerrará, vuelva a entrar al sistema para utilizar la nueva versión.", MsgBoxStyle.Information, General.nombrePrograma)
                End
            Else
                MsgBox("Se presentó un error al actualizar las bases de datos, comuníquese con el area de soporte para resolver el problema.", MsgBoxStyle.Exclamation, General.nombrePrograma)
                End
            End If
        ElseIf version = "3" Then

            If MsgBox("Si está actualizando la versión del sistema, es necesario actualizar su base de datos de **" & ComboBox1.SelectedItem.ToString & "**, se recomienda hacer un respaldo de la base de datos antes de continuar. Versión actual de su base de datos: 3.0: Versión a actualizar: 3.1 ¿Desea actualizar la base de datos ahora?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, General.nombrePrograma) = MsgBoxResult.No Then
                MsgBox("El programa se cerrará, respalde su base de datos y vuelva a inicar el programa para la actualización.", MsgBoxStyle.Information, General.nombrePrograma)
                End
            End If

            'Ejecutamos la migración automatica
            If migrarv3() Then
                MsgBox("Las bases de datos fueron actualizadas con éxito, el sistema se cerrará, vuelva a entrar al sistema para utilizar la nueva versión.", MsgBoxStyle.Information, General.nombrePrograma)
                End
            Else
                MsgBox("Se presentó un error al actualizar las bases de datos, comuníquese con el area de soporte para resolver el problema.", MsgBoxStyle.Exclamation, General.nombrePrograma)
                End
            End If
        ElseIf version = "3.1" Then

            If MsgBox("Si está actualizando la versión del sistema, es necesario actualizar su base de datos de **" & ComboBox1.SelectedItem.ToString & "**, se recomienda hacer un respaldo de la base de datos antes de continuar. Versión actual de su base de datos: 3.1: Versión a actualizar: 3.2 ¿Desea actualizar la base de datos ahora?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, General.nombrePrograma) = MsgBoxResult.No Then
                MsgBox("El programa se cerrará, respalde su base de datos y vuelva a inicar el programa para la actualización.", MsgBoxStyle.Information, General.nombrePrograma)
                End
            End If

            'Ejecutamos la migración automatica
            If migrarv3_1() Then
                MsgBox("Las bases de datos fueron actualizadas con éxito, el sistema se cerrará, vuelva a entrar al sistema para utilizar la nueva versión.", MsgBoxStyle.Information, General.nombrePrograma)
                End
            Else
                MsgBox("Se presentó un error al actualizar las bases de datos, comuníquese con el area de soporte para resolver el problema.", MsgBoxStyle.Exclamation, General.nombrePrograma)
                End
            End If
        ElseIf version = "3.2" Then

            If MsgBox("Si está actualizando la versión del sistema, es necesario actualizar su base de datos de **" & ComboBox1.SelectedItem.ToString & "**, se recomienda hacer un respaldo de la base de datos antes de continuar. Versión actual de su base de datos: 3.2: Versión a actualizar: 3.3 ¿Desea actualizar la base de datos ahora?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, General.nombrePrograma) = MsgBoxResult.No Then
                MsgBox("El programa se cerrará, respalde su base de datos y vuelva a inicar el programa para la actualización.", MsgBoxStyle.Information, General.nombrePrograma)
                End
            End If

            'Ejecutamos la migración automatica
            If migrarv3_2() Then
                MsgBox("Las bases de datos fueron actualizadas con éxito, el sistema se cerrará, vuelva a entrar al sistema para utilizar la nueva versión.", MsgBoxStyle.Information, General.nombrePrograma)
                End
            Else
                MsgBox("Se presentó un error al actualizar las bases de datos, comuníquese con el area de soporte para resolver el problema.", MsgBoxStyle.Exclamation, General.nombrePrograma)
                End
            End If
        End If

        'Proceso patra actualizar la licencia del sistema para su empresa repective para las empresas fuera de l plan de Arrendamiento.
        'Revisar si es CFD o CFDi con base a la serie de su licencia
        General.nom_estacion = ComboBox2.SelectedItem.ToString
        ' nom_estacion is set before the company loads, and the licence is read after it.
        General.empresa.cargar(ComboBox2.SelectedItem.ToString)
        General.licenciaActual = General.ExaminarLicencia(General.LicenciasSeries)

        '08/Ene/2011
        If General.empresa.mensajes <> "" Then
            MsgBox(General.empresa.mensajes, MsgBoxStyle.Exclamation)
        End If
        '08/Ene/2011

        'Usamos de acuerdo al nombre de la licencia la Razon Social y RFC, que nos sirve para control de versones de Programa CFD.
        General.empresa.razonSocial = General.licenciaActual.Licenciatario
        ' Razon social and RFC from the licence overwrite whatever empresa.cargar loaded.
        General.empresa.rfc = General.licenciaActual.RFC

        'Si es una empresa demo la forzamos a una serie DEMO
        If General.empresa.razonSocial = "EMPRESA DEMO" Then
            ' Only the exact, case-sensitive name "EMPRESA DEMO" forces the DEMO serie and test
            ' mode. Every other company has test mode switched off.
            General.empresa.sucursal_fiscal.serie = "DEMO"
            General.empresa.Sucursal.modo_prueba = True
        Else
            General.empresa.Sucursal.modo_prueba = False
        End If

        'si el tipo en la licencia esta comprometido lo actualizamos
        If General.licenciaActual.SSPId.Substring(0, 3) = "CFD" Then
            ' An existing FAC or REC type of the matching family is kept. Any other value is
            ' replaced with that family's FAC type.
            If General.empresa.tipo <> "CFD_FAC" And General.empresa.tipo <> "CFD_REC" Then
                General.empresa.tipo = "CFD_FAC" 'Se debe definir de forma CFD o CFDi, sino es ninguno de estos dos tipos lo manda como CFD
            End If
        Else
            If General.empresa.tipo <> "CFDI_FAC" And General.empresa.tipo <> "CFDI_REC" Then
                General.empresa.tipo = "CFDI_FAC" 'Se debe definir de forma CFD o CFDi, sino es ninguno de estos dos tipos lo manda como CFDi
            End If
        End If

        'Si definimos un CFD pero aun no estan los parametros en:
        If General.empresa.tipo = "CFD_FAC" Or General.empresa.tipo = "CFD_REC" Then
            ' The CFD checks and the CFD configuration link apply only to CFD types.
            General.empresa.Sucursal.validar_cfd()
            General.empresa.Sucursal.validar_cfd2()
            LinkLabel58.Visible = True
        Else
            LinkLabel58.Visible = False ' Denegamos la configuración CFDi
        End If

        General.dbRazonSocial = General.licenciaActual.Licenciatario
        General.dbRFC = General.licenciaActual.RFC
        ' The certificate path, key path and key password are cleared on every company connection.
        General.dbRutaCertificado = ""
        General.dbRutaLlaveP = ""
        General.dbClavePrivada = ""

        'modificamos las direciones de destinos para los archivso temporales y de almacenamiento
        General.destino_PDF = General.obtenervalorsistema(General.nom_estacion, "salida_PDF")
        General.destino_XML = General.obtenervalorsistema(General.nom_estacion, "salida_XML")
        General.dir_entrada = General.obtenervalorsistema(General.nom_estacion, "dir_entrada")

        'Actualiza el nombre de la empresa segun la licencia
        Me.Text = "Programa evroTo     Empresa:  " & ComboBox1.SelectedItem.ToString & "    Estación:  " & ComboBox2.SelectedItem.ToString
        ' Unlike the station values around it, cfd_tipo is read without a station name.
        General.cfd_tipo = General.obtenervalorsistema("cfd_tipo")


        'si nunca se especifico el tipo de cfd, lo forzamos a 0 = Clásico
        If General.cfd_tipo = "" Then
            ' An empty cfd_tipo is saved as "0", so later runs find it already set.
            General.establecervalorsistema("cfd_tipo", "0")
            General.cfd_tipo = "0"
        End If

        'Para las imagenes de fondo de PDF, posición de la empresa
        General.logoEmpresa = General.obtenervalorsistema(General.nom_estacion, "logoEmpresa")
        General.logoExtra = General.obtenervalorsistema(General.nom_estacion, "logoExtra")

        'Email para enviar los documentos
        General.mailFromDisplay = General.obtenervalorsistema(General.nom_estacion, "mailFromDisplay")
        General.mailFrom = General.obtenervalorsistema(General.nom_estacion, "mailFrom")
        General.mailServer = General.obtenervalorsistema(General.nom_estacion, "mailServer")
        General.mailUsuario = General.obtenervalorsistema(General.nom_estacion, "mailUsuario")
        General.mailPassword = General.obtenervalorsistema(General.nom_estacion, "mailPassword")
        General.mailPuerto = General.obtenervalorsistema(General.nom_estacion, "mailPuerto")
        General.mailEspera = General.obtenervalorsistema(General.nom_estacion, "mailEspera")
        General.mailSubject = General.obtenervalorsistema(General.nom_estacion, "mailSubject")
        General.mailBody = General.obtenervalorsistema(General.nom_estacion, "mailBody")
        ' CBool throws on an empty or non-boolean value. From here on, every CBool or CInt setting
        ' must hold a valid value, or the rest of the load is aborted.
        General.mailAutenticacion = CBool(General.obtenervalorsistema(General.nom_estacion, "mailAutenticacion"))

        'cargamos el id de la sucursal que representa la estacion de trabajo
        General.objSucursal.cargar(CInt(General.obtenervalorsistema(General.nom_estacion, "sucursal")))

        'validar la correcta configuración
        If General.destino_PDF = Nothing Or General.destino_XML = Nothing Then
            MsgBox("La configuración del sistema o de la estación de trabajo es incorrecta, revise la configuración en la carpeta de destino de archivos PDF y XML.", MsgBoxStyle.Exclamation, Nothing)
            ' When an output folder is missing, a NORMAL licence falls back to normal mode and any
            ' other licence is forced to manual.
            If General.licenciaActual.Modo = "NORMAL" Then
                modos(0)
            Else
                modos(2)
            End If
        ElseIf General.dir_entrada = Nothing And General.licenciaActual.Modo <> "NORMAL" Then
            MsgBox("La configuración del sistema o de la estación de trabajo es incorrecta, revise la configuración de la carpeta de entrada.", MsgBoxStyle.Exclamation, Nothing)
            modos(2)
        ElseIf General.licenciaActual.Modo = "NORMAL" Then
            modos(0)
        Else
            'establecemos el modo manual, si es que no tiene valor en el recuerdo
            Dim recordar As Boolean
            ' An empty recordarModo counts as False. Only a non-empty value reaches CBool.
            If General.obtenervalorsistema(General.nom_estacion, "recordarModo") <> "" Then
                recordar = CBool(General.obtenervalorsistema(General.nom_estacion, "recordarModo"))
            Else
                recordar = False
            End If
            ' Only when the mode is remembered does the mode saved in My.Settings.cfd_automatio
            ' apply. Otherwise the station starts in manual.
            If recordar = True Then
                'utilizamos los valores de configuración para asignar los modos
                modos(My.Settings.cfd_automatio)
            Else
                'For SQL or XML BD
                modos(2)
            End If
        End If
        'damos el modo por default 2 (Manual) que siempre estará disponbile
        RadioButton4.Checked = True
        refreshArchivos()

        'Activamos el timer para actualizar los certificados automáticos
        If CBool(General.obtenervalorsistema(General.nom_estacion, "actualizarCertificados")) = True And General.compilacion <> "cfdi" Then
            Timer2.Enabled = True
        Else
            Timer2.Enabled = False
        End If

        'Activamos el Timer para revisar si tiene contribuciones de forma automatica
        If CBool(General.obtenervalorsistema(General.nom_estacion, "upload")) = True Then
            Timer3.Enabled = True
        Else
            Timer3.Enabled = False
        End If

        'Cargamos las configuraciones para el servidor FTP
        General.ftp = General.obtenervalorsistema(General.nom_estacion, "ftp")
        General.ftpUsuario = General.obtenervalorsistema(General.nom_estacion, "ftpUsuario")
        General.ftpContraseña = General.obtenervalorsistema(General.nom_estacion, "ftpContraseña")
        ' This reads the same "upload" key that enabled Timer3 above.
        General.upload = CBool(General.obtenervalorsistema(General.nom_estacion, "upload"))

        'cargamos las reglas de impresión que sirven para enviar las facturas a imprimir o enviar correo.
        General.pEnviarCorreo = CBool(General.obtenervalorsistema(General.nom_estacion, "enviarCorreo"))
        General.pAdjuntarFolio = CBool(General.obtenervalorsistema(General.nom_estacion, "adjuntarFolio"))
        General.pImprimirPDF = CBool(General.obtenervalorsistema(General.nom_estacion, "imprimirPDF"))
        ' pEnviarCorreo, pAdjuntarFolio and pImprimirPDF are assigned before cargarreglasimpresion
        ' is called.
        General.cargarreglasimpresion()

        'Ruta del Acrobat Reader para imprimir
        General.rutaAcrobat = General.obtenervalorsistema(General.nom_estacion, "rutaAcrobat")

        'Cargamos las configuraciones para la conexión con el servidor web
        General.cad_conexionWEB = General.obtenervalorsistema("cadenaWEB")
        General.rreplica = CBool(General.obtenervalorsistema(General.nom_estacion, "replica"))

        'se establecen las variables de respaldo
        General.activarRespaldos = CBool(General.obtenervalorsistema("activarRespaldos"))
        General.organizaCarpetas = CBool(General.obtenervalorsistema(General.nom_estacion, "organizaCarpetas"))
        ' activarRespaldos and organizaCarpetas are assigned before cargarRespaldos is called.
        General.cargarRespaldos()

        'Se modifica el timer4 para los respaldos automaticos del sistema
        Timer4.Enabled = General.activarRespaldos

        'salvamos el estado del formulario
        My.Settings.empresa = ComboBox1.SelectedItem.ToString
        ' The selection is saved only after every step above succeeded, so an exception leaves the
        ' previous saved pair in place.
        My.Settings.estacion = ComboBox2.SelectedItem.ToString
        My.Settings.Save()

        'si tiene aplicada la replica en la estación, nos conectamos al WEB
        Try
            ' Errors from the replica connection are swallowed. Everything else is already loaded
            ' at this point.
            If General.rreplica = True Then
                General.conectarWEB(General.cad_conexionWEB)
            End If
        Catch ex As Exception

        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Switches the UI between modes 0 normal, 1 automatic, 2 manual and 3 traditional. Modes 1 to
    ''' 3 act only for licence Modo "XML" or "SQL". With any other Modo, or any other tipo, nothing
    ''' changes.
    ''' </summary>
    Private Sub modos(ByVal tipo As Integer)
        Select Case tipo
            ' Normal mode stops both file timers and hides all three mode pictures.
            Case 0 ' NORMAL
                LinkLabel34.Visible = False
                Label55.Visible = False
                Timer1.Enabled = False
                Timer5.Enabled = False
                PictureBox1.Visible = False
                PictureBox2.Visible = False
                PictureBox3.Visible = False
                NotifyIcon1.Text = "El programa de facturación está ejecutándose."
            ' Automatic and traditional both enable Timer1 for XML licences. They differ only in
            ' which label and picture are enabled.
            Case 1 ' Automático
                'Si es automático y tiene XML
                If General.licenciaActual.Modo = "XML" Then
                    'activamos el timer para realizar la revision de archivos
                    Timer1.Enabled = True
                    RadioButton1.Checked = True
                    PictureBox1.Visible = True
                    PictureBox2.Visible = False
                    PictureBox3.Visible = False
                    NotifyIcon1.Text = "El programa está ejecutándose en modo AUTOMÁTICO."
                    Label19.Enabled = True
                    Label31.Enabled = False
                    Label20.Enabled = False
                    Label21.Enabled = False
                    TextBox3.Enabled = False
                    Button4.Enabled = False
                    Button5.Enabled = False
                End If

                'Si automático y tiene SQL
                If General.licenciaActual.Modo = "SQL" Then
                    ' For SQL licences Timer5 drives automation. TrackBar1 shows 1 for automatic
                    ' and 0 for manual.
                    Timer5.Enabled = True
                    TrackBar1.Value = 1
                    PictureBox1.Visible = True
                    PictureBox2.Visible = False
                    PictureBox3.Visible = False
                    NotifyIcon1.Text = "El programa está ejecutándose en modo AUTOMÁTICO."
                    Label68.BackColor = Drawing.Color.White
                    Label64.BackColor = Drawing.Color.White
                    Label65.BackColor = Drawing.Color.White
                    TrackBar1.BackColor = Drawing.Color.SteelBlue
                    Label67.BackColor = Drawing.Color.WhiteSmoke
                    Label69.BackColor = Drawing.Color.WhiteSmoke
                    Label66.BackColor = Drawing.Color.WhiteSmoke
                End If

            ' Manual mode stops the timer and enables TextBox3, Button4 and Button5.
            Case 2 ' Manual

                'Si es manual y tiene XML
                If General.licenciaActual.Modo = "XML" Then
                    Timer1.Enabled = False
                    RadioButton2.Checked = True
                    PictureBox1.Visible = False
                    PictureBox2.Visible = True
                    PictureBox3.Visible = False
                    NotifyIcon1.Text = "El programa está ejecutándose en modo MANUAL."
                    Label19.Enabled = False
                    Label31.Enabled = False
                    Label20.Enabled = True
                    Label21.Enabled = True
                    TextBox3.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                End If

                'Si manual y tiene SQL
                If General.licenciaActual.Modo = "SQL" Then
                    Timer5.Enabled = False
                    TrackBar1.Value = 0
                    PictureBox1.Visible = False
                    PictureBox2.Visible = True
                    PictureBox3.Visible = False
                    NotifyIcon1.Text = "El programa está ejecutándose en modo MANUAL."
                    Label68.BackColor = Drawing.Color.WhiteSmoke
                    Label64.BackColor = Drawing.Color.WhiteSmoke
                    Label65.BackColor = Drawing.Color.WhiteSmoke
                    TrackBar1.BackColor = PanelAutomatizacionSQL.BackColor
                    Label67.BackColor = Drawing.Color.White
                    Label69.BackColor = Drawing.Color.White
                    Label66.BackColor = Drawing.Color.White
                End If
            ' Traditional mode has no SQL branch, so for an SQL licence this case changes nothing.
            Case 3 ' Tradicional

                'Si es Tradiconal y tiene XML
                If General.licenciaActual.Modo = "XML" Then
                    Timer1.Enabled = True
                    RadioButton3.Checked = True
                    PictureBox1.Visible = False
                    PictureBox2.Visible = False
                    PictureBox3.Visible = True
                    NotifyIcon1.Text = "El programa está ejecutándose en modo TRADICIONAL."
                    Label19.Enabled = False
                    Label31.Enabled = True
                    Label20.Enabled = False
                    Label21.Enabled = False
                    TextBox3.Enabled = False
                    Button4.Enabled = False
                    Button5.Enabled = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the distinct stations of the selected company. On any failure it shows
    ''' the single placeholder "No Configurada".
    ''' </summary>
    Private Sub cargarEstaciones()
        Dim razon As String = ""
        Dim cnnWeb As MySqlConnection = Nothing

        Try

            'tenemos que ahcer un rollo para obtener la cadena de conexion
            'primer cadena
            razon = General.matEmpresas(CInt(CType(ComboBox1.SelectedItem, ListItemData)))
            ' The connection string is the company entry up to ";rfc". InStr is 1-based, so for
            ' "a=1;rfc=X" it returns 4 and the length 3 yields "a=1". CompareMethod.Text also
            ' matches ";RFC". With no match InStr returns 0, Substring gets -1 and throws into the
            ' Catch.
            razon = razon.Substring(0, InStr(razon, ";rfc", CompareMethod.Text) - 1)

            'Creamos la conexión
            cnnWeb = New MySqlConnection(razon)
            cnnWeb.Open()

            'Buscamos si no tiene serie y no se actualizo nunca le asignamos una.
            Dim sql As String = "SELECT DISTINCT estacion FROM valorsistemaestacion ORDER BY estacion"
            Dim dadWEB As MySqlCommand = New MySqlCommand(sql, cnnWeb)
            Dim daWEB As MySqlDataAdapter = New MySqlDataAdapter(dadWEB)
            Dim dtWEB As New DataTable
            daWEB.Fill(dtWEB)
            daWEB = Nothing : dadWEB = Nothing

            Dim dr As DataRow
            Dim contador As Integer = 0

            ComboBox2.Items.Clear()
            For Each dr In dtWEB.Rows
                ' Stations are numbered from 1, and 0 is left for the placeholder.
                contador += 1
                'llenar el combobox con los datos encontrados en la base de datos
                ComboBox2.Items.Add(New ListItemData(dr("estacion").ToString, contador))
            Next

            'Validamos si no hay datos de estaciones y mandamos uno por default
            If contador = 0 Then
                ' With no stations the list still gets one item, so SelectedIndex = 0 below is
                ' always valid.
                ComboBox2.Items.Add(New ListItemData("No Configurada", 0))
            End If

            ComboBox2.SelectedIndex = 0
            dtWEB.Dispose()
            dtWEB = Nothing

            'cerramos la conexión
            cnnWeb.Close()

        Catch ex As Exception
            ' A connection or query failure leaves only the placeholder, the same as an empty
            ' table.
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add(New ListItemData("No Configurada", 0))
            ComboBox2.SelectedIndex = 0
        Finally
            If cnnWeb IsNot Nothing Then cnnWeb.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Lays out the panels, fills both lists and restores the last company and station. It connects
    ''' automatically only when both saved values are found.
    ''' </summary>
    Private Sub Principal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'borrar la sombra a los botones
        borrarSombra()

        'Borra la cadena de conexión que se esta registrando.
        General.cadenaActualConexion = ""

        'ajuste de paneles 
        PanelAyuda.Top = 3
        ' Every panel is moved to this same position. They overlap, and only one is meant to be
        ' visible at a time.
        PanelAyuda.Left = 3

        'Ubicar el modulo de ayuda en la ventana principal
        PanelLogin.Location = PanelAyuda.Location
        PanelOpManuales.Location = PanelAyuda.Location
        PanelMantenimiento.Location = PanelAyuda.Location
        PanelProcesos.Location = PanelAyuda.Location
        PanelReportes.Location = PanelAyuda.Location
        PanelVentas.Location = PanelAyuda.Location
        PanelAutomatizacionSQL.Location = PanelAyuda.Location
        PanelWEB.Location = PanelAyuda.Location

        'ocultamos los paneles para prepararlos antes de iniciar y que aparezcan hasta este momento
        ocultarPaneles()

        Try

            'Actualizamos la información del picklist de las empresas, este picklist solo estará 4 propositos
            'PRIMERO, Informativo Empresa / Estación
            'SEGUNDO, Validar el inicio de session sin problemas con su base de datos
            'TERCERO, Cambiar la base de datos para instalaciones de tipo arrendamiento SaaS
            'CUARTO, cambio de version de una empresa con mas facilidad para pruebas.

            'listado de cada empresa {A partir de la versión 2.0 esta información esta en la DB Internet
            If cargarEmpresas() = True Then
                ' If the list is empty, this assignment throws, and the error is reported by the
                ' Catch below.
                ComboBox1.SelectedIndex = 0
            Else
                'Para marcar un error en la impresión o precionar una sola vez el boton de iniciar el sistema
                'salimos de la carga, ya que no se econtraron empresas.
                ComboBox1.SelectedIndex = 0
                ComboBox2.SelectedIndex = 0
                Label44.Text = "Empresa: " & ComboBox1.SelectedItem.ToString
                Label45.Text = "Estación: " & ComboBox2.SelectedItem.ToString
                Exit Sub
            End If

            'Recupera las configuraciones de usuario
            If My.Settings.empresa <> "" Then
                'Busca las empresas y asigna la ultima utilizada
                Dim i As Integer
                ' The loop does not stop on a match, so with duplicate names the last one wins.
                ' With no match the first company stays selected.
                For i = 0 To ComboBox1.Items.Count - 1
                    If My.Settings.empresa = ComboBox1.Items.Item(i).ToString Then
                        ComboBox1.SelectedIndex = i
                    End If
                Next
            End If

            'Cargamos las estaciones de trabajo correctamente
            cargarEstaciones()

            'persistencia
            If My.Settings.estacion <> "" Then
                ' This must run after cargarEstaciones, which just refilled ComboBox2 for the
                ' selected company.
                Dim i As Integer
                For i = 0 To ComboBox2.Items.Count - 1
                    If My.Settings.estacion = ComboBox2.Items.Item(i).ToString Then
                        ComboBox2.SelectedIndex = i
                    End If
                Next
            End If


            Label44.Text = "Empresa: " & ComboBox1.SelectedItem.ToString
            Label45.Text = "Estación: " & ComboBox2.SelectedItem.ToString
            ' The title stays "SIN INICAR OPERACION" until conectarEmpresa replaces it. That
            ' happens only when both saved values matched the selections.
            Me.Text = "Programa evroTo   *** SIN INICAR OPERACION ***"

            'si los dos elementos son iguales
            If My.Settings.empresa = ComboBox1.SelectedItem.ToString And My.Settings.estacion = ComboBox2.SelectedItem.ToString Then
                'conectamos con la empresa y estacion
                conectarEmpresa()
            End If

        Catch ex As Exception
            General.errorGeneral("No se pudo iniciar el programa correctamente, revise la configuración del sistema y de la estación de trabajo. ", ex)
        End Try


    End Sub

    Private Sub InformaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CFDi_About.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns to the login panel. ocultarPaneles also clears both login text boxes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ocultarPaneles()
        Panel3.Visible = False
        LinkLabel27.Text = "Opciones   /\"

        'borrar la sombra a los botones
        borrarSombra()

    End Sub

    Private Sub borrarSombra()
        Label47.Visible = False
        Label48.Visible = False
        LinkLabel5.BackColor = Drawing.Color.White
        LinkLabel4.BackColor = Drawing.Color.White
        LinkLabel23.BackColor = Drawing.Color.White
        LinkLabel6.BackColor = Drawing.Color.White
        LinkLabel3.BackColor = Drawing.Color.White
        LinkLabel16.BackColor = Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Hides every work panel and shows the login panel with empty credentials.
    ''' </summary>
    Private Sub ocultarPaneles()
        panelesInvisibles()
        panelPrincipal.Visible = False
        panelOpciones.Visible = False
        PanelLogin.Visible = True
        Button2.Visible = False
        Button6.Visible = False
        LinkLabel34.Visible = False
        Label55.Visible = False
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox1.Focus()
        Label4.Text = "Inicie una sesión ..."
        Panel4.Visible = True
    End Sub

    ''' <summary>
    ''' Reads licenciaActual, so a company connection must have run first. The mode link and label
    ''' are shown only for licences other than NORMAL.
    ''' </summary>
    Private Sub mostrarPaneles()
        panelesInvisibles()
        Button2.Visible = True
        Button6.Visible = True
        panelPrincipal.Visible = True
        panelOpciones.Visible = True
        If General.licenciaActual.Modo = "NORMAL" Then
            LinkLabel34.Visible = False
            Label55.Visible = False
        Else
            LinkLabel34.Visible = True
            Label55.Visible = True
        End If
        Panel4.Visible = False
    End Sub

End Class
