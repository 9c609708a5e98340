' Dual COM interface that sets and reads a color as red, green and blue Integers, opens, closes,
' resets and flushes, and gets or sets a calneRel.BFVideoMode. PreserveSig returns each HRESULT,
' and the dual layout places these methods after the IDispatch slots.
Imports System.Runtime.InteropServices

<ComImport(),
 InterfaceType(ComInterfaceType.InterfaceIsDual),
 Guid("2ea965da-51bd-4bdd-94cf-6a4d6541260c")>
Friend Interface IVideoSettings
    <PreserveSig()>
    Function SetColor(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer) As Integer
    <PreserveSig()>
    Function GetColor(ByRef red As Integer, ByRef green As Integer, ByRef blue As Integer) As Integer
    <PreserveSig()>
    Function Open() As Integer
    <PreserveSig()>
    Function Close() As Integer
    <PreserveSig()>
    Function Reset() As Integer
    <PreserveSig()>
    Function Flush() As Integer
    <PreserveSig()>
    Function GetVideoMode(ByRef mode As calneRel.BFVideoMode) As Integer
    <PreserveSig()>
    Function SetVideoMode(ByVal mode As calneRel.BFVideoMode) As Integer
End Interface
