''' <summary>
''' Two error carriers: an exception built from a message, and a plain record holding an error code
''' with message and details text.
''' </summary>
Public Class Warning
    Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
Public Class ErrMsg
    Public ErrCode As Object
    Public fy As String
    Public ErrDetails As String

    Sub New(errorCode As Object, Optional errorMessage As String = "", Optional errorDetails As String = "")
        ErrCode = errorCode

        ' An omitted, empty or Nothing message falls back to the generic Spanish text.
        If errorMessage = "" Then fy = "Ocurrió un error al procesar la solicitud." Else fy = errorMessage

        ErrDetails = errorDetails
    End Sub
End Class
