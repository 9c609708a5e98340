' Provides custom Windows Forms controls and small data classes: a split container that paints a
' two-tone divider, a tab control whose tab strip is suppressed at run time, a user record read
' from an XML node, and event arguments carrying a zoom command and speed. The classes share no
' state.
Imports System.Drawing.Drawing2D
Imports calneRel.VimeoCom

Namespace calneRel
Public Class UISplitter
    Inherits Splitter

    Private p As New Pen(Color.FromArgb(79, 84, 88))
    Public Sub New()

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub


End Class
Public Class UISplitContainer
    Inherits SplitContainer

    Private p As New Pen(Color.FromArgb(79, 84, 88))
    Public Sub New()

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim distance As Integer = MyBase.SplitterDistance

        ' Draws a black line at the splitter position and the gray pen line one pixel right of it,
        ' both full height; SplitterDistance 200 gives lines at x=200 and x=201.
        e.Graphics.DrawLine(Pens.Black, New Point(distance, 0), New Point(distance, MyBase.Height))
        e.Graphics.DrawLine(Me.p, New Point(distance + 1, 0), New Point(distance + 1, MyBase.Height))


    End Sub


End Class

Namespace VimeoCom
Public Class VimeoUser
    ''' <summary>
    ''' A missing name node aborts construction with an exception, while a missing picture link
    ''' leaves Picture as Nothing; only the first matching link is read.
    ''' </summary>
    Public Sub New(ByVal n As System.Xml.XmlNode)
        Dim nameNode As System.Xml.XmlNode = n.SelectSingleNode("name")
        If nameNode Is Nothing Then Throw New Exception("Invalid user")

        Dim picture As System.Xml.XmlNode = n.SelectSingleNode("pictures/sizes/item/link")
        If Not (picture Is Nothing) Then m_Picture = picture.InnerText
        m_Name = nameNode.InnerText
    End Sub

    Private m_Name As String
    Public ReadOnly Property Name As String
        Get
            Return m_Name
        End Get
    End Property
    Private m_Picture As String
    Public ReadOnly Property Picture As String
        Get
            Return m_Picture
        End Get
    End Property
End Class
End Namespace
End Namespace

Namespace calneRel
Public Class UITablessControl
    Inherits TabControl

    Public Sub New()

    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' In design mode the message passes through, so the tabs stay usable in the designer.
        If m.Msg = &H1328 And Not DesignMode Then
            ' Hide tabs by trapping the TCM_ADJUSTRECT message
            m.Result = New IntPtr(1)
        Else
            MyBase.WndProc(m)
        End If
    End Sub
End Class

Public Class UIZEventArgs : Inherits EventArgs
    Public Command As PTZProvider.ZoomCommand
    Public ZoomSpeed As Single
    Public Sub New(ByVal cmd As PTZProvider.ZoomCommand, ByVal s As Single)
        Command = cmd
        ZoomSpeed = s
    End Sub
End Class
End Namespace
