' Output kinds; Main is 10 while the others run from 0 to 5, so None is the default.
Namespace calneRel

Public Enum OutputType
    None = 0
    Main = 10
    Preview = 2
    Input = 3
    RenderTarget = 4
    [Call] = 5
End Enum

End Namespace
