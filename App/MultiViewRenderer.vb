''' <summary>
''' The replay multiview: a grid of channel A, channel B and the live pictures of the cameras,
''' drawn into one picture shown on the replay display. A click on a cell raises ViewClicked with its
''' index (0 A, 1 B, 2 and on the cameras).
''' </summary>
Friend Class MultiViewRenderer
    Implements IDisposable

    Public Event ViewClicked(ByVal sender As Object, ByVal e As MultiViewClickEventArgs)

    Private ReadOnly m_Device As SlimDX.Direct3D9.Device
    Private WithEvents m_Display As ReplayDisplay
    Private ReadOnly m_SlotCount As Integer
    Private m_First As ReplayChannel
    Private m_Second As ReplayChannel
    Private m_Outputs As ChannelOutput() = New ChannelOutput() {}
    Private ReadOnly m_Picture As calneRel.calneRelTexture
    Private ReadOnly m_Columns As Integer

    Public Sub New(ByVal device As SlimDX.Direct3D9.Device, ByVal display As ReplayDisplay, ByVal slotCount As Integer, ByVal first As ReplayChannel, ByVal second As ReplayChannel)
        m_Device = device
        m_Display = display
        m_SlotCount = slotCount
        m_First = first
        m_Second = second
        m_Columns = CInt(Math.Ceiling(Math.Sqrt(slotCount + 2)))
        Dim size As Size = display.RequestedSize
        m_Picture = New calneRel.calneRelTexture(device, Math.Max(16, size.Width), Math.Max(16, size.Height), 1, SlimDX.Direct3D9.Usage.RenderTarget, SlimDX.Direct3D9.Format.A8R8G8B8, SlimDX.Direct3D9.Pool.Default)
    End Sub

    Public ReadOnly Property SlotCount As Integer
        Get
            Return m_SlotCount
        End Get
    End Property

    Private ReadOnly Property Rows As Integer
        Get
            Return CInt(Math.Ceiling((m_SlotCount + 2) / m_Columns))
        End Get
    End Property

    ''' <summary>
    ''' Width over height of the grid of 16:9 cells.
    ''' </summary>
    Public Function GetAspectRatio() As Single
        Return CSng(m_Columns * 16 / (Me.Rows * 9))
    End Function

    Public Sub SetChannels(ByVal first As ReplayChannel, ByVal second As ReplayChannel)
        m_First = first
        m_Second = second
    End Sub

    Public Sub SetOutputs(ByVal outputs As ChannelOutput())
        m_Outputs = If(outputs, New ChannelOutput() {})
    End Sub

    ''' <summary>
    ''' The levels are drawn with the pictures; nothing is kept between frames.
    ''' </summary>
    Public Sub UpdateVolumes()
    End Sub

    ''' <summary>
    ''' Redraws the grid with the inputs' pictures.
    ''' </summary>
    Public Sub DrawMeters(ByVal input As CallPanelBase, ByVal preview As CallPanelBase)
        Me.Draw()
    End Sub

    ''' <summary>
    ''' Draws the grid (the channel drawn being one of A and B) and shows it.
    ''' </summary>
    Public Sub DrawChannel(ByVal channel As ReplayChannel)
        Me.Draw()
    End Sub

    Private Sub Draw()
        Dim host As RenderHost = AppState.Host
        If host Is Nothing Then Return
        host.OpenTarget(m_Picture.PrimarySurface)
        Try
            Me.DrawCell(host, 0, If(m_First Is Nothing, Nothing, m_First.OutputTexture))
            Me.DrawCell(host, 1, If(m_Second Is Nothing, Nothing, m_Second.OutputTexture))
            For index As Integer = 0 To Math.Min(m_SlotCount, m_Outputs.Length) - 1
                Dim output As ChannelOutput = m_Outputs(index)
                If output IsNot Nothing AndAlso output.Source.Input IsNot Nothing Then Me.DrawCell(host, index + 2, output.Source.Input.Texture)
            Next
        Finally
            host.CloseTarget()
        End Try
        m_Display.PresentTexture(m_Picture)
    End Sub

    ''' <summary>
    ''' Draws the texture in cell index, as a matrix over the whole picture.
    ''' </summary>
    Private Sub DrawCell(ByVal host As RenderHost, ByVal index As Integer, ByVal texture As calneRel.calneRelTexture)
        If texture Is Nothing Then Return
        Dim rows As Integer = Me.Rows
        Dim column As Integer = index Mod m_Columns
        Dim row As Integer = index \ m_Columns
        Dim matrix As New SlimDX.Matrix With {.M11 = 1.0F / m_Columns, .M22 = 1.0F / rows, .M33 = 1, .M44 = 1}
        matrix.M41 = -1 + (2 * column + 1) / m_Columns
        matrix.M42 = 1 - CSng((2 * row + 1) / rows)
        host.DrawTexture(texture, 1, Nothing, matrix, False)
    End Sub

    Private Sub Display_MouseClicked(ByVal sender As Object, ByVal e As MouseEventArgs) Handles m_Display.MouseClicked
        Dim size As Size = m_Display.ActualSize
        If size.Width <= 0 OrElse size.Height <= 0 Then Return
        Dim column As Integer = e.X * m_Columns \ size.Width
        Dim row As Integer = e.Y * Me.Rows \ size.Height
        Dim index As Integer = row * m_Columns + column
        If index >= m_SlotCount + 2 Then index = -1
        RaiseEvent ViewClicked(Me, New MultiViewClickEventArgs(index))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppHost.ReleaseAfterFrame(m_Picture)
    End Sub

End Class

''' <summary>
''' The multiview cell clicked: 0 channel A, 1 channel B, 2 and on the cameras; -1 none.
''' </summary>
Friend Class MultiViewClickEventArgs
    Inherits EventArgs

    Public ReadOnly Index As Integer

    Public Sub New(ByVal index As Integer)
        Me.Index = index
    End Sub
End Class
