''' <summary>
''' Checks that frmConfig saves the five output paths and that its defaults item clears them,
''' driving the form on the shared UI thread through HiloUI.Ejecutar. The save is confirmed by the
''' captured message, by a fresh form loading the same values and by Utilities.LeerEntradaConfig.
''' Deleting the config file first means those values can only come from this run.
''' </summary>
<Collection("Ultimas")>
Public Class ConfigTests
    Private ReadOnly servidor As ServidorFixture

    Public Sub New(servidor As ServidorFixture)
        Me.servidor = servidor
    End Sub

    <Fact>
    Public Sub GuardarEscribeLasCincoRutasYValoresPorDefectoLasVacia()
        HiloUI.Ejecutar(Sub()
            If File.Exists(Utilities.ConfigFile) Then File.Delete(Utilities.ConfigFile)
            With servidor.Dialogo()
                Using frm As New frmConfig
                    frm.Show()
                    frm.txtXML.Text = "/tmp/x/" : frm.txtPdf.Text = "/tmp/p/" : frm.txtAcuseEnvio.Text = "/tmp/e/"
                    frm.txtAcuseCancelacion.Text = "/tmp/c/" : frm.txtReporte.Text = "/tmp/r/"
                    ' Controls.Find with True searches nested containers, so btnSave is found
                    ' wherever the designer placed it on the form.
                    CType(frm.Controls.Find("btnSave", True)(0), Button).PerformClick()
                End Using
                Assert.Contains("Configuración guardada correctamente.", servidor.Dlg.Mensajes)
                Using frm As New frmConfig
                    frm.Show()
                    Assert.Equal({"/tmp/x/", "/tmp/p/", "/tmp/e/", "/tmp/c/", "/tmp/r/"},
                                 {frm.txtXML.Text, frm.txtPdf.Text, frm.txtAcuseEnvio.Text, frm.txtAcuseCancelacion.Text, frm.txtReporte.Text})
                End Using
            End With
            Assert.Equal("/tmp/p/", Utilities.LeerEntradaConfig("RutaPDF"))

            ' Valores por defecto reinicia la aplicación; con el directorio de trabajo borrado el
            ' proceso nuevo no llega a arrancar y el error queda en un mensaje.
            Dim actual = Environment.CurrentDirectory, borrado = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
            ' CurrentDirectory can only be set to a folder that exists, so the folder is created,
            ' entered and only then deleted.
            Directory.CreateDirectory(borrado) : Environment.CurrentDirectory = borrado : Directory.Delete(borrado)
            With servidor.Dialogo()
                Using frm As New frmConfig
                    frm.Show()
                    frm.ValoresPorDefectoToolStripMenuItem.PerformClick()
                End Using
                Assert.Contains("Configuración restablecida por defecto, se reiniciará la aplicación.", servidor.Dlg.Mensajes)
            End With
            Environment.CurrentDirectory = actual
            ' Concatenating the five entries allows one comparison: the result is empty only if
            ' every entry reads back empty.
            Assert.Equal("", Utilities.LeerEntradaConfig("RutaXML") & Utilities.LeerEntradaConfig("RutaPDF") & Utilities.LeerEntradaConfig("RutaAcuseEnvio") &
                         Utilities.LeerEntradaConfig("RutaAcuseCancelacion") & Utilities.LeerEntradaConfig("RutaReporte"))
        End Sub)
    End Sub

End Class
