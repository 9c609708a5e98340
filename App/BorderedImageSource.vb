Imports SlimDX
Imports SlimDX.Direct3D9
Imports System.Drawing.Drawing2D
Imports System.IO
Imports calneRel

''' <summary>
''' Draws a border image into texture 0. Changing the colour, width, radius or dash pattern marks it
''' for redraw on the next Render.
''' </summary>
Friend Class BorderedImageSource
    Inherits CallPanelBase
    Private _Colour As Color
    Private _Thickness As Single
    Private _Radius As Single
    Private _UpdateBitmap As Boolean
    Private _BitmapOffset As Vector2
    Private _Markers() As Single
    Private _FinalSize As Size

    Public Overrides Sub Render()

        If Me._UpdateBitmap Then
            ' The flag is cleared before drawing, so a failed draw is not retried until another
            ' property changes.
            Me._UpdateBitmap = False
            ' With zero or negative thickness nothing is drawn and the previous texture stays.
            If Me._Thickness > 0 Then
                Using oMemoryStream As MemoryStream = Me.GetMemoryStream
                    TextureLoader.LoadToTexture(AppState.Host.Device, oMemoryStream, Me.vTextures(0))

                    Me._UpdateDimensions(Me.vTextures(0).Width, Me.vTextures(0).Height)

                    Me._BitmapOffset = Me.GetRenderScale
                End Using
            End If
        End If
    End Sub

    Public ReadOnly Property RenderScale As Vector2
        Get
            Return Me._BitmapOffset
        End Get
    End Property

    Private Function _GetFinalSize() As Size
        Dim oSourceSize As Size = Me._FinalSize
        ' Each axis grows by twice the thickness minus 2: 100x50 with thickness 3 gives 104x54.
        Dim oFinalSize As New Size(oSourceSize.Width + ((Me._Thickness * 2) - 2.0), oSourceSize.Height + ((Me._Thickness * 2) - 2.0))
        Return oFinalSize
    End Function

    ''' <summary>
    ''' Ratio of bordered size to inner size, e.g. 104/100 = 1.04 and 54/50 = 1.08. A zero inner
    ''' size gives infinity or NaN.
    ''' </summary>
    Public Function GetRenderScale() As Vector2
        Dim oSourceSize As Size = Me._FinalSize
        Dim oFinalSize As Size = Me._GetFinalSize
        Dim floX As Single = oFinalSize.Width / oSourceSize.Width
        Dim floY As Single = oFinalSize.Height / oSourceSize.Height

        Dim oReturn As New Vector2(floX, floY)
        Return oReturn
    End Function

    Public Overrides Property Colour() As Color
        Get
            Return Me._Colour
        End Get

        Set(ByVal value As Color)
            ' Only a real change triggers a redraw.
            If Me._Colour <> value Then
                Me._Colour = value
                Me._UpdateBitmap = True
            End If
        End Set
    End Property
    Public Property BorderWidth() As Single
        Get
            Return Me._Thickness
        End Get

        Set(ByVal value As Single)
            If Me._Thickness <> value Then
                Me._Thickness = value
                Me._UpdateBitmap = True
            End If
        End Set
    End Property
    Public Property CornerRadius() As Single
        Get
            Return Me._Radius
        End Get

        Set(ByVal value As Single)
            If Me._Radius <> value Then
                Me._Radius = value
                Me._UpdateBitmap = True
            End If
        End Set
    End Property
    Public Property DashPattern() As Single()
        Get
            Return Me._Markers
        End Get

        Set(ByVal value As Single())
            If Not ArrayComparer.AreEqual(value, Me._Markers) Then
                If value IsNot Nothing Then
                    Me._Markers = value.Clone
                Else
                    Me._Markers = value
                End If
                Me._UpdateBitmap = True
            End If
        End Set
    End Property

    Private Function GetMemoryStream() As MemoryStream
        Return BorderImageWriter.GetMemoryStream(Me._GetFinalSize, Me._FinalSize, Me._Colour, Me._Thickness, Me._Radius, Me._Markers)
    End Function

    Public Function ToBitmap() As Bitmap
        Using oMemoryStream As MemoryStream = Me.GetMemoryStream
            Using img As Image = System.Drawing.Image.FromStream(oMemoryStream)
                Return New Bitmap(img)
            End Using
        End Using
    End Function

    Public Overrides Sub PauseVideo()
    End Sub
    Public Overrides Sub SetPosition(ByVal dMilliseconds As Long)
    End Sub
    Public Overrides Sub StartVideo()
    End Sub
    Public Overrides Sub StopVideo()
    End Sub
End Class
