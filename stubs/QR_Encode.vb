' Stand-in for the QR_Encode_Class QR code library: writes a QR code image through the QRCoder package.
Namespace QR_Encode_Class

    Public Class QR_Encode

        Public Property BackColor As Color
        Public Property ForeColor As Color

        ''' <summary>
        ''' Writes a QR code of strData to strPath (JPEG for .jpg, BMP otherwise), nModuleSize pixels a module.
        ''' nLevel 0-3 is L/M/Q/H; nVersion 0 picks the smallest that fits. The mask is always chosen by
        ''' QRCoder, and the auto-extend flag and the last three arguments are not used.
        ''' </summary>
        Public Sub EncodeData(ByVal nLevel As Integer, ByVal nVersion As Integer, ByVal bAutoExtent As Boolean,
                              ByVal nMaskingNo As Integer, ByVal nModuleSize As Integer, ByVal strData As String,
                              ByVal strPath As String, ByVal bReserved As Boolean, ByVal nReserved1 As Integer,
                              ByVal nReserved2 As Integer)
            Dim path As String = strPath.Replace("\", "/")
            Using gen As New QRCoder.QRCodeGenerator,
                  data As QRCoder.QRCodeData = gen.CreateQrCode(strData, CType(nLevel, QRCoder.QRCodeGenerator.ECCLevel), False, False, QRCoder.QRCodeGenerator.EciMode.Default, If(nVersion = 0, -1, nVersion)),
                  code As New QRCoder.QRCode(data),
                  bmp As Bitmap = code.GetGraphic(nModuleSize, ForeColor, BackColor, True)
                bmp.Save(path, If(path.EndsWith(".jpg", StringComparison.OrdinalIgnoreCase), Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Bmp))
            End Using
        End Sub

    End Class

End Namespace
