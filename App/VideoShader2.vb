''' <summary>
''' The colour shader an input or a replay camera is drawn through, and that an IDrawable transition
''' attaches and binds. Each part adds the members it uses in its own partial file.
''' </summary>
Partial Friend Class VideoShader2
End Class
