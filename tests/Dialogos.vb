Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Test helper: while it lives, it answers the program's message boxes (Mono's MessageBoxForm) with
''' Respuesta and records their text in Textos, so a MsgBox in the code under test does not block the run.
''' AlAbrir is handed any other modal form that opens (a dialog the test fills and closes).
''' </summary>
Public Class Dialogos
    Implements IDisposable

    Public ReadOnly Textos As New List(Of String)
    Public Respuesta As DialogResult = DialogResult.OK
    Public AlAbrir As Action(Of Form)
    Private ReadOnly vistos As New HashSet(Of Form)
    Private WithEvents reloj As New Timer With {.Interval = 50}

    Public Sub New()
        reloj.Start()
    End Sub

    Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Dim campo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Textos.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                f.DialogResult = Respuesta
            ElseIf AlAbrir IsNot Nothing AndAlso vistos.Add(f) Then
                AlAbrir(f)
            End If
        Next
    End Sub

    ''' <summary>All recorded texts, one per line.</summary>
    Public ReadOnly Property Todo As String
        Get
            Return String.Join(vbLf, Textos)
        End Get
    End Property

    ''' <summary>A user's click on a link or a control, through its own OnLinkClicked/OnClick.</summary>
    Public Shared Sub Clic(c As Control)
        If TypeOf c Is LinkLabel Then
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New LinkLabelLinkClickedEventArgs(CType(c, LinkLabel).Links(0))})
        Else
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Stop()
        reloj.Dispose()
    End Sub
End Class
