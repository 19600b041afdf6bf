' Stand-in for Configura.Lib.Images.ImageUtil: the image helpers for the avatar and ribbon icons, done with System.Drawing.
Namespace Configura.Lib.Images
    Public NotInheritable Class ImageUtil
        ''' <summary>The centred square of the image, cut out as a circle on a transparent background.</summary>
        Public Shared Function CreateCircularImageCutout(img As Image) As Image
            Dim side As Integer = Math.Min(img.Width, img.Height)
            Dim result As New Bitmap(side, side, PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(result), brush As New TextureBrush(img)
                brush.TranslateTransform(-(img.Width - side) \ 2, -(img.Height - side) \ 2)
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.FillEllipse(brush, 0, 0, side - 1, side - 1)
            End Using
            Return result
        End Function

        ''' <summary>A 16 x 16 copy of the image, for small ribbon icons.</summary>
        Public Shared Function ShrinkImage(img As Image) As Image
            Dim result As New Bitmap(16, 16, PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(result)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.DrawImage(img, 0, 0, 16, 16)
            End Using
            Return result
        End Function

        Public Shared Function Base64ToImage(base64 As String) As Image
            Using ms As New MemoryStream(Convert.FromBase64String(base64)), img As Image = Image.FromStream(ms)
                Return New Bitmap(img)
            End Using
        End Function

        ''' <summary>The icon with every pixel in the given colour, keeping its transparency.</summary>
        Public Shared Function RecolorIcon(img As Image, color As Color) As Image
            Dim matrix As New ColorMatrix(New Single()() {
                New Single() {0, 0, 0, 0, 0},
                New Single() {0, 0, 0, 0, 0},
                New Single() {0, 0, 0, 0, 0},
                New Single() {0, 0, 0, color.A / 255.0F, 0},
                New Single() {color.R / 255.0F, color.G / 255.0F, color.B / 255.0F, 0, 1}})
            Dim result As New Bitmap(img.Width, img.Height, PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(result), attributes As New ImageAttributes
                attributes.SetColorMatrix(matrix)
                g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, attributes)
            End Using
            Return result
        End Function
    End Class
End Namespace
