''' <summary>
''' Ayuda de las pruebas: responde los cuadros de mensaje que el programa abre (en el hilo de la
''' interfaz, dentro de su ciclo modal), guarda sus textos y atiende las demás ventanas visibles.
''' </summary>
Public Class Dialogos
    Implements IDisposable

    Public ReadOnly Property Mensajes As New List(Of String)
    Public Property Respuesta As DialogResult = DialogResult.Yes
    Public Property Responder As Func(Of String, DialogResult)
    ''' <summary>Se llama en cada vuelta con cada ventana visible que no es un mensaje.</summary>
    Public Property AlAbrir As Action(Of Form)
    Private ocupado As Boolean
    Private WithEvents tmr As New Timer With {.Interval = 100}

    Public Sub New()
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        If ocupado Then Return
        ocupado = True
        Try
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If frm.GetType().Name.Contains("MessageBox") Then
                    Dim campo = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Dim texto = If(campo IsNot Nothing, CStr(campo.GetValue(frm)), frm.Text)
                    SyncLock Mensajes
                        Mensajes.Add(texto)
                    End SyncLock
                    frm.DialogResult = If(Responder IsNot Nothing, Responder(texto), Respuesta)
                ElseIf AlAbrir IsNot Nothing AndAlso frm.Visible Then
                    AlAbrir.Invoke(frm)
                End If
            Next
        Finally
            ocupado = False
        End Try
    End Sub

    Public Function Recibido(texto As String) As Boolean
        SyncLock Mensajes
            Return Mensajes.Any(Function(m) m.Contains(texto))
        End SyncLock
    End Function

    ''' <summary>Procesa mensajes hasta que se cumpla la condición o pase el tiempo.</summary>
    Public Shared Function Esperar(condicion As Func(Of Boolean), Optional segundos As Integer = 20) As Boolean
        Dim limite = Date.Now.AddSeconds(segundos)
        While Not condicion() AndAlso Date.Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condicion()
    End Function

    ''' <summary>Los procesos cuya línea de órdenes contiene ese texto: bajo Mono, un .exe que el
    ''' programa inicia corre como "mono &lt;exe&gt; &lt;argumentos&gt;".</summary>
    Public Shared Function Procesos(texto As String) As List(Of Process)
        Dim lista As New List(Of Process)
        For Each d In Directory.GetDirectories("/proc")
            Dim id As Integer
            If Not Integer.TryParse(Path.GetFileName(d), id) Then Continue For
            Try
                If File.ReadAllText(Path.Combine(d, "cmdline")).Replace(ChrW(0), " "c).Contains(texto) Then lista.Add(Process.GetProcessById(id))
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
            End Try
        Next
        Return lista
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub
End Class

''' <summary>
''' Ayuda de las pruebas: un solo hilo para todas las ventanas, como en el programa. xunit corre
''' cada prueba en el hilo que le toca, y las ventanas de un hilo que ya no procesa mensajes dejan
''' esperando para siempre a quien les hace Invoke.
''' </summary>
Public NotInheritable Class HiloUI
    Private Shared ReadOnly cola As New Concurrent.BlockingCollection(Of Action)
    Private Shared hilo As Threading.Thread

    Public Shared Sub Ejecutar(accion As Action)
        SyncLock cola
            If hilo Is Nothing Then
                hilo = New Threading.Thread(Sub()
                                                For Each a In cola.GetConsumingEnumerable()
                                                    a()
                                                Next
                                            End Sub) With {.IsBackground = True}
                hilo.SetApartmentState(Threading.ApartmentState.STA)
                hilo.Start()
            End If
        End SyncLock
        Dim err As Exception = Nothing
        Using hecho As New Threading.ManualResetEventSlim()
            cola.Add(Sub()
                         Try
                             accion()
                         Catch ex As Exception
                             err = ex
                         Finally
                             hecho.Set()
                         End Try
                     End Sub)
            hecho.Wait()
        End Using
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub
End Class
