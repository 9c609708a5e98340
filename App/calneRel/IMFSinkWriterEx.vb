Imports System.Runtime.InteropServices

Namespace calneRel
    ''' <summary>
    ''' Eleven placeholder methods fill the IMFSinkWriter slots before GetTransformForStream.
    ''' Adding, removing or reordering any of them sends the call to the wrong slot. The
    ''' placeholders must never be called.
    ''' </summary>
    <InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    <Guid("588d72ab-5Bc1-496a-8714-b70617141b25")>
    Public Interface IMFSinkWriterEx

        ' Exact method list is irrelevant, as this is a lie to get the method we want.

        ' The trick is to declare the IMFSinkWriter methods to fill up the vtable correctly.

        ' Could be done better but this is just a quick implementation.

        ' For these methods, declare no parameters.

        <PreserveSig()>
        Sub Junk1()

        <PreserveSig()>
        Sub Junk2()

        <PreserveSig()>
        Sub Junk3()

        <PreserveSig()>
        Sub Junk4()

        <PreserveSig()>
        Sub Junk5()

        <PreserveSig()>
        Sub Junk6()

        <PreserveSig()>
        Sub Junk7()

        <PreserveSig()>
        Sub Junk8()

        <PreserveSig()>
        Sub Junk9()

        <PreserveSig()>
        Sub Junk10()

        <PreserveSig()>
        Sub Junk11()

        ' The new method that we want...

        <PreserveSig()>
        Function GetTransformForStream(dwStreamIndex As UInteger, dwTransformIndex As UInteger, ByRef pGuidCategory As Guid, ByRef ppTransform As MediaFoundation.Transform.IMFTransform) As Integer

    End Interface
End Namespace
