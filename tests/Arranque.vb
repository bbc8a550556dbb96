Public Class Arranque
    <Fact>
    Public Sub UnMensajeNoDetieneLaPrueba()
        Using d As New Dialogos
            MsgBox("hola", MsgBoxStyle.Exclamation, "t")
            Assert.Equal("hola", d.Todo)
        End Using
    End Sub
End Class
