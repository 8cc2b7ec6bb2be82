<Assembly: TestCollectionOrderer("DescargaDesk.Tests.OrdenDeColecciones", "DescargaDesk.Tests")>
''' <summary>
''' Las pruebas cuyo trabajo termina con Application.Exit (el reinicio de "Valores por defecto" y la
''' actualización descargada): van en la última colección, después de la sesión compartida.
''' </summary>
<CollectionDefinition("Ultimas")>
Public Class UltimasCollection
    Implements ICollectionFixture(Of ServidorFixture)
End Class

''' <summary>Ordena las colecciones por nombre: "Servidor" antes que "Ultimas".</summary>
Public Class OrdenDeColecciones
    Implements ITestCollectionOrderer
    Public Function OrderTestCollections(colecciones As IEnumerable(Of Abstractions.ITestCollection)) As IEnumerable(Of Abstractions.ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        ' Ordinal comparison of display names: 'S' (Servidor) sorts before 'U' (Ultimas).
        Return colecciones.OrderBy(Function(c) c.DisplayName, StringComparer.Ordinal)
    End Function
End Class

<Collection("Ultimas")>
Public Class ActualizacionTests
    Private ReadOnly servidor As ServidorFixture

    ''' <summary>
    ''' This constructor does not call Reiniciar, so the update file's timestamp and the config stay
    ''' as each test sets them.
    ''' </summary>
    Public Sub New(servidor As ServidorFixture)
        Me.servidor = servidor
    End Sub

    <Fact>
    Public Sub ActualizacionNuevaSeDescargaSeIniciaYElProgramaTermina()
        HiloUI.Ejecutar(Sub()
            Dim archivo = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "update", "descargadeskFL.exe")
            ' Removed first, so File.Exists afterwards proves a fresh download.
            If File.Exists(archivo) Then File.Delete(archivo)
            ' Dated two days ahead, so it counts as newer than the program. Reiniciar sets it a
            ' year back.
            File.SetLastWriteTime(Path.Combine(servidor.Datos, "update", "descargadeskFL.exe"), Date.Now.AddDays(2))
            Dim dlg = servidor.Dialogo()
            ' Yes accepts the update prompt.
            dlg.Respuesta = DialogResult.Yes
            Using frm As New frmMain
                frm.Show()
                ' Descargada, el programa inicia el sustituto del instalador y termina (Application.Exit).
                Assert.True(Dialogos.Esperar(Function() Dialogos.Procesos("descargadeskFL.exe").Any(), 60), String.Join("|", dlg.Mensajes))
                Assert.True(File.Exists(archivo))
                Assert.True(dlg.Recibido("Hay una nueva actualización disponible"))
                ' Within a timeout of 10 the window must be disposed or hidden, and no login may
                ' remain open.
                Assert.True(Dialogos.Esperar(Function() frm.IsDisposed OrElse Not frm.Visible, 10))
                Assert.False(Application.OpenForms.OfType(Of frmLogin).Any())
                For Each p In Dialogos.Procesos("descargadeskFL.exe") : p.Kill() : Next
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SitioDeActualizacionConErrorSigueAlLogin()
        HiloUI.Ejecutar(Sub()
            Dim archivo = Path.Combine(servidor.Datos, "update", "descargadeskFL.exe")
            ' The update file is moved aside here; Finally moves it back for later users of this
            ' fixture.
            File.Move(archivo, archivo & ".bak")
            Try
                Dim dlg = servidor.Dialogo(), login As Boolean
                ' Records that the login opened and cancels it at once.
                dlg.AlAbrir = Sub(f)
                                  If TypeOf f IsNot frmLogin Then Return
                                  login = True : f.DialogResult = DialogResult.Cancel
                              End Sub
                Using frm As New frmMain
                    frm.Show()
                    ' El sitio responde 404: se muestra su mensaje y el login se abre igual.
                    Assert.True(Dialogos.Esperar(Function() login AndAlso (frm.IsDisposed OrElse Not frm.Visible), 60), String.Join("|", dlg.Mensajes))
                    Assert.True(dlg.Recibido("404"), String.Join("|", dlg.Mensajes))
                End Using
            Finally
                ' Clears the hook so later forms are not cancelled automatically.
                servidor.Dlg.AlAbrir = Nothing
                File.Move(archivo & ".bak", archivo)
            End Try
        End Sub)
    End Sub
End Class
