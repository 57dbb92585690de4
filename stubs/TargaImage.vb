' Stand-in for Paloma's TargaImage, which no package registry serves: only the LoadTargaImage
' call that frmMain makes, with the decoding handed to the Pfim package.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace Global.Paloma
    Public Class TargaImage

        ''' <summary>
        ''' Reads a 24- or 32-bit .tga file and returns its pixels as a Bitmap.
        ''' </summary>
        Public Shared Function LoadTargaImage(ByVal filename As String) As Image
            Using tga As Pfim.IImage = Pfim.Pfim.FromFile(filename)
                Dim format As PixelFormat = PixelFormat.Format24bppRgb
                If tga.Format = Pfim.ImageFormat.Rgba32 Then
                    format = PixelFormat.Format32bppArgb
                ElseIf tga.Format <> Pfim.ImageFormat.Rgb24 Then
                    Throw New NotSupportedException("Unsupported targa format " & tga.Format.ToString & ": " & filename)
                End If

                Dim picture As New Bitmap(tga.Width, tga.Height, format)
                Dim pixels As BitmapData = picture.LockBits(New Rectangle(0, 0, tga.Width, tga.Height), ImageLockMode.WriteOnly, format)
                Dim rowLength As Integer = tga.Width * (tga.BitsPerPixel \ 8)
                ' Both sides may pad their rows differently, so the copy goes row by row.
                For row As Integer = 0 To tga.Height - 1
                    Marshal.Copy(tga.Data, row * tga.Stride, IntPtr.Add(pixels.Scan0, row * pixels.Stride), rowLength)
                Next
                picture.UnlockBits(pixels)
                Return picture
            End Using
        End Function
    End Class
End Namespace
