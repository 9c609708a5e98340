' COM interface grouping five device settings: video standard, format, preset, output and input.
' Each group has a count getter, an indexed getter, a current-value getter and a setter, and
' IsEnabled stands apart. Indices are UInteger to match the UInteger counts, and every call
' returns its HRESULT as an Integer through PreserveSig.
Imports System.Runtime.InteropServices

<Guid("4D6D4889-7072-4014-9D44-85A569C195D1"),
 InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Friend Interface IVideoFormatControl
    ''' <summary>
    ''' GetCount counts the video standards and pairs with GetStandardAt.
    ''' </summary>
    <PreserveSig()>
    Function GetCount(ByRef count As UInteger) As Integer
    <PreserveSig()>
    Function GetStandardAt(ByVal index As UInteger, ByRef standard As calneRel.MV_VIDEO_STANDARD) As Integer
    <PreserveSig()>
    Function GetCurrentStandard(ByRef standard As calneRel.MV_VIDEO_STANDARD) As Integer
    <PreserveSig()>
    Function SetCurrentStandard(ByVal standard As calneRel.MV_VIDEO_STANDARD) As Integer
    <PreserveSig()>
    Function GetFormatCount(ByRef count As UInteger) As Integer
    ''' <summary>
    ''' VideoFormat2 is an Integer enum, so it crosses as a 32-bit value.
    ''' </summary>
    <PreserveSig()>
    Function GetFormatAt(ByVal index As UInteger, ByRef format As VideoFormat2) As Integer
    <PreserveSig()>
    Function GetCurrentFormat(ByRef format As VideoFormat2) As Integer
    <PreserveSig()>
    Function SetCurrentFormat(ByVal format As VideoFormat2) As Integer
    <PreserveSig()>
    Function GetPresetCount(ByRef count As UInteger) As Integer
    <PreserveSig()>
    Function GetPresetAt(ByVal index As UInteger, ByRef preset As VideoPreset) As Integer
    <PreserveSig()>
    Function GetCurrentPreset(ByRef preset As VideoPreset) As Integer
    <PreserveSig()>
    Function SetCurrentPreset(ByVal preset As VideoPreset) As Integer
    <PreserveSig()>
    Function GetOutputCount(ByRef count As UInteger) As Integer
    <PreserveSig()>
    Function GetOutputAt(ByVal index As UInteger, ByRef output As VideoOutput) As Integer
    <PreserveSig()>
    Function GetCurrentOutput(ByRef output As VideoOutput) As Integer
    <PreserveSig()>
    Function SetCurrentOutput(ByVal output As VideoOutput) As Integer
    ''' <summary>
    ''' The input group uses ResultCode values as its item type.
    ''' </summary>
    <PreserveSig()>
    Function GetInputCount(ByRef count As UInteger) As Integer
    <PreserveSig()>
    Function GetInputAt(ByVal index As UInteger, ByRef input As ResultCode) As Integer
    <PreserveSig()>
    Function GetCurrentInput(ByRef input As ResultCode) As Integer
    <PreserveSig()>
    Function SetCurrentInput(ByVal input As ResultCode) As Integer
    ''' <summary>
    ''' A ByRef Boolean marshals by default as a four-byte Win32 BOOL.
    ''' </summary>
    <PreserveSig()>
    Function IsEnabled(ByRef enabled As Boolean) As Integer
End Interface
