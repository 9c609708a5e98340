' Splitter whose background is painted in two colours, divided at a pixel offset from the left
' edge. Each property setter repaints only when its value actually changes.
Namespace calneRel
Public Class UIColorSplitter
    Inherits Splitter

    Private mLeftColor As Color = Color.Black
    Private mRightColor As Color = Color.White
    Private mSplitPos As Integer = 100

    Public Property LeftColor As Color
        Get
            Return mLeftColor
        End Get
        Set(value As Color)
            If value <> mLeftColor Then
                mLeftColor = value
                Invalidate()
            End If
        End Set
    End Property

    Public Property RightColor As Color
        Get
            Return mRightColor
        End Get
        Set(value As Color)
            If value <> mRightColor Then
                mRightColor = value
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This should not be used to define positions outside the control bounds
    ''' </summary>
    Public Property VerticalSplitPosition As Integer
        Get
            Return mSplitPos
        End Get
        Set(value As Integer)
            If value <> mSplitPos Then
                mSplitPos = value
                Invalidate()
            End If
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(pevent As PaintEventArgs)
        Dim leftBounds = ClientRectangle
        Dim rightBounds = leftBounds
        ' Example: with a client width of 300 and a split of 100, the left fill covers X 0–100 and
        ' the right fill starts at X=100 with width 200. If the width is 100 or less, both
        ' rectangles stay equal to the full client area.
        If leftBounds.Width > mSplitPos Then
            leftBounds.Width = mSplitPos
            rightBounds.Width -= mSplitPos
            rightBounds.X = mSplitPos
        End If

        Using brush As New SolidBrush(mLeftColor)
            pevent.Graphics.FillRectangle(brush, leftBounds)
        End Using

        ' When the rectangles are equal, the whole control is already filled with the left colour,
        ' so the right fill is skipped.
        If rightBounds <> leftBounds Then
            Using brush As New SolidBrush(mRightColor)
                pevent.Graphics.FillRectangle(brush, rightBounds)
            End Using
        End If

    End Sub

End Class
End Namespace
