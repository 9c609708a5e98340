''' <summary>
''' Pixel layouts by their bytes in memory, valued as the Direct3D 9 format of that layout:
''' B8G8R8A8 (blue, green, red, alpha) is A8R8G8B8.
''' </summary>
Friend Enum PixelFormats As Integer
    B8G8R8A8 = 21
End Enum
