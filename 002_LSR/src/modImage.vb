' Image helpers for the recorder: JPEG encoding to a byte array, proportional downsizing within
' width and height limits, and an equality check by hash of the encoded images. GetEncoderInfo
' supplies the JPEG codec that ConvertBitmapToJPEG encodes with.
Imports System.Drawing.Imaging
Imports System.IO
Module modImage
    ''' <summary>
    ''' Encodes the bitmap as JPEG at quality 50 and returns the bytes.
    ''' </summary>
    Public Function ConvertBitmapToJPEG(ByVal bmp As Bitmap) As Byte()
        Dim jpgParameters As Imaging.EncoderParameters = New Imaging.EncoderParameters(1)

        jpgParameters.Param(0) = New Imaging.EncoderParameter( _
         Imaging.Encoder.Quality, 50L)

        Dim jpgInfo As Imaging.ImageCodecInfo = GetEncoderInfo("image/jpeg")

        Dim file_stream As New MemoryStream()

        ' Save to the stream.
        bmp.Save(file_stream, jpgInfo, jpgParameters)

        ' The stream is rewound before reading because Save leaves its position at the end. Length
        ' bytes are then copied out.
        Dim arr(file_stream.Length - 1) As Byte

        file_stream.Position = 0
        file_stream.Read(arr, 0, arr.Length)

        file_stream.Close()
        file_stream.Dispose()
        jpgInfo = Nothing
        jpgParameters = Nothing

        Return arr
    End Function

    Public Function ResizeImage(ByVal Original As Bitmap, ByVal NewWidth As Integer, ByVal MaxHeight As Integer, ByVal OnlyResizeIfWider As Boolean) As Bitmap
        Dim FullsizeImage As Image = Original
        ' Two half turns return the image to its starting orientation.
        FullsizeImage.RotateFlip(RotateFlipType.Rotate180FlipNone)
        FullsizeImage.RotateFlip(RotateFlipType.Rotate180FlipNone)

        ' When this is set, an image no wider than NewWidth keeps its width, so it is never
        ' enlarged.
        If OnlyResizeIfWider Then
            If FullsizeImage.Width <= NewWidth Then
                NewWidth = FullsizeImage.Width
            End If
        End If

        ' Height scales with the width ratio. For example, 1920x1080 with NewWidth 800 gives 450;
        ' with MaxHeight 400 that is too tall, so the width becomes 1920*400/1080 = 711 and the
        ' height 400.
        Dim NewHeight As Integer = FullsizeImage.Height * NewWidth / FullsizeImage.Width
        If NewHeight > MaxHeight Then
            ' Resize with height instead
            NewWidth = FullsizeImage.Width * MaxHeight / FullsizeImage.Height
            NewHeight = MaxHeight
        End If

        ' The caller's bitmap is disposed next, so only the returned image may be used afterwards.
        Dim NewImage As Image = FullsizeImage.GetThumbnailImage(NewWidth, NewHeight, Nothing, IntPtr.Zero)

        ' Release the original image
        FullsizeImage.Dispose()

        ' Save resized picture
        Return NewImage
    End Function

    Public Function doImagesMatch(ByRef bmp1 As Bitmap, ByRef bmp2 As Bitmap) As Boolean
        Try
            Dim IMGConv As ImageConverter = New ImageConverter()
            Dim i As Integer

            Dim bytImg1(0) As Byte
            Dim bytImg2(0) As Byte

            ' Each bitmap is encoded to bytes by ImageConverter, so the comparison covers image
            ' content rather than object identity.
            bytImg1 = IMGConv.ConvertTo(bmp1, bytImg2.GetType)
            bytImg2 = IMGConv.ConvertTo(bmp2, bytImg1.GetType)

            Dim sha256 As New System.Security.Cryptography.SHA256Managed
            Dim hash1 As Byte() = sha256.ComputeHash(bytImg1)
            Dim hash2 As Byte() = sha256.ComputeHash(bytImg2)
            i = 0
            ' The images match only if every hash byte is equal. The first difference returns
            ' False.
            While i < hash1.Length AndAlso i < hash2.Length
                If hash1(i) <> hash2(i) Then
                    Return False
                End If
                i += 1
            End While
        Catch ex As Exception
            ' Any error is shown to the user and counted as no match.
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return False
        End Try
        Return True
    End Function

    Private Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim j As Integer
        Dim encoders() As ImageCodecInfo
        encoders = ImageCodecInfo.GetImageEncoders()
        ' Returns the first encoder whose MIME type matches the requested one exactly.
        For j = 0 To encoders.Length
            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next j
        Return Nothing
    End Function
End Module
