Imports System.IO
Imports System.IO.Compression

''' <summary>
''' A title document stored as a zip file (.gtzip).
''' </summary>
Public Class GraphicsDocumentZip

    ''' <summary>
    ''' Returns the bytes of the preview image (png or jpg) stored in the zip, or Nothing when it
    ''' holds none. An entry named like a thumbnail or preview is preferred over any other image.
    ''' </summary>
    Public Shared Function GetThumbnail(ByVal path As String) As Byte()
        Using zip As ZipArchive = ZipFile.OpenRead(path)
            Dim found As ZipArchiveEntry = Nothing
            For Each entry As ZipArchiveEntry In zip.Entries
                Dim ext As String = IO.Path.GetExtension(entry.Name).ToLower()
                If ext = ".png" Or ext = ".jpg" Or ext = ".jpeg" Then
                    Dim name As String = entry.Name.ToLower()
                    If name.Contains("thumb") Or name.Contains("preview") Then
                        found = entry
                        Exit For
                    End If
                    If found Is Nothing Then found = entry
                End If
            Next
            If found Is Nothing Then Return Nothing
            Using s As Stream = found.Open(), ms As New MemoryStream
                s.CopyTo(ms)
                Return ms.ToArray()
            End Using
        End Using
    End Function

End Class
