' Extends the vertical menu so each title item can show a visible or hidden icon and toggle its
' graphics object by clicking that icon. States are kept by item name and filled through
' SetVisible; names without an entry read as None, get no icon and ignore clicks. Drawing and hit
' testing share the DPI-scaled icon size and inherited padding, so the clickable band matches the
' painted icon.
Imports System.Drawing.Printing

Namespace calneRel
Public Class UITitleMenu
    Inherits UIVerticalMenu

    Private m_VisibleState As Dictionary(Of String, UITitleMenuVisibility) = New Dictionary(Of String, UITitleMenuVisibility)

    Private VisibleIcon As Bitmap
    Private HiddenIcon As Bitmap

    Private iconSize As Integer = 16
    Private iconPaddingY As Integer = 7
    Public Sub New()
        iconSize = ListViewStyler.DPIRestore(16)
        iconPaddingY = ListViewStyler.DPIRestoreY(7)
        VisibleIcon = My.Resources.w
        HiddenIcon = My.Resources.x
    End Sub
    ''' <summary>
    ''' Adds or overwrites the state and repaints so the icon changes at once.
    ''' </summary>
    Public Sub SetVisible(ByVal key As String, ByVal v As UITitleMenuVisibility)
        If m_VisibleState.ContainsKey(key) Then
            m_VisibleState(key) = v
        Else
            m_VisibleState.Add(key, v)
        End If
        Invalidate()
    End Sub
    Public Function GetVisible(ByVal key As String) As UITitleMenuVisibility
        If m_VisibleState.ContainsKey(key) = True Then
            Return m_VisibleState(key)
        Else
            Return UITitleMenuVisibility.None
        End If
    End Function
    ''' <summary>
    ''' Only clicks with X from the padding to padding plus icon size count; padding 4 and size 16
    ''' give X 4 to 20. Menu state and the object's Visible flag flip together, and the base handler
    ''' runs after every click.
    ''' </summary>
    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Process click event
        If m_VisibleState.Count > 0 Then
            ' Gets current index
            Dim i As Integer = MyBase.IndexFromPoint(e.Location)

            ' Checks index and if image contained
            ' within image margin
            If i >= 0 AndAlso i < MyBase.Items.Count AndAlso _
             (e.X >= m_ImagePaddingX And e.X <= m_ImagePaddingX + iconSize) Then

                Dim item As Object = MyBase.Items(i)
                If Not item Is Nothing AndAlso TypeOf item Is TitleObject Then
                    Dim t As TitleObject = CType(item, TitleObject)
                    If t.SupportsVisible Then
                        Dim go As GraphicsEngine.IGraphicsObject = t.GetInterface(GetType(GraphicsEngine.IGraphicsObject))
                        If Not go Is Nothing Then
                            Dim name = t.Name
                            Dim vis = GetVisible(name)
                            If vis = UITitleMenuVisibility.Visible Then
                                SetVisible(name, UITitleMenuVisibility.Hidden)
                                go.Visible = False
                            ElseIf vis = UITitleMenuVisibility.Hidden Then
                                SetVisible(name, UITitleMenuVisibility.Visible)
                                go.Visible = True
                            End If
                        End If

                    End If
                End If

            End If
        End If

        MyBase.OnMouseClick(e)
    End Sub
    ''' <summary>
    ''' Advances xoffset by icon size plus padding so later drawing starts after the icon, e.g. by
    ''' 20 for size 16 and padding 4; items with no drawn icon leave it unchanged.
    ''' </summary>
    Protected Overrides Sub OnDrawImage(ByVal e As System.Windows.Forms.DrawItemEventArgs, ByRef xoffset As Integer)
        If TypeOf MyBase.Items(e.Index) Is TitleObject Then

            Dim c As TitleObject = MyBase.Items(e.Index)

            Dim name = c.Name
            If (m_VisibleState.ContainsKey(name)) Then
                Dim v = m_VisibleState(name)
                If v = UITitleMenuVisibility.Hidden Then
                    e.Graphics.DrawImage(HiddenIcon, New Rectangle(e.Bounds.X + m_ImagePaddingX, e.Bounds.Y + iconPaddingY, iconSize, iconSize))
                    xoffset += iconSize + m_ImagePaddingX
                ElseIf v = UITitleMenuVisibility.Visible Then
                    e.Graphics.DrawImage(VisibleIcon, New Rectangle(e.Bounds.X + m_ImagePaddingX, e.Bounds.Y + iconPaddingY, iconSize, iconSize))
                    xoffset += iconSize + m_ImagePaddingX
                End If
            End If
        End If
    End Sub
End Class
End Namespace
