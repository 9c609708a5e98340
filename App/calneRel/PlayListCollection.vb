Namespace calneRel
Public Class PlayListCollection
    Public PlayLists As Collections.ObjectModel.Collection(Of PlayList)
    Public CurrentPlayList As PlayList

    ''' <summary>
    ''' PlayLists starts empty, never Nothing; CurrentPlayList stays Nothing until set.
    ''' </summary>
    Public Sub New()
        PlayLists = New System.Collections.ObjectModel.Collection(Of PlayList)
    End Sub

    ''' <summary>
    ''' Makes the saved playlist of that name the current one.
    ''' </summary>
    Public Sub LoadPlayList(ByVal name As String)
        For Each pl As PlayList In PlayLists
            If pl.Name = name Then
                CurrentPlayList = pl
                Return
            End If
        Next
        Throw New CALNERELException(CALNERELError.PLAYLIST_NOT_FOUND, "LoadPlayList", Nothing)
    End Sub

    Public Event PropertiesChanged As EventHandler

    ''' <summary>
    ''' Tells whoever shows the document that its playlist changed.
    ''' </summary>
    Public Sub calneRelPropertiesSpecial()
        RaiseEvent PropertiesChanged(Me, EventArgs.Empty)
    End Sub
End Class
End Namespace
