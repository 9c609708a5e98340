' VideoShader2's render-target flag: the flag the mix sets on its own shader, and its release.
Partial Friend Class VideoShader2
    Implements IDisposable

    ''' <summary>
    ''' Set for a shader that draws a picture already in output colours (a render target).
    ''' </summary>
    Friend zn As Boolean

    ''' <summary>
    ''' Over the memory renderer a shader holds no device resources.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
