''' <summary>
''' Ayuda de las pruebas: responde los cuadros de mensaje que el programa abre (en el hilo de la
''' interfaz, dentro de su ciclo modal) y guarda sus textos.
''' </summary>
Public Class Dialogos
    Implements IDisposable

    Public ReadOnly Property Mensajes As New List(Of String)
    Public Property Respuesta As DialogResult = DialogResult.Yes
    Private WithEvents tmr As New Timer With {.Interval = 100}

    Public Sub New()
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If frm.GetType().Name.Contains("MessageBox") Then
                Dim campo = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Mensajes.Add(If(campo IsNot Nothing, CStr(campo.GetValue(frm)), frm.Text))
                frm.DialogResult = Respuesta
            End If
        Next
    End Sub

    ''' <summary>Procesa mensajes hasta que se cumpla la condición o pase el tiempo.</summary>
    Public Shared Function Esperar(condicion As Func(Of Boolean), Optional segundos As Integer = 20) As Boolean
        Dim limite = Date.Now.AddSeconds(segundos)
        While Not condicion() AndAlso Date.Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condicion()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub
End Class
