''' <summary>
''' Test helper: a mail or FTP server on a free port of 127.0.0.1, run by Debian's python3 as a
''' process of its own: SMTP by Python's smtpd (it prints every mail it receives, read back by
''' Texto), FTP by python3-pyftpdlib (user jaldarel/jaldarel, writing into a folder).
''' </summary>
Public Class ServidorLocal
    Implements IDisposable

    Public ReadOnly Puerto As Integer
    Private ReadOnly proceso As Process
    Private ReadOnly salida As New Text.StringBuilder

    Public Shared Function Smtp() As ServidorLocal
        Return New ServidorLocal(Function(p) "-u -m smtpd -n -c DebuggingServer 127.0.0.1:" & p)
    End Function

    Public Shared Function Ftp(carpeta As String) As ServidorLocal
        Directory.CreateDirectory(carpeta)
        Return New ServidorLocal(Function(p) "-m pyftpdlib -i 127.0.0.1 -p " & p & " -w -u jaldarel -P jaldarel -d """ & carpeta & """")
    End Function

    Private Sub New(argumentos As Func(Of Integer, String))
        Dim libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        libre.Start()
        Puerto = CType(libre.LocalEndpoint, Net.IPEndPoint).Port
        libre.Stop()
        proceso = New Process With {.StartInfo = New ProcessStartInfo("/usr/bin/python3", argumentos(Puerto)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}}
        AddHandler proceso.OutputDataReceived, Sub(s, e)
                                                   SyncLock salida
                                                       salida.AppendLine(e.Data)
                                                   End SyncLock
                                               End Sub
        proceso.Start()
        proceso.BeginOutputReadLine()
        proceso.BeginErrorReadLine()
        ' Ready once it accepts a connection (10 s at most).
        Dim limite = Now.AddSeconds(10)
        Do
            Try
                Using cliente As New Net.Sockets.TcpClient("127.0.0.1", Puerto)
                    Return
                End Using
            Catch ex As Net.Sockets.SocketException
                If Now > limite OrElse proceso.HasExited Then Throw
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    ''' <summary>What the server printed so far (smtpd: each mail between MESSAGE FOLLOWS and END MESSAGE).</summary>
    Public ReadOnly Property Texto As String
        Get
            SyncLock salida
                Return salida.ToString()
            End SyncLock
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not proceso.HasExited Then proceso.Kill()
        proceso.Dispose()
    End Sub
End Class
