''' <summary>
''' Managed contract for something drawn between two CallPanelBase panels with an opacity and a
''' SlimDX transform per panel. It reports index, total, transform, projection and state, and
''' attaches, detaches, binds and unbinds a VideoShader2.
''' </summary>
Friend Interface IDrawable
    Sub Draw(ByVal opacity As Single, ByVal source As CallPanelBase, ByVal sourceTransform As SlimDX.Matrix, ByVal target As CallPanelBase, ByVal targetTransform As SlimDX.Matrix)
    Function GetIndex() As Integer
    Function GetTotal() As Integer
    Function GetTransform() As SlimDX.Matrix
    Function GetProjection() As SlimDX.Matrix
    Function IsVisible() As Boolean
    Function IsEnabled() As Boolean
    Sub Attach(ByVal shader As VideoShader2)
    Sub Detach(ByVal shader As VideoShader2)
    Sub Bind(ByVal shader As VideoShader2)
    Sub Unbind(ByVal shader As VideoShader2)
End Interface
