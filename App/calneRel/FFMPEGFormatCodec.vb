' Wraps a format XML node that names a codec, holds a list of bitRate entries and a selectedIndex
' attribute choosing one of them. The constructor reads the codec attribute, the selected index
' and each bitRate child into FFMPEGFormatBitrate objects. It keeps the node so the Bitrate setter
' can write a new choice back into the document as selectedIndex. FillBitRates lists the entries
' in a combo box and preselects the current one.
Namespace calneRel
Public Class FFMPEGFormatCodec

    ''' <summary>
    ''' Create a new instance using the specific XmlNode
    ''' </summary>
    ''' <param name="n">The XmlNode to use</param>
    Public Sub New(ByVal n As System.Xml.XmlNode)
        Me.xmlNode = n
        If Not n Is Nothing Then


            Dim c As System.Xml.XmlNode = n.Attributes.GetNamedItem("codec")
            If Not c Is Nothing Then
                Me.mCodec = c.InnerText
            End If

            Dim sel As System.Xml.XmlNode = n.Attributes.GetNamedItem("selectedIndex")
            If Not sel Is Nothing Then
                Dim temp As Integer
                ' On text that is not a number, TryParse sets temp to 0, so the first bitrate is
                ' selected.
                Integer.TryParse(sel.InnerText, temp)
                Me.mSelectedBitRate = temp
            End If

            Dim br As System.Xml.XmlNode
            For Each br In n.SelectNodes("bitRate")
                Me.mBitrate.Add(New FFMPEGFormatBitrate(br))
            Next

        End If

    End Sub


    Private mCodec As String = "unknown"
    Private mBitrate As New List(Of FFMPEGFormatBitrate)
    Private mSelectedBitRate As Integer = 0
    Dim xmlNode As Xml.XmlNode

    ''' <summary>
    ''' Set/Get the FFPMEGFormatBitrate associated with this object
    ''' </summary>
    Public Property Bitrate As FFMPEGFormatBitrate
        Get
            ' An index past the end, such as selectedIndex 3 with two entries, returns Nothing
            ' instead of throwing.
            If Me.mBitrate.Count > Me.mSelectedBitRate Then
                Return Me.mBitrate(Me.mSelectedBitRate)
            End If
            Return Nothing
        End Get
        Set(value As FFMPEGFormatBitrate)
            ' Nothing falls back to the first entry, and with no entries the selection stays
            ' unchanged.
            If value Is Nothing Then
                If Me.mBitrate.Count > 0 Then
                    value = Me.mBitrate(0)
                Else
                    Exit Property
                End If


            End If
            ' When the object was built from Nothing there is no node to store the choice in, so
            ' the setter changes nothing, not even mSelectedBitRate.
            If Me.xmlNode Is Nothing Then

                Exit Property
            End If

            Dim i As Integer
            For i = 0 To Me.mBitrate.Count - 1
                ' Entries are matched by their Value text, not by reference, so an equal-valued
                ' object from elsewhere selects the first match in this list.
                If value.Value = Me.mBitrate(i).Value Then
                    Exit For
                End If
            Next
            ' With no match the loop leaves i equal to Count, for example 3 for three entries, so
            ' an unknown value is ignored.
            If i = Me.mBitrate.Count Then
                Exit Property
            End If

            Dim b As Xml.XmlNode = Me.xmlNode.Attributes.GetNamedItem("selectedIndex")
            If b Is Nothing Then
                b = Me.xmlNode.OwnerDocument.CreateAttribute("selectedIndex")
                Me.xmlNode.Attributes.Append(b)
            End If
            Me.mSelectedBitRate = i
            ' The integer is converted to text implicitly, for example 2 becomes "2".
            b.InnerText = Me.mSelectedBitRate
        End Set
    End Property

    ''' <summary>
    ''' Returns the selected codec name for this object
    ''' </summary>
    Public ReadOnly Property Codec As String
        Get
            Return Me.mCodec
        End Get
    End Property


    ''' <summary>
    ''' Fill a combo box with a list of bitrates
    ''' </summary>
    ''' <param name="cbo">The combo box to fill with bitrates</param>
    Public Sub FillBitRates(ByVal cbo As System.Windows.Forms.ComboBox)
        cbo.Items.Clear()
        cbo.DisplayMember = "Name"
        ' Read once, so each added item can be compared by reference with the current selection.
        Dim current = Me.Bitrate
        Dim br As FFMPEGFormatBitrate
        For Each br In Me.mBitrate
            cbo.Items.Add(br)
            If Object.ReferenceEquals(br, current) Then
                cbo.SelectedIndex = cbo.Items.Count - 1
            End If
        Next
        ' If the stored index matched no entry, the first item is selected instead.
        If cbo.SelectedIndex = -1 And cbo.Items.Count > 0 Then
            cbo.SelectedIndex = 0
        End If
    End Sub
End Class
End Namespace
