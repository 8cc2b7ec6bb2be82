' Stand-in for Windows Explorer, written for this project (CALNOFEN.DescargaDesk): "explorer.exe
' <folder>" opens a window titled with the folder that lists its files. Nothing more.
Namespace Explorador

    Public Module Programa

        Public Sub Main(args As String())
            Dim carpeta = String.Join(" ", args).Trim(""""c)
            Dim lista As New ListBox With {.Dock = DockStyle.Fill}
            If Directory.Exists(carpeta) Then lista.Items.AddRange(Directory.GetFiles(carpeta).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Dim ventana As New Form With {.Text = carpeta, .Width = 640, .Height = 400}
            ventana.Controls.Add(lista)
            Application.Run(ventana)
        End Sub
    End Module

End Namespace
