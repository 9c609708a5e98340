Imports System.Runtime.InteropServices
Imports DirectShowLib

Namespace calneRel
    ''' <summary>
    ''' Downstream filters implement this interface.
    ''' </summary>
    <Guid("56a8689d-0ad4-11ce-b03a-0020af0ba770"),
    InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IMemInputPin
        ''' <summary>
        ''' This method is used by other DirectShow objects to obtain the interface
        ''' for a downstream IMemInputPin. Unconnected input pins must be prepared
        ''' to provide this interface to the upstream pin when the latter calls
        ''' IPin.ConnectetedTo during the connection process.
        ''' </summary>
        ''' <param name="ppAllocator">
        ''' Receives a pointer to the input pin's
        ''' IMemAllocator or IMemAllocatorCallbackTemp
        ''' </param>
        <PreserveSig()>
        Function GetAllocator(ByRef ppAllocator As IMemAllocator) As Integer

        ''' <summary>
        ''' The upstream IMemInputPin::NotifyAllocator calls IPin::NotifyAllocator from
        ''' a downstream filter to set the allocator used by an output pin.
        ''' </summary>
        ''' <param name="pAllocator">
        ''' IMemAllocator or IMemAllocatorCallbackTemp
        ''' interface of the allocator to use.
        ''' </param>
        ''' <param name="bReadOnly">
        ''' Set to true to indicate that samples from the allocator should be treated as
        ''' read-only, false otherwise.
        ''' </param>
        <PreserveSig()>
        Function NotifyAllocator(pAllocator As IMemAllocator, bReadOnly As Boolean) As Integer

        ''' <summary>
        ''' This method retrieves the allocator requirements of the downstream filter.
        ''' </summary>
        ''' <param name="pProps">
        ''' Pointer to an ALLOCATOR_PROPERTIES structure.
        ''' </param>
        <PreserveSig()>
        Function GetAllocatorRequirements(ByRef pProps As AllocatorProperties) As Integer

        ''' <summary>
        ''' This method is used by the upstream peer to deliver data to the input pin.
        ''' </summary>
        ''' <param name="pSample">IMediaSample interface.</param>
        <PreserveSig()>
        Function Receive(pSample As IMediaSample) As Integer

        ''' <summary>
        ''' An upstream filter calls this method to deliver a list of samples to the pins.
        ''' The samples should be processed in the order of the array.
        ''' </summary>
        ''' <param name="pSamples">
        ''' An array of IMediaSample interfaces. Applications should not modify the array
        ''' .  The caller allocates and de-allocates the array. It need not remain valid
        ''' after the method returns.
        ''' </param>
        ''' <param name="nSamples">Number of samples in the array.</param>
        ''' <param name="nSamplesProcessed">
        ''' If the IMemInputPin::ReceiveMultiple method succeeds  number of samples
        ''' processed.
        ''' If the method returns an error code, nSamplesProcessed indicates the
        ''' position in the array where the error occurred. For example, if the error
        ''' occurred on the third sample in the array, nSamplesProcessed will be 2.
        ''' If the method is successful, nSamplesProcessed will equal nSamples.
        ''' </param>
        <PreserveSig()>
        Function ReceiveMultiple(<[In](), MarshalAs(UnmanagedType.LPArray, SizeParamIndex:=1)> pSamples As IMediaSample(), nSamples As Integer, ByRef nSamplesProcessed As Integer) As Integer

        ''' <summary>
        ''' Query a receiving pin whether its Receive method can block.
        ''' </summary>
        ''' <returns>
        ''' S_OK           Function successful
        ''' S_FALSE        Receive method can block
        ''' </returns>
        <PreserveSig()>
        Function ReceiveCanBlock() As Integer
    End Interface
End Namespace
