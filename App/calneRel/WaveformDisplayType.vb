' Lists scope display modes, with None at 0. These are plain values, not flags: Waveform (5) Or
' Parade (10) gives 15, which is Vectorscope.
Namespace calneRel
Public Enum WaveformDisplayType
    None = 0
    Waveform = 5
    WaveformLuma = 6
    Parade = 10
    Vectorscope = 15
    WaveformSplit = 20
    WaveformLumaSplit = 25
    ParadeSplit = 30
    VectorscopeSplit = 40
    WaveformLumaVectorscope = 50
    WaveformLumaVectorscopeSplit = 60
End Enum
End Namespace
