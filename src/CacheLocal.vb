' Shared helpers store and read keyed objects in the process-wide default MemoryCache.
Imports System.Runtime.Caching

Public Class CacheLocal
    Private Shared cache As ObjectCache = MemoryCache.Default

    Public Shared Sub Agregar(llave As String, objeto As Object, minutos As Integer)
        ' Add keeps any existing entry under this key, and expiry is absolute, counted from now.
        cache.Add(llave, objeto, DateTimeOffset.Now.AddMinutes(minutos))
    End Sub


    Public Shared Function Obtener(llave As String) As Object
        Dim o As Object = Nothing

        If cache.Contains(llave) Then
            o = cache.Get(llave)
        End If

        Return o
    End Function
End Class
