' Stand-in for the maker's new version of the program (its installer), written for this project
' (CALNOFEN.DescargaDesk): the program downloads it from the update site and starts it; it only
' shows the path it was started from.
Namespace Instalador

    Public Module Programa

        Public Sub Main()
            MessageBox.Show("Sustituto de la actualización, iniciado desde:" & Environment.NewLine & Application.ExecutablePath, "descargadeskFL")
        End Sub
    End Module

End Namespace
