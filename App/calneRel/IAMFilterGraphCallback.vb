Imports System.Runtime.InteropServices
Imports DirectShowLib

Namespace calneRel
    ''' <summary>
    ''' The IAMFilterGraphCallback interface enables custom functionality to be performed when the
    ''' IGraphBuilder::Render method is called but some filters in the graph cannot connect.
    ''' IFilterGraph::Render calls the filter graph's IAMFilterGraphCallback::UnableToRender method
    ''' every time it cannot make a connection.
    ''' </summary>
    <ComImport(),
    Guid("56a868fd-0ad4-11ce-b0a3-0020af0ba770"),
    InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IAMFilterGraphCallback
        ' Called each time the IFilterGraph.Render method calls
        ' IFilterGraphCallback.UnableToRender--hr is the HRESULT
        ' of the line of the graph that could not be rendered.
        ' pPin is the unconnectable pin
        <PreserveSig()>
        Function UnableToRender(pPin As IPin) As Integer
    End Interface
End Namespace
