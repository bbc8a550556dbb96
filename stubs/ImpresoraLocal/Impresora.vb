' Stands in for Acrobat Reader as the program prints with it (station setting rutaAcrobat,
' OP_CFD.ImprimePDF): "/t "file" "printer" sends a PDF to a printer. No printer can be had here, so
' each request is recorded as one line, file TAB printer, in impresiones.txt beside this program.
' Run: mono ImpresoraLocal.exe /t ARCHIVO IMPRESORA
Public Module Impresora

    Function Main(args As String()) As Integer
        If args.Length < 3 OrElse args(0) <> "/t" Then
            Console.Error.WriteLine("Uso: ImpresoraLocal /t ARCHIVO IMPRESORA")
            Return 2
        End If
        ' As Acrobat does, a file that can't be read is not printed.
        If Not File.Exists(args(1)) Then
            Console.Error.WriteLine("No existe el archivo " & args(1))
            Return 1
        End If
        File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "impresiones.txt"), args(1) & vbTab & args(2) & vbLf)
        Return 0
    End Function
End Module
