' A Windows Forms designer window that holds one DesignCanvas at a time and sends toolbar commands
' to it, such as adding text or images, setting the background, saving and inverting the grid.
' Creating or opening a title builds a new canvas and then refreshes, in a fixed order, the
' background text box, the window caption, the host size and the object list. The zoom combo sets
' m_Scale, which _Resize uses to size xHost before asking the canvas to rescale. Canvas selection
' events update the object list and the position and size status fields, and picking an object in
' the list selects it on the canvas.
Imports valdaTix

Imports vScrollPanel = vMixTitleDesigner.ScrollPanel
Imports System.Runtime.InteropServices

Public Class frmDesigner
    ''' <summary>
    ''' This field is replaced with a new instance on New and Open; because it is WithEvents, the
    ''' SelectionChanged and SelectionMoved handlers follow each new instance.
    ''' </summary>
    Private WithEvents m_DesignCanvas As DesignCanvas
    Public DEFAULT_SIZE As New Size(1024, 576)
    Public TITLE As String


    ''' <summary>
    ''' Each handler wraps its work in Try so a failure appears as a critical message box captioned
    ''' with TITLE.
    ''' </summary>
    Private Sub _Error(ex As Exception)
        MsgBox(ex.Message, MsgBoxStyle.Critical, TITLE)
    End Sub

    Private Sub cmdOpen_Click(sender As System.Object, e As System.EventArgs) Handles cmdOpen.Click

        Try
            ' The unsaved-changes prompt comes before the file dialog, so it appears even if the
            ' user then cancels the open.
            _CheckUnsaved()

            If dlgOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
                m_DesignCanvas = New DesignCanvas(xHost, pGrid, dlgOpen.FileName)
                _UpdateBackgroundImage()
                _UpdateTitle()
                _Resize()
                m_DesignCanvas.FillObjects(cboObject)
            End If

        Catch ex As Exception
            _Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The prompt only appears when the canvas reports Changed. It has no Cancel, so answering No
    ''' discards the changes and lets the caller go on. Answering Yes shows the Save dialog only
    ''' when the canvas has no filename yet.
    ''' </summary>
    Private Sub _CheckUnsaved()
        If m_DesignCanvas.Changed AndAlso MsgBox("Do you wish to save changes to the current Title?", MsgBoxStyle.YesNo, TITLE) = MsgBoxResult.Yes Then
            _Save(False)
        End If
    End Sub

    Private Sub frmDesigner_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is never cancelled here, even if the user cancels the Save dialog.
        _CheckUnsaved()
    End Sub

    Private Sub frmDesigner_Load(sender As Object, e As EventArgs) Handles Me.Load
        TITLE = "vMix Title Designer - " & My.Application.Info.Version.ToString
        ThemeManager.SetupForm(Me)

        ' This runs before the zoom combo exists, while m_Scale still holds its default 0, so the
        ' first layout uses fit mode.
        _New(DEFAULT_SIZE)

        m_Zoom = New ComboBox
        With m_Zoom
            .Items.Add("Fit")
            .Items.Add("100%")
            .Items.Add("150%")
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' The WithEvents handler is already attached here, so this raises
            ' SelectedIndexChanged, which sets m_Scale to 0 and calls _Resize.
            .SelectedIndex = 0
        End With
        m_Zoom.Width = 100
        m_ZoomContainer = New ToolStripControlHost(m_Zoom)
        m_ZoomContainer.Width = 100
        sStatus.Items.Add(m_ZoomContainer)


        m_Grid = New Button
        With m_Grid
            .Width = 80
            .Text = "Invert Grid"
        End With
        m_GridContainer = New ToolStripControlHost(m_Grid)

        sStatus.Items.Add(m_GridContainer)

    End Sub
    Private WithEvents m_Zoom As ComboBox
    Private m_ZoomContainer As ToolStripControlHost


    Private WithEvents m_Grid As Button
    Private m_GridContainer As ToolStripControlHost

    ''' <summary>
    ''' A value of 0 means fit to the container. Any other value is a multiplier, for example 1.5
    ''' for "150%".
    ''' </summary>
    Private m_Scale As Single

    Private Sub m_Zoom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles m_Zoom.SelectedIndexChanged

        If m_Zoom.SelectedItem IsNot Nothing Then
            If m_Zoom.SelectedItem = "Fit" Then
                m_Scale = 0
            Else
                ' "150%" becomes "150", which is converted implicitly to the Integer 150 and gives
                ' a scale of 1.5.
                Dim amount As Integer = m_Zoom.SelectedItem.ToString.Replace("%", "")
                m_Scale = amount / 100
            End If
            _Resize()
        End If
    End Sub

    Private Sub _New(sz As Size)
        m_DesignCanvas = New DesignCanvas(xHost, pGrid, sz)
        _UpdateBackgroundImage()
        _UpdateTitle()
        _Resize()
        m_DesignCanvas.FillObjects(cboObject)
    End Sub

    Private Sub cmdAddText_Click(sender As Object, e As EventArgs) Handles cmdAddText.Click
        Try
            m_DesignCanvas.AddText()
        Catch ex As Exception
            _Error(ex)
        End Try
    End Sub

    Private Sub cmdAddImage_Click(sender As Object, e As EventArgs) Handles cmdAddImage.Click

        Try
            If imgOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
                m_DesignCanvas.AddImage(imgOpen.FileName)
            End If
        Catch ex As Exception
            _Error(ex)
        End Try
    End Sub

    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click
        Try
            _CheckUnsaved()

            If frmNew.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' An item such as "1920x1080" splits on "x" into width and height strings, which
                ' are converted implicitly when the Size is built.
                Dim szParts() As String = frmNew.cboSize.SelectedItem.ToString.Split("x")
                _New(New Size(szParts(0), szParts(1)))
            End If
        Catch ex As Exception
            _Error(ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        _Save()
    End Sub

    ''' <summary>
    ''' Passing True forces Save As. Otherwise the dialog only appears when there is no filename
    ''' yet, and cancelling it saves nothing. The caption is refreshed afterwards so it picks up a
    ''' new filename.
    ''' </summary>
    Private Sub _Save(Optional dialog As Boolean = False)
        Try
            If dialog Or String.IsNullOrEmpty(m_DesignCanvas.Filename) Then
                If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                    m_DesignCanvas.Save(dlgSave.FileName)
                End If
            Else
                m_DesignCanvas.Save(m_DesignCanvas.Filename)
            End If
            _UpdateTitle()
        Catch ex As Exception
            _Error(ex)
        End Try
    End Sub

    Private Sub cmdBrowseBackground_Click(sender As Object, e As EventArgs) Handles cmdBrowseBackground.Click
        Try
            If imgOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The canvas keeps the full path, while the text box shows only the file name.
                m_DesignCanvas.BackgroundImage = imgOpen.FileName
                _UpdateBackgroundImage()
            End If
        Catch ex As Exception
            _Error(ex)
        End Try
    End Sub

    Private Sub _UpdateBackgroundImage()
        If m_DesignCanvas.BackgroundImage IsNot Nothing Then
            txtBackgroundImage.Text = IO.Path.GetFileName(m_DesignCanvas.BackgroundImage)
        Else
            txtBackgroundImage.Text = ""
        End If
    End Sub

    Private Sub _UpdateTitle()
        If m_DesignCanvas IsNot Nothing Then
            Dim fn As String = IO.Path.GetFileName(m_DesignCanvas.Filename)
            If String.IsNullOrEmpty(fn) Then
                fn = "Untitled"
            End If
            ' For example, a blank 1024x576 canvas gives "Untitled (1024x576) - " followed by
            ' TITLE.
            Me.Text = fn & " (" & m_DesignCanvas.Size.Width & "x" & m_DesignCanvas.Size.Height & ") - " & TITLE
        Else
            Me.Text = TITLE
        End If
    End Sub

    Private Sub cmdDeleteBackground_Click(sender As Object, e As EventArgs) Handles cmdDeleteBackground.Click
        m_DesignCanvas.BackgroundImage = Nothing
        _UpdateBackgroundImage()
    End Sub

    Private Sub frmDesigner_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        _Resize()
    End Sub

    Private Sub _Resize()
        If m_DesignCanvas IsNot Nothing Then
            Dim sz As Point
            ' In zoom mode the host is SizeDPI times the scale inside a scrolling container, so
            ' 1024x576 at 150% gives 1536x864. In fit mode the host takes the container's client
            ' size without scrolling.
            If m_Scale > 0 Then
                pContainer.AutoScroll = True
                sz = m_DesignCanvas.SizeDPI
                sz.X = sz.X * m_Scale
                sz.Y = sz.Y * m_Scale
            Else
                pContainer.AutoScroll = False
                sz = pContainer.ClientSize
            End If
            ' Both modes subtract a DPI-scaled margin of 20 from each dimension.
            sz.X = sz.X - DPIHelper.ScaleWidth(20)
            sz.Y = sz.Y - DPIHelper.ScaleHeight(20)
            xHost.Size = New Point(sz.X, sz.Y)
            ' This runs after xHost has its new size.
            m_DesignCanvas.Scale()
            pContainer.Invalidate()
        End If
    End Sub


    Private Sub m_DesignCanvas_SelectionChanged(sender As Object, e As SelectionEventArgs) Handles m_DesignCanvas.SelectionChanged
        m_DesignCanvas.FillObjects(cboObject)
        _UpdateStatus(e.Rectangle)
    End Sub

    Private Sub cboObject_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboObject.SelectedIndexChanged
        If cboObject.SelectedItem IsNot Nothing Then
            ' Only WPF FrameworkElement entries are selected on the canvas; any other entry clears
            ' the selection.
            If TypeOf cboObject.SelectedItem Is Windows.FrameworkElement Then
                m_DesignCanvas.SelectObject(cboObject.SelectedItem)
            Else
                m_DesignCanvas.SelectObject(Nothing)
            End If

        End If
    End Sub

    Private Sub _UpdateStatus(r As Rectangle)
        statusXYValue.Text = r.X & "," & r.Y
        StatusSizeValue.Text = r.Width & "x" & r.Height
    End Sub

    ''' <summary>
    ''' A move only refreshes the status fields and does not rebuild the object list the way a
    ''' selection change does.
    ''' </summary>
    Private Sub m_DesignCanvas_SelectionMoved(sender As Object, e As SelectionEventArgs) Handles m_DesignCanvas.SelectionMoved
        _UpdateStatus(e.Rectangle)
    End Sub

    Private Sub cmdSaveAs_Click(sender As Object, e As EventArgs) Handles cmdSaveAs.Click
        _Save(True)
    End Sub

    Private Sub m_Grid_Click(sender As Object, e As EventArgs) Handles m_Grid.Click
        m_DesignCanvas.InvertGrid()
    End Sub
End Class
