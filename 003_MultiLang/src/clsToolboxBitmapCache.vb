' Finds the toolbox picture for a component and converts it to an OLE picture. Pictures are cached
' in memory by the type's full name and kept in a ToolboxBitmapCache table. The constructor loads
' every stored row into the cache. On a miss, ToolboxPicture draws the image from the type's
' ToolboxBitmapAttribute or from an embedded ".bmp" resource onto a shared canvas, then caches it
' and writes it to the table. ToolboxPictureFromCache only reads the in-memory cache.
Imports SftTree
Imports ADODB
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports stdole

Public Class clsToolboxBitmapCache

    ''' <summary>
    ''' Shared 17 by 16 canvas; images are drawn one pixel in from the left, leaving a blank left
    ''' column, and it is reused on every miss.
    ''' </summary>
    Private Bmp1716 As Bitmap
    Private Grap As Graphics
    Private Cache As Hashtable
    Private mPdb As ADODB.Connection

    Public Sub New(ByVal Pdb As ADODB.Connection)

        Dim Rs As ADODB.Recordset
        Dim ProgID As String
        Dim BlobLen As Integer
        Dim BlobStr As System.IO.MemoryStream
        Dim Image As System.Drawing.Bitmap
        Dim OlePic As StdPicture

        mPdb = Pdb

        Bmp1716 = New Bitmap(17, 16)
        Grap = Graphics.FromImage(Bmp1716)
        Cache = New Hashtable

        Rs = mPdb.Execute("SELECT * FROM ToolboxBitmapCache")
        While Not Rs.EOF
            ' add the bitmap to the cache
            ProgID = Rs.Fields("ProgID").Value
            ' The whole stored bitmap is read in one chunk of its actual byte length.
            BlobLen = Rs.Fields("ToolboxBitmap").ActualSize
            BlobStr = New System.IO.MemoryStream
            BlobStr.Write(Rs.Fields("ToolboxBitmap").GetChunk(BlobLen), 0, BlobLen)
            BlobStr.Position = 0
            Image = New System.Drawing.Bitmap(BlobStr)
            OlePic = OLECvt.ToOLEPic(Image)
            ' store in cache
            Cache.Add(ProgID, OlePic)
            Rs.MoveNext()
        End While
        Rs.Close()

    End Sub

    Public Function ToolboxPicture(ByVal Comp As ComponentModel.Component) As StdPicture

        Dim CompType As Type
        Dim ProgID As String
        Dim BmpAttr As ToolboxBitmapAttribute
        Dim Attr As Attribute
        Dim GotBitmap As Boolean
        Dim Resources As Reflection.Assembly
        Dim ResStream As System.IO.Stream
        Dim AttrType As Type
        Dim Image As System.Drawing.Bitmap
        Dim OlePic As StdPicture
        Dim Rs As ADODB.Recordset
        Dim BlobStr As System.IO.MemoryStream

        CompType = Comp.GetType
        ' The cache key is the type's full name, not a COM ProgID.
        ProgID = CompType.FullName
        If Cache.ContainsKey(ProgID) Then
            ToolboxPicture = Cache.Item(ProgID)
        Else
            AttrType = GetType(ToolboxBitmapAttribute)
            Attr = Attribute.GetCustomAttribute(CompType, AttrType)
            BmpAttr = Attr
            If Not BmpAttr Is Nothing Then
                Grap.Clear(System.Drawing.Color.White)
                Grap.DrawImage(BmpAttr.GetImage(CompType), 1, 0)
                Image = Bmp1716
            Else
                GotBitmap = False
                Try
                    Resources = Reflection.Assembly.GetAssembly(CompType)
                    ' For a type named "Lib.Gauge" the resource looked for is "Lib.Gauge.bmp" in
                    ' the type's assembly.
                    ResStream = Resources.GetManifestResourceStream(ProgID & ".bmp")
                    If Not ResStream Is Nothing Then
                        Image = New Bitmap(ResStream)
                        If Not Image Is Nothing Then
                            GotBitmap = True
                            ' The pixel at column 0, row 15 is taken as the background colour and
                            ' made transparent; an image under 16 pixels high throws here and is
                            ' caught as no bitmap.
                            Dim TransColor As System.Drawing.Color = Image.GetPixel(0, 15)
                            Image.MakeTransparent(TransColor)
                            Grap.Clear(System.Drawing.Color.White)
                            Grap.DrawImage(Image, 1, 0)
                            Image.Dispose()
                            ' The loaded image is disposed once drawn; from here Image points at
                            ' the shared canvas, which is converted before any later call redraws
                            ' it.
                            Image = Bmp1716
                        End If
                        ResStream.Dispose()
                    End If
                Catch
                    GotBitmap = False
                End Try
                If Not GotBitmap Then
                    Image = Nothing
                End If
            End If
            If Image Is Nothing Then
                ToolboxPicture = Nothing
            Else
                OlePic = OLECvt.ToOLEPic(Image)
                ' store the picture in the cache
                Cache.Add(ProgID, OlePic)

                ' store the picture in the pdb file
                BlobStr = New System.IO.MemoryStream
                Image.Save(BlobStr, Drawing.Imaging.ImageFormat.Bmp)
                Rs = New ADODB.Recordset
                ' The row for this type is updated if present, otherwise added, and the canvas
                ' saved as BMP is written into it.
                Rs.Open("SELECT * FROM ToolboxBitmapCache WHERE ProgID='" & Replace(ProgID, "'", "''") & "'", mPdb, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                If Rs.EOF Then
                    Rs.AddNew()
                    Rs.Fields("ProgID").Value = ProgID
                End If
                Rs.Fields("ToolboxBitmap").AppendChunk(BlobStr.ToArray)
                Rs.Update()
                Rs.Close()
                Rs = Nothing

                ToolboxPicture = OlePic
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks only the in-memory cache and never builds or loads a picture; returns Nothing when
    ''' the name is absent.
    ''' </summary>
    Public Function ToolboxPictureFromCache(ByVal ProgID As String) As StdPicture
        ' return the picture from the cache
        If Cache.ContainsKey(ProgID) Then
            ToolboxPictureFromCache = Cache.Item(ProgID)
        Else
            ToolboxPictureFromCache = Nothing
        End If
    End Function

End Class
