' Stand-in for the commercial Bytescout.BarCode library, written for this project (CALNOFEN.DescargaDesk).
' It is not the vendor's code: only the members that the project's sources call, written from those
' call sites. It draws QR codes only, with the open-source QRCoder package. The registration name and
' key are kept as given and checked by nothing.
Namespace Bytescout.BarCode

    Public Enum SymbologyType
        QRCode
    End Enum

    Public Enum QRErrorCorrectionLevel
        Level_L
        Level_M
        Level_Q
        Level_H
    End Enum

    ''' <summary>Only None (automatic choice of the encoding mode) is honoured.</summary>
    Public Enum QREncodeHint
        None
    End Enum

    Public Class BarcodeOptions
        Public Property QRErrorCorrectionLevel As QRErrorCorrectionLevel = QRErrorCorrectionLevel.Level_M
        Public Property QREncodeHint As QREncodeHint = QREncodeHint.None
        ''' <summary>Smallest QR version to use (1-40); 0 = automatic. A larger one is used when Value needs it.</summary>
        Public Property QRVersion As Integer
    End Class

    Public Class Barcode
        Implements IDisposable

        Public Property RegistrationName As String
        Public Property RegistrationKey As String
        Public Property Symbology As SymbologyType = SymbologyType.QRCode
        Public Property Value As String = ""
        Public ReadOnly Property Options As New BarcodeOptions
        ''' <summary>Pixels per QR module in the image (not a vendor member; fixed default).</summary>
        Private Const ModulePixels As Integer = 5

        ''' <summary>A bitmap of the QR code of Value, with its quiet zone.</summary>
        Public Function GetImage() As Image
            Dim ecc As QRCodeGenerator.ECCLevel
            Select Case Options.QRErrorCorrectionLevel
                Case QRErrorCorrectionLevel.Level_L : ecc = QRCodeGenerator.ECCLevel.L
                Case QRErrorCorrectionLevel.Level_Q : ecc = QRCodeGenerator.ECCLevel.Q
                Case QRErrorCorrectionLevel.Level_H : ecc = QRCodeGenerator.ECCLevel.H
                Case Else : ecc = QRCodeGenerator.ECCLevel.M
            End Select
            Using gen As New QRCodeGenerator()
                Dim data As QRCodeData = Nothing
                If Options.QRVersion >= 1 AndAlso Options.QRVersion <= 40 Then
                    Try
                        data = gen.CreateQrCode(If(Value, ""), ecc, False, False, QRCodeGenerator.EciMode.Default, Options.QRVersion)
                    Catch ex As Exceptions.DataTooLongException
                        data = Nothing ' too long for that version: let QRCoder pick a larger one
                    End Try
                End If
                If data Is Nothing Then data = gen.CreateQrCode(If(Value, ""), ecc)
                Using data
                    Dim png As Byte() = New PngByteQRCode(data).GetGraphic(ModulePixels)
                    Using ms As New MemoryStream(png), img As Image = Image.FromStream(ms)
                        Return New Bitmap(img) ' a copy that does not depend on the stream
                    End Using
                End Using
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
