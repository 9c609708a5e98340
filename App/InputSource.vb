''' <summary>
''' A frame rate choice of the settings window, by name, and the helpers that fill and read the
''' frame rate and resolution combos.
''' </summary>
Public Class InputSource
    Public Name As String

    ''' <summary>
    ''' The frame rate in use; Nothing until set.
    ''' </summary>
    Public Shared Current As InputSource

    Public Structure InputRange
        Public Width As Integer
        Public Height As Integer

        Public Overrides Function ToString() As String
            Return Width & " x " & Height
        End Function
    End Structure

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' The selected resolution, or an empty range when none is selected.
    ''' </summary>
    Public Shared Function GetResolution(ByVal combo As ComboBox) As InputRange
        If TypeOf combo.SelectedItem Is InputRange Then Return CType(combo.SelectedItem, InputRange)
        Return New InputRange
    End Function

    ''' <summary>
    ''' Fills the combo with the list and selects the entry of that name.
    ''' </summary>
    Public Shared Sub SelectFrameRate(ByVal combo As ComboBox, ByVal name As String, ByVal list() As InputSource)
        combo.Items.Clear()
        combo.Items.AddRange(list)
        For Each item As InputSource In list
            If item.Name = name Then combo.SelectedItem = item
        Next
    End Sub

    ''' <summary>
    ''' Selects the resolution of that size, if the combo holds it.
    ''' </summary>
    Public Shared Sub SelectResolution(ByVal combo As ComboBox, ByVal width As Integer, ByVal height As Integer)
        For Each item As Object In combo.Items
            If TypeOf item Is InputRange AndAlso CType(item, InputRange).Width = width AndAlso CType(item, InputRange).Height = height Then
                combo.SelectedItem = item
            End If
        Next
    End Sub
End Class
