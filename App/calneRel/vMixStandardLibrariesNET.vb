' Wraps a libswscale context that converts frames of one fixed size from a source pixel format to
' a destination format at the same size. The constructor creates the context and, for BGRA output
' with ITU709, replaces its colour coefficients. Convert then reuses the context for each frame.
' Dispose frees the context and zeroes the handle, so it must come after the last Convert.
Imports vMixAPI
Imports System.Drawing

Namespace calneRel

Public Class ffmpegException
    Inherits Exception
    Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

Public Class FFConvert
    Implements IDisposable

    ''' <summary>
    ''' Several names share a value: ITU601, ITU624, SMPTE170M and DEFAULT are all 5.
    ''' </summary>
    Public Enum SWS_CS
        SWS_CS_ITU709 = 1
        SWS_CS_FCC = 4
        SWS_CS_ITU601 = 5
        SWS_CS_ITU624 = 5
        SWS_CS_SMPTE170M = 5
        SWS_CS_SMPTE240M = 7
        SWS_CS_DEFAULT = 5
        SWS_CS_BT2020 = 9
    End Enum

    Private m_pContext As IntPtr
    Private sz As Size
    Private pf As AVPixelFormat
    Private disposed As Boolean
    Public Sub New(ByVal src As AVPixelFormat, ByVal dst As AVPixelFormat, ByVal sz As Size, ByVal cs As SWS_CS)
        Me.sz = sz
        Me.pf = src
        m_pContext = libswscale.sws_getContext(sz.Width, sz.Height, src, sz.Width, sz.Height, dst, 2, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero)
        If (m_pContext = IntPtr.Zero) Then
            Throw New FFException("Could not created scale context", 0)
        End If

        ' The coefficients change only for BGRA output with ITU709, and only when the current
        ' details can be read (result 0). The ranges, brightness, contrast and saturation read
        ' back are passed through unchanged, and the same table is used for both directions.
        If (dst = AVPixelFormat.AV_PIX_FMT_BGRA And cs = SWS_CS.SWS_CS_ITU709) Then
            Dim invTable As IntPtr
            Dim srcRange As Integer
            Dim table As IntPtr
            Dim dstRange, brightness, contrast, saturation As Integer
            Dim res As Integer = libswscale.sws_getColorspaceDetails(m_pContext, invTable, srcRange, table, dstRange, brightness, contrast, saturation)
            If (res = 0) Then
                table = libswscale.sws_getCoefficients(cs)
                invTable = libswscale.sws_getCoefficients(cs)
                res = libswscale.sws_setColorspaceDetails(m_pContext, invTable, srcRange, table, dstRange, brightness, contrast, saturation)
            End If
        End If
    End Sub

    Public ReadOnly Property Size As Size
        Get
            Return Me.sz
        End Get
    End Property


    Public ReadOnly Property SourceFormat As AVPixelFormat
        Get
            Return pf
        End Get
    End Property
    Public Sub Convert(ByVal src As FFFrame, ByVal dstBuffer As IntPtr, ByVal dstStride As Integer)
        ' The context was built for one size, so each frame must match it exactly.
        If (src.Size <> Me.sz) Then
            Throw New FFException("Sizes do not match", 0)
        End If
        ' Scales every row, from 0 to the height, into a single destination plane with the given
        ' stride.
        Dim res As Integer = libswscale.sws_scale(m_pContext, src.Data, src.Strides, 0, Me.sz.Height, New IntPtr() {dstBuffer}, New Integer() {dstStride})
        If (res < 0) Then
            Throw New FFException("Scale error", res)
        End If
    End Sub

    Public Shared Function GetColourSpaceFromSize(ByVal sz As Size) As SWS_CS
        ' For example, 1280x720 gives ITU709 and 720x576 gives ITU601.
        If (sz.Height >= 720) Then
            Return SWS_CS.SWS_CS_ITU709
        End If
        Return SWS_CS.SWS_CS_ITU601
    End Function

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        ' The handle is zeroed and disposed is set, so a second Dispose frees nothing.
        If (Not Me.disposed) Then
            If (Not (m_pContext = IntPtr.Zero)) Then
                libswscale.sws_freeContext(m_pContext)
                m_pContext = IntPtr.Zero
            End If
        End If
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
End Namespace
