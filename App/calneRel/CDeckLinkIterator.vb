Imports System.Runtime.InteropServices

Namespace calneRel

''' <summary>
''' The creatable face of the DeckLink iterator: New CDeckLinkIterator makes a CDeckLinkIteratorClass
''' and hands back its IDeckLinkIterator.
''' </summary>
<ComImport, Guid("50FB36CD-3063-4B73-BDBB-958087F2D8BA"), CoClass(GetType(CDeckLinkIteratorClass))>
Public Interface CDeckLinkIterator
    Inherits IDeckLinkIterator
End Interface

End Namespace
