' Stands in for Acrobat Reader as the program prints with it (station setting rutaAcrobat,
' OP_CFD.ImprimePDF): "/t "file" "printer" sends a PDF to a printer. No printer can be had here, so
' each request is recorded as a file of its own (one line: file TAB printer) in the folder
' impresiones beside this program; copies are started at once, so they are not written to one file.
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
        Dim cola = Directory.CreateDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "impresiones")).FullName
        File.WriteAllText(Path.Combine(cola, Guid.NewGuid().ToString() & ".txt"), args(1) & vbTab & args(2))
        Return 0
    End Function
End Module
