' Provides the abstract base of a swap chain and its surfaces. GXBase runs its cleanup hook at
' most once. GXSurface holds a format, a size and a render timestamp. GXSwapChain hands out one
' surface at a time: the caller calls GetSurface, draws on it, then calls Present. Present stamps
' the surface with the chain's stopwatch time before passing it to the derived class.
' PresentDirectInternal later measures latency from that stamp and hands the surface back. Derived
' classes supply the three MustOverride hooks that get, present and return surfaces.
Namespace calneRel.GXAPI

    Public MustInherit Class GXBase
        Implements IDisposable

        Private _disposed As Boolean

        Protected Overridable Sub DisposeInternal()

        End Sub

        ''' <summary>
        ''' DisposeInternal runs only on the first call. The disposing flag is ignored, so the same
        ''' cleanup runs whichever way this is reached.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not Me._disposed Then
                DisposeInternal()
            End If
            Me._disposed = True
        End Sub

        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    Public Class GXErrorEventArgs
        Inherits EventArgs

        Private _exception As Exception
        Private _source As String

        Public Sub New(ByVal ex As Exception, ByVal src As String)
            _exception = ex
            _source = src
        End Sub

        Public ReadOnly Property Exception As Exception
            Get
                Return _exception
            End Get
        End Property

        Public ReadOnly Property Source As String
            Get
                Return _source
            End Get
        End Property

    End Class

    Public Class GXException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

    Public MustInherit Class GXSurface
        Inherits GXBase

        Protected m_Size As Size
        Protected m_Format As GXFormat
        Protected m_RenderTime As Long

        ''' <summary>
        ''' Only GXFormat.None and a 0x0 size are rejected. A size such as 0x10 passes, because it
        ''' is compared only with Size.Empty.
        ''' </summary>
        Public Sub New(ByVal fmt As GXFormat, ByVal sz As Size)
            If fmt = GXFormat.None Then Throw New GXException("Invalid Format")
            If sz = Drawing.Size.Empty Then Throw New GXException("Size cannot be empty")
            m_Format = fmt
            m_Size = sz
        End Sub

        Public ReadOnly Property Size As Size
            Get
                Return m_Size
            End Get
        End Property

        Public ReadOnly Property Format As GXFormat
            Get
                Return m_Format
            End Get
        End Property

        ''' <summary>
        ''' This is in milliseconds on the owning chain's stopwatch, and it is set when the surface
        ''' is presented.
        ''' </summary>
        Public Property RenderTime As Long
            Get
                Return m_RenderTime
            End Get
            Set(value As Long)
                m_RenderTime = value
            End Set
        End Property

    End Class

    Public MustInherit Class GXSwapChain
        Inherits GXBase

        Protected m_Manager As GXSwapChainManager
        Protected m_Params As GXSwapChainParameters
        Protected m_CurrentSurface As GXSurface
        Protected m_Latency As Long
        Protected m_DroppedDisplay As Long
        Protected m_DroppedSource As Long
        Protected m_DroppedSync As Long
        ''' <summary>
        ''' The stopwatch starts when the chain is built, so every RenderTime and latency value is
        ''' measured against this one clock.
        ''' </summary>
        Private sw As Stopwatch = Stopwatch.StartNew()

        Public Sub New(ByVal m As GXSwapChainManager, ByVal p As GXSwapChainParameters)
            m_Manager = m
            UpdateParameters(p)
        End Sub

        Public ReadOnly Property Latency As Long
            Get
                Return m_Latency
            End Get
        End Property

        Public ReadOnly Property DroppedDisplay As Long
            Get
                Return m_DroppedDisplay
            End Get
        End Property

        Public ReadOnly Property DroppedSource As Long
            Get
                Return m_DroppedSource
            End Get
        End Property

        Public ReadOnly Property DroppedSync As Long
            Get
                Return m_DroppedSync
            End Get
        End Property

        Protected Overridable Sub UpdateParameters(ByVal p As GXSwapChainParameters)
            m_Params = p
        End Sub

        Public Sub UpdateWindow(ByVal h As IntPtr, ByVal sz As Size)
            ' The update hook runs only when the handle or the display size differs from the
            ' stored parameters. This method does not store the new handle or size itself.
            If m_Params.Handle <> h Or m_Params.DisplaySize <> sz Then
                UpdateWindowInternal(h, sz)
            End If
        End Sub

        ''' <summary>
        ''' A fixed render size is always used as is. Otherwise the smaller of the two sizes is
        ''' chosen, judged by height alone. For example, with a 1280x720 render size, a 1920x1080
        ''' display yields 1280x720, while a 640x360 display yields 640x360.
        ''' </summary>
        Protected Function GetRenderSize() As Size
            If m_Params.RenderSizeFixed = True Then
                Return m_Params.RenderSize
            Else
                If m_Params.DisplaySize.Height > m_Params.RenderSize.Height Then
                    Return m_Params.RenderSize
                Else
                    Return m_Params.DisplaySize
                End If
            End If
        End Function

        Protected Overridable Sub UpdateWindowInternal(ByVal h As IntPtr, ByVal sz As Size)

        End Sub

        Public Function GetSurface() As GXSurface
            ' A surface taken earlier but never presented is handed back first, so at most one
            ' surface is held at a time.
            If m_CurrentSurface IsNot Nothing Then
                ReturnSurfaceInternal(m_CurrentSurface)
                m_CurrentSurface = Nothing
            End If
            m_CurrentSurface = GetSurfaceInternal()
            Return m_CurrentSurface
        End Function

        Protected MustOverride Function GetSurfaceInternal() As GXSurface

        Protected MustOverride Sub PresentInternal(ByVal s As GXSurface)

        Protected MustOverride Sub ReturnSurfaceInternal(ByVal s As GXSurface)


        Public Sub Present()
            If (m_CurrentSurface IsNot Nothing) Then
                m_CurrentSurface.RenderTime = sw.ElapsedMilliseconds
                PresentInternal(m_CurrentSurface)
                ' Clearing the surface makes a second Present do nothing until GetSurface is
                ' called again.
                m_CurrentSurface = Nothing
            End If
        End Sub

        Friend Overridable Sub PresentDirect()

        End Sub

        Protected Overridable Sub PresentDirectInternal(s As GXSurface)
            ' Latency is the current time minus the stamp set in Present. A surface stamped at
            ' 1000 ms and handled at 1040 ms gives 40 ms. After that, the surface is handed back.
            m_Latency = sw.ElapsedMilliseconds - s.RenderTime
            ReturnSurfaceInternal(s)
        End Sub

    End Class


End Namespace
