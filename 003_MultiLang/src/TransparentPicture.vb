''' <summary>
''' OLE pictures from the add-in's embedded bitmaps, with the background made transparent.
''' </summary>
Public Class TransparentPicture
    ''' <summary>
    ''' Name is the full manifest resource name. The bottom-left pixel gives the background colour.
    ''' </summary>
    Public Shared Function GetTransparentIPictureDispFromEmbeddedResource(ByVal Name As String) As stdole.IPictureDisp
        Dim Bmp As New Bitmap(GetType(TransparentPicture).Assembly.GetManifestResourceStream(Name))
        Bmp.MakeTransparent(Bmp.GetPixel(0, Bmp.Height - 1))
        Return OLECvt.ToOLEPic(Bmp)
    End Function
End Class
