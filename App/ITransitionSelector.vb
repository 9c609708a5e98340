''' <summary>
''' Managed contract for choosing among CallPanelBase panels. It sets a transition effect and
''' duration globally or per panel, removes or selects by index or panel, and reports the current
''' panel, the next panel and the count.
''' </summary>
Friend Interface ITransitionSelector
    Sub SetTransition(ByVal effect As calneRel.TransitionEffect, ByVal duration As Integer)
    Sub SetTransitionFor(ByVal panel As CallPanelBase, ByVal effect As calneRel.TransitionEffect, ByVal duration As Integer)
    Sub RemoveAt(ByVal index As Integer)
    Sub RemoveItem(ByVal panel As CallPanelBase)
    Sub SelectAt(ByVal index As Integer)
    Sub SelectItem(ByVal panel As CallPanelBase)
    Function GetCurrent() As CallPanelBase
    Function GetNext() As CallPanelBase
    Function GetCount() As Integer
End Interface
