Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Draws a border picture as PNG: a frame of the given colour and thickness around an inner area,
''' with rounded corners of the given radius, dashed by the pattern (dash and gap lengths in
''' multiples of the thickness) or solid without one.
''' </summary>
Friend NotInheritable Class BorderImageWriter

    Public Shared Function GetMemoryStream(ByVal finalSize As Size, ByVal innerSize As Size, ByVal colour As Color, ByVal thickness As Single, ByVal radius As Single, ByVal dashPattern As Single()) As MemoryStream
        Dim ms As New MemoryStream
        Using bmp As New Bitmap(Math.Max(1, finalSize.Width), Math.Max(1, finalSize.Height), PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.SmoothingMode = SmoothingMode.AntiAlias
                Using pen As New Pen(colour, thickness)
                    If dashPattern IsNot Nothing AndAlso dashPattern.Length > 0 Then pen.DashPattern = dashPattern
                    Dim half As Single = thickness / 2
                    Dim rect As New RectangleF(half, half, bmp.Width - thickness, bmp.Height - thickness)
                    Using path As New GraphicsPath
                        Dim d As Single = Math.Min(radius * 2, Math.Min(rect.Width, rect.Height))
                        If d > 0 Then
                            path.AddArc(rect.X, rect.Y, d, d, 180, 90)
                            path.AddArc(rect.Right - d, rect.Y, d, d, 270, 90)
                            path.AddArc(rect.Right - d, rect.Bottom - d, d, d, 0, 90)
                            path.AddArc(rect.X, rect.Bottom - d, d, d, 90, 90)
                            path.CloseFigure()
                        Else
                            path.AddRectangle(rect)
                        End If
                        g.DrawPath(pen, path)
                    End Using
                End Using
            End Using
            bmp.Save(ms, ImageFormat.Png)
        End Using
        ms.Position = 0
        Return ms
    End Function

End Class

''' <summary>
''' Loads a picture (PNG, BMP, JPEG) into a texture of its size, replacing the one passed in.
''' </summary>
Friend NotInheritable Class TextureLoader

    Public Shared Sub LoadToTexture(ByVal device As SlimDX.Direct3D9.Device, ByVal stream As Stream, ByRef texture As calneRel.calneRelTexture)
        Using img As New Bitmap(stream)
            Dim tex As New calneRel.calneRelTexture(device, img.Width, img.Height, 1, SlimDX.Direct3D9.Usage.RenderTarget, SlimDX.Direct3D9.Format.A8R8G8B8, SlimDX.Direct3D9.Pool.Default)
            Dim data As BitmapData = img.LockBits(New Rectangle(0, 0, img.Width, img.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Try
                Dim row(img.Width * 4 - 1) As Byte
                Dim locked As SlimDX.DataRectangle = tex.PrimarySurface.LockRectangle(SlimDX.Direct3D9.LockFlags.None)
                For y As Integer = 0 To img.Height - 1
                    Marshal.Copy(IntPtr.Add(data.Scan0, y * data.Stride), row, 0, row.Length)
                    locked.Data.Position = y * locked.Pitch
                    locked.Data.Write(row, 0, row.Length)
                Next
                tex.PrimarySurface.UnlockRectangle()
            Finally
                img.UnlockBits(data)
            End Try
            If texture IsNot Nothing Then AppHost.ReleaseAfterFrame(texture)
            texture = tex
        End Using
    End Sub

End Class

''' <summary>
''' Compares arrays item by item; two Nothings are equal, Nothing and an array are not.
''' </summary>
Friend NotInheritable Class ArrayComparer

    Public Shared Function AreEqual(ByVal a As Single(), ByVal b As Single()) As Boolean
        If a Is Nothing OrElse b Is Nothing Then Return a Is b
        If a.Length <> b.Length Then Return False
        For i As Integer = 0 To a.Length - 1
            If a(i) <> b(i) Then Return False
        Next
        Return True
    End Function

End Class
