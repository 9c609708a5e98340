' Draws the numbers 1 to SizeX left to right, each centered in its own BLOCK_WIDTH-wide cell
' spanning the control's height. Setting SizeX repaints the control.
Imports System.Math

Namespace calneRel

Public Class UIMatrixLabel
    Inherits Control

    Dim _sizeX As Integer = 16

    ''' <summary>
    ''' Shared, so every instance uses one width, computed once when the class is first used.
    ''' </summary>
    Public Shared BLOCK_WIDTH As Integer = ListViewStyler.Scale(32)

    Public Property SizeX As Integer
        Get
            Return _sizeX
        End Get
        Set(value As Integer)
            _sizeX = value
            Invalidate()
        End Set
    End Property


    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' A zero or negative SizeX draws nothing.
        If _sizeX > 0 Then
            Dim xPos As Integer = 0
            Dim drect As New Rectangle(0, 0, BLOCK_WIDTH, Height)

            Using sf As New StringFormat()
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                Using forebackg As New SolidBrush(ForeColor)
                    For i = 0 To _sizeX - 1
                        drect.X = xPos
                        e.Graphics.DrawString(CStr(i + 1), Font, forebackg, drect, sf)
                        ' Cells sit edge to edge; if BLOCK_WIDTH were 32, number 3 would occupy x
                        ' 64 to 95.
                        xPos += BLOCK_WIDTH
                    Next
                End Using
            End Using
        End If

    End Sub
End Class

End Namespace
