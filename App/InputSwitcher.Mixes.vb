''' <summary>
''' The input list's part for the mix inputs: each is registered with its index (Mix1, Mix2, …),
''' and inputs are found by number for a mix's stored preview and output.
''' </summary>
Partial Friend Class InputSwitcher

    ''' <summary>
    ''' The most mix inputs the program holds at once.
    ''' </summary>
    Public Const MaxMixes As Integer = 3

    Private ReadOnly m_Mixes As New List(Of MixInput)

    ''' <summary>
    ''' Fails with MIX_MAXIMUM_REACHED when no further mix can be added.
    ''' </summary>
    Public Sub CheckMixRoom()
        SyncLock m_Mixes
            If m_Mixes.Count >= MaxMixes Then Throw New calneRel.CALNERELException(calneRel.CALNERELError.MIX_MAXIMUM_REACHED, "MixInput", Nothing)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Registers a mix and gives it the lowest free index.
    ''' </summary>
    Public Sub AddMix(ByVal mix As MixInput)
        SyncLock m_Mixes
            m_Mixes.Add(mix)
        End SyncLock
        Me.IndexMixes()
    End Sub

    Public Sub RemoveMix(ByVal mix As MixInput)
        SyncLock m_Mixes
            m_Mixes.Remove(mix)
        End SyncLock
        Me.IndexMixes()
    End Sub

    Private Sub IndexMixes()
        Dim mixes As MixInput()
        SyncLock m_Mixes
            mixes = m_Mixes.ToArray()
        End SyncLock
        For i As Integer = 0 To mixes.Length - 1
            mixes(i).SetIndex(i)
        Next
    End Sub

    ''' <summary>
    ''' An input's title changed: its panel and the lists that show it are brought up to date.
    ''' </summary>
    Public Sub UpdateTitle(ByVal input As CallPanelBase)
        input.RefreshTitle()
        RaiseEvent InputsChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' A mix's preview or output changed: the preview and output canvases show the new picture.
    ''' </summary>
    Public Sub RefreshCanvases()
        Dim form As calneRel.frmmain = AppHost.MainForm
        If form Is Nothing OrElse Not form.IsHandleCreated Then Return
        form.BeginInvoke(New MethodInvoker(AddressOf form.UpdateActive))
        form.BeginInvoke(New MethodInvoker(AddressOf form.UpdatePreview))
    End Sub

    ''' <summary>
    ''' The input with this number (from 1), or Nothing.
    ''' </summary>
    Public Function FindByNumber(ByVal number As Integer) As CallPanelBase
        Return Me.Inputs.FirstOrDefault(Function(input) input.Number = number)
    End Function

End Class
