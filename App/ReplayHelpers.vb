Imports System.Threading

''' <summary>
''' Work on the user interface thread and off it.
''' </summary>
Friend NotInheritable Class ThreadHelper

    ''' <summary>
    ''' True on the main window's thread.
    ''' </summary>
    Public Shared Function IsUiThread() As Boolean
        Dim form As Form = AppHost.MainForm
        Return form IsNot Nothing AndAlso form.IsHandleCreated AndAlso Not form.InvokeRequired
    End Function

    Public Shared Sub Queue(ByVal work As WaitCallback)
        ThreadPool.QueueUserWorkItem(work)
    End Sub

End Class

''' <summary>
''' A window's place and state, kept in the settings.
''' </summary>
Friend NotInheritable Class WindowPlacement

    Public Shared Sub Save(ByVal form As Form, ByRef bounds As Rectangle, ByRef maximised As Boolean)
        maximised = form.WindowState = FormWindowState.Maximized
        bounds = If(form.WindowState = FormWindowState.Normal, form.Bounds, form.RestoreBounds)
    End Sub

    ''' <summary>
    ''' Shows the form at the bounds (where they lie on a screen), maximised where it was.
    ''' </summary>
    Public Shared Sub Show(ByVal form As Form, ByVal bounds As Rectangle, ByVal maximised As Boolean)
        If bounds.Width > 0 AndAlso bounds.Height > 0 AndAlso Screen.AllScreens.Any(Function(s) s.WorkingArea.IntersectsWith(bounds)) Then
            form.StartPosition = FormStartPosition.Manual
            form.Bounds = bounds
        End If
        form.Show()
        If maximised Then form.WindowState = FormWindowState.Maximized
    End Sub

End Class

''' <summary>
''' Window state by handle.
''' </summary>
Friend NotInheritable Class WindowApi

    Public Shared Function IsWindowVisible(ByVal handle As IntPtr) As Boolean
        Dim control As Control = Control.FromHandle(handle)
        Return control IsNot Nothing AndAlso control.Visible AndAlso control.IsHandleCreated
    End Function

End Class

''' <summary>
''' Defaults of video formats.
''' </summary>
Friend NotInheritable Class VideoFormatDefaults

    ''' <summary>
    ''' The field order of interlaced video of the size: upper field first for high definition,
    ''' lower field first for standard definition (720x480 and 720x576).
    ''' </summary>
    Public Shared Function GetFieldOrder(ByVal size As Size, ByVal progressive As Boolean) As calneRel.FieldOrder
        If progressive Then Return calneRel.FieldOrder.Progressive
        If size.Height <= 576 Then Return calneRel.FieldOrder.LowerFieldFirst
        Return calneRel.FieldOrder.UpperFieldFirst
    End Function

End Class

''' <summary>
''' Asks for the folder of a replay session.
''' </summary>
Friend Class ReplayFolderPicker
    Implements IDisposable

    Private ReadOnly m_Dialog As New FolderBrowserDialog With {.Description = "Select the Instant Replay session folder", .ShowNewFolderButton = True}

    Public Property SelectedPath As String
        Get
            Return m_Dialog.SelectedPath
        End Get
        Set(value As String)
            m_Dialog.SelectedPath = value
        End Set
    End Property

    Public Function Prompt() As DialogResult
        Return m_Dialog.ShowDialog()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Dialog.Dispose()
    End Sub

End Class

''' <summary>
''' Routines run on a timer by the automation; the replay pauses them while it starts.
''' </summary>
Friend Class AutomationTimer

    Public Property Paused As Boolean
    Private m_Started As Date = Date.Now

    Public Sub Pause()
        Paused = True
    End Sub

    Public Sub [Resume]()
        Paused = False
    End Sub

    Public Sub ResetTimer()
        m_Started = Date.Now
    End Sub

    ''' <summary>
    ''' The camera slot the automation keeps for itself; -1 for none.
    ''' </summary>
    Public Function GetExcludedIndex() As Integer
        Return -1
    End Function

End Class
