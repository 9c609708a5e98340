''' <summary>
''' The type of AppState.Transitions: the transition effects (CreateEffect) and, for each transition button, the
''' transition and duration it runs, chosen from the button's context menu.
''' </summary>
Friend Class TransitionStore

    ''' <summary>
    ''' The durations (ms) a transition button's menu offers.
    ''' </summary>
    Public Shared ReadOnly Durations As Integer() = {250, 500, 1000, 2000, 3000}

    Private ReadOnly m_Buttons As New Dictionary(Of Control, KeyValuePair(Of calneRel.TransitionEffect, Integer))
    Private ReadOnly m_Menus As New Dictionary(Of ContextMenuStrip, Control)

    ''' <summary>
    ''' A new effect for the transition; Merge is drawn by its own class, and a cut needs none.
    ''' </summary>
    Public Function CreateEffect(ByVal effect As calneRel.TransitionEffect) As IDrawable
        If effect = calneRel.TransitionEffect.Cut Then Return Nothing
        If effect = calneRel.TransitionEffect.Merge Then Return New MergeTransition
        Return New TransitionDrawable(effect)
    End Function

    ''' <summary>
    ''' Fills the button's menu with the effects (or, with durationOnly, none) and the durations;
    ''' a click stores the choice for the button.
    ''' </summary>
    Public Sub FillMenu(ByVal menu As ContextMenuStrip, ByVal button As Control, ByVal durationOnly As Boolean)
        m_Menus(menu) = button
        If Not durationOnly Then
            For Each effect As calneRel.TransitionEffect In [Enum].GetValues(GetType(calneRel.TransitionEffect))
                Dim chosen As calneRel.TransitionEffect = effect
                menu.Items.Add(effect.ToString, Nothing, Sub()
                                                             Dim duration As Integer
                                                             Dim current As calneRel.TransitionEffect
                                                             Me.GetTransition(button, current, duration)
                                                             Me.StoreTransition(button, chosen, duration)
                                                         End Sub)
            Next
            menu.Items.Add(New ToolStripSeparator)
        End If
        For Each d As Integer In Durations
            Dim chosen As Integer = d
            menu.Items.Add(d & " ms", Nothing, Sub()
                                                   Dim duration As Integer
                                                   Dim current As calneRel.TransitionEffect = calneRel.TransitionEffect.Fade
                                                   Me.GetTransition(button, current, duration)
                                                   Me.StoreTransition(button, current, chosen)
                                               End Sub)
        Next
    End Sub

    ''' <summary>
    ''' Forgets the menu and its button.
    ''' </summary>
    Public Sub ForgetMenu(ByVal menu As ContextMenuStrip)
        Dim button As Control = Nothing
        If m_Menus.TryGetValue(menu, button) Then
            m_Menus.Remove(menu)
            m_Buttons.Remove(button)
        End If
    End Sub

    ''' <summary>
    ''' The transition and duration stored for the button; both are left as passed while none is
    ''' stored.
    ''' </summary>
    Public Sub GetTransition(ByVal button As Control, ByRef effect As calneRel.TransitionEffect, ByRef duration As Integer)
        Dim stored As KeyValuePair(Of calneRel.TransitionEffect, Integer)
        If button IsNot Nothing AndAlso m_Buttons.TryGetValue(button, stored) Then
            effect = stored.Key
            duration = stored.Value
        End If
    End Sub

    Public Sub StoreTransition(ByVal button As Control, ByVal effect As calneRel.TransitionEffect, ByVal duration As Integer)
        If button IsNot Nothing Then m_Buttons(button) = New KeyValuePair(Of calneRel.TransitionEffect, Integer)(effect, duration)
    End Sub

End Class
