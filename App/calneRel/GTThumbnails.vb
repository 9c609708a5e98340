' Builds fixed-size 224x126 preview bitmaps for graphics files. The preview is filled from the
' thumbnail embedded in .gtzip files and is left blank for any other file type. The zzzzi resource
' is always drawn on top as an overlay. A thumbnail folder under the common application data
' directory is created once, when the type initialises. Cache file names are derived from a file's
' path and length.
Imports System.IO

Namespace calneRel
    Public Class GTThumbnails
        Public Const THUMBNAIL_WIDTH As Integer = 224
        Public Const THUMBNAIL_HEIGHT As Integer = 126

        ''' <summary>
        ''' This initialiser runs on first use of the type, so the folder exists before any cache
        ''' name is built.
        ''' </summary>
        Private Shared THUMBNAIL_DIR As String = GetThumbnailDirectory()

        Private Shared Function GetThumbnailDirectory() As String
            Dim dir As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\vMix\gtthumbnails"
            If Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If
            Return dir
        End Function

        Public Shared Function GetThumbnail(szFilename As String) As Bitmap
            Try
                Dim type As String = IO.Path.GetExtension(szFilename).ToLower()
                Dim bmp As Bitmap = Nothing
                If type = ".gtzip" Then
                    ' A missing or unreadable embedded thumbnail is swallowed here, and the code
                    ' falls through to a blank canvas with the overlay.
                    Try
                        Dim data() As Byte = GraphicsEngine.GraphicsDocumentZip.GetThumbnail(szFilename)
                        If data IsNot Nothing Then
                            Using ms As MemoryStream = New MemoryStream(data)
                                Using img As Image = Image.FromStream(ms)
                                    ' The image is copied into a new Bitmap so that both it and
                                    ' the stream can be closed, because a GDI+ image read from a
                                    ' stream depends on that stream staying open.
                                    bmp = New Bitmap(img)
                                End Using
                            End Using
                        End If
                    Catch
                    End Try
                End If
                Dim bmpOut As Bitmap = New Bitmap(THUMBNAIL_WIDTH, THUMBNAIL_HEIGHT)
                Using g As Graphics = Graphics.FromImage(bmpOut)
                    If bmp IsNot Nothing Then
                        ' The thumbnail is stretched to fill the whole canvas, whatever its aspect
                        ' ratio.
                        g.DrawImage(bmp, New Rectangle(0, 0, THUMBNAIL_WIDTH, THUMBNAIL_HEIGHT))
                        bmp.Dispose()
                        bmp = Nothing
                    End If
                    g.DrawImage(My.Resources.zzzzi, New Point(5, 5))
                End Using
                Return bmpOut
            Catch

            End Try
            ' Any failure while building the canvas returns Nothing, so callers must handle a
            ' missing preview.
            Return Nothing
        End Function


        ''' <summary>
        ''' Keeps only the letters and digits of the path, then adds the file length in bytes. For
        ''' example, C:\a\b.gtzip with 1234 bytes becomes Cabgtzip1234.bmp in the thumbnail folder.
        ''' FileInfo.Length throws if the file does not exist.
        ''' </summary>
        Private Shared Function GetCacheFilename(filename As String) As String
            Dim file As New System.IO.FileInfo(filename)
            Dim b As New System.Text.StringBuilder
            b.Append(THUMBNAIL_DIR & "\")
            For Each c As Char In filename
                If Char.IsLetterOrDigit(c) Then b.Append(c)
            Next
            b.Append(file.Length.ToString())
            b.Append(".bmp")
            Return b.ToString()
        End Function

    End Class

End Namespace
