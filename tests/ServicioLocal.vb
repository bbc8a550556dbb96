''' <summary>
''' Test helper: starts the local certification service (stubs/CertificadorLocal) once, on a free port
''' of 127.0.0.1, and points the program's four service URL settings at it.
''' </summary>
Public Module ServicioLocal
    ''' <summary>The licence's SenderId and SSP the service accepts.</summary>
    Public Const Usuario As String = "EPR120101KJ3"
    Public Const Clave As String = "ssp-prueba"
    Private puerto As Integer

    Public Sub Iniciar()
        If puerto <> 0 Then Return
        Dim libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        libre.Start()
        puerto = CType(libre.LocalEndpoint, Net.IPEndPoint).Port
        libre.Stop()
        CertificadorLocal.Certificador.Iniciar(puerto, Usuario, Clave)
        Dim ajustes = Global.JaldaRel.My.MySettings.Default
        ajustes("JaldaRel_mx_com_buzone_ws_TimbradoCFDService") = "http://127.0.0.1:" & puerto & "/services/TimbradoCFDService"
        ajustes("JaldaRel_ReferenceService_TimbradoCFDService") = "http://127.0.0.1:" & puerto & "/services/TimbradoCFDService"
        ajustes("JaldaRel_RServiceC_SatCancellationService") = "http://127.0.0.1:" & puerto & "/WsInterfaceSAT/SATCancellationService.asmx"
        ajustes("JaldaRel_mx_com_buzone_prepwww_SatCancellationService") = "http://127.0.0.1:" & puerto & "/WsInterfaceSAT/SATCancellationService.asmx"
    End Sub
End Module
