''' <summary>
''' Pantalla de inicio que frmMain muestra con ShowDialog mientras carga; la marca pone la imagen de
''' fondo de MainLayoutPanel y la pantalla se cierra sola tras un momento.
''' </summary>
Public NotInheritable Class ssInicio

    Private Sub ssInicio_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        tmrCerrar.Start()
    End Sub

    Private Sub tmrCerrar_Tick(sender As Object, e As EventArgs) Handles tmrCerrar.Tick
        tmrCerrar.Stop()
        Me.Close()
    End Sub

End Class
