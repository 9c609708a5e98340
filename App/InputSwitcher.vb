Imports System.Xml

''' <summary>
''' The type of AppState.Channels: the program's input list and switcher. It holds the inputs in
''' number order with their panels in the input area, and which input is in Preview and which is
''' Active (on the output).
''' </summary>
Partial Friend Class InputSwitcher

    Public Delegate Sub ClickHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised when an input is added or removed, or Preview or Active changes.
    ''' </summary>
    Public Event InputsChanged As ClickHandler

    Private ReadOnly m_Holder As Control
    Private ReadOnly m_Inputs As New List(Of CallPanelBase)
    Private ReadOnly m_Panels As New Dictionary(Of CallPanelBase, Panel)
    Private m_Active As CallPanelBase
    Private m_Preview As CallPanelBase

    ''' <summary>
    ''' holder is the input area the panels are laid out in, left to right; without one no panel is shown.
    ''' </summary>
    Public Sub New(Optional ByVal holder As Control = Nothing)
        m_Holder = holder
    End Sub

    ''' <summary>
    ''' A copy, in number order, so it stays valid while inputs are added or removed.
    ''' </summary>
    Public ReadOnly Property Inputs As CallPanelBase()
        Get
            SyncLock m_Inputs
                Return m_Inputs.ToArray()
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property Active As CallPanelBase
        Get
            Return m_Active
        End Get
    End Property

    Public ReadOnly Property Preview As CallPanelBase
        Get
            Return m_Preview
        End Get
    End Property

    Public Function FindInput(ByVal key As Guid) As CallPanelBase
        Return Me.Inputs.FirstOrDefault(Function(input) input.ID = key)
    End Function

    ''' <summary>
    ''' Adds the input at the end of the list. setPreview puts it in Preview, notify raises the
    ''' change event, and showPanel shows its panel in the input area (a caller that shows the
    ''' panel elsewhere passes False).
    ''' </summary>
    Public Sub AddInput(ByVal input As CallPanelBase, ByVal setPreview As Boolean, ByVal notify As Boolean, ByVal showPanel As Boolean)
        SyncLock m_Inputs
            m_Inputs.Add(input)
            input.Number = m_Inputs.Count
        End SyncLock
        If showPanel AndAlso m_Holder IsNot Nothing Then
            Dim p As New Panel With {.Width = 160, .Height = 110, .BackColor = Color.FromArgb(26, 60, 117), .Margin = New Padding(2)}
            input.SetupPanel(p)
            ' The panel grows to hold what the input put in it (the replay input's mini panel, the
            ' mix panel's Fade button).
            p.Height = Fit(p)
            Me.WireClicks(p, input)
            m_Panels(input) = p
            Me.LayoutPanels()
            m_Holder.Controls.Add(p)
        End If
        If setPreview Then
            Me.SetPreview(input)
        ElseIf notify Then
            RaiseEvent InputsChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' The height that holds the control's children, the panels among them grown first to hold theirs.
    ''' </summary>
    Private Shared Function Fit(ByVal c As Control) As Integer
        For Each child As Panel In c.Controls.OfType(Of Panel)()
            child.Height = Fit(child)
        Next
        Return Math.Max(c.Height, c.Controls.Cast(Of Control)().Select(Function(x) x.Bottom).DefaultIfEmpty(0).Max())
    End Function

    ''' <summary>
    ''' Takes the input out of the list, Preview and Active, renumbers the rest and disposes it.
    ''' </summary>
    Public Sub RemoveInput(ByVal input As CallPanelBase)
        SyncLock m_Inputs
            If Not m_Inputs.Remove(input) Then Return
            For i As Integer = 0 To m_Inputs.Count - 1
                m_Inputs(i).Number = i + 1
            Next
        End SyncLock
        Dim p As Panel = Nothing
        If m_Panels.TryGetValue(input, p) Then
            m_Panels.Remove(input)
            p.Dispose()
            Me.LayoutPanels()
        End If
        If input Is m_Preview Then
            m_Preview = Nothing
            Me.UpdateForm(False)
        End If
        If input Is m_Active Then
            m_Active = Nothing
            Me.UpdateForm(True)
        End If
        RaiseEvent InputsChanged(Me, EventArgs.Empty)
        input.Dispose()
    End Sub

    Public Sub SetPreview(ByVal input As CallPanelBase)
        m_Preview = input
        Me.UpdateForm(False)
        RaiseEvent InputsChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Puts the input on the output (the ActiveInput function, a double click on its panel).
    ''' </summary>
    Public Sub SetActive(ByVal input As CallPanelBase)
        m_Active = input
        Me.UpdateForm(True)
        RaiseEvent InputsChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub UpdateForm(ByVal active As Boolean)
        Me.ColourPanels()
        Dim form As calneRel.frmmain = AppHost.MainForm
        If form Is Nothing Then Return
        If active Then form.UpdateActive() Else form.UpdatePreview()
    End Sub

    ''' <summary>
    ''' Panel colours as tally: red on the output, green in Preview.
    ''' </summary>
    Private Sub ColourPanels()
        For Each pair As KeyValuePair(Of CallPanelBase, Panel) In m_Panels
            Dim colour As Color = Color.FromArgb(26, 60, 117)
            If pair.Key Is m_Preview Then colour = Color.FromArgb(0, 140, 60)
            If pair.Key Is m_Active Then colour = Color.FromArgb(180, 20, 20)
            pair.Value.BackColor = colour
        Next
    End Sub

    Private Sub LayoutPanels()
        Dim left As Integer = 0
        For Each input As CallPanelBase In Me.Inputs
            Dim p As Panel = Nothing
            If m_Panels.TryGetValue(input, p) Then
                p.Location = New Point(left + 2, 2)
                left += p.Width + 4
            End If
        Next
    End Sub

    Private Sub WireClicks(ByVal c As Control, ByVal input As CallPanelBase)
        AddHandler c.Click, Sub() Me.SetPreview(input)
        AddHandler c.DoubleClick, Sub() Me.SetActive(input)
        For Each child As Control In c.Controls
            Me.WireClicks(child, input)
        Next
    End Sub

    ''' <summary>
    ''' The master fader (T-bar) position, 0 to 255.
    ''' </summary>
    Friend Fader As Integer

    Friend Sub SetFader(ByVal position As Integer)
        Fader = Math.Max(0, Math.Min(255, position))
    End Sub

    ''' <summary>
    ''' The API state: version, the inputs (each writes its own node), fader, and the web remote's
    ''' dynamic inputs and values.
    ''' </summary>
    Friend Function GetState(ByVal full As Boolean, ByVal compact As Boolean) As ApiState
        Dim doc As New XmlDocument
        Dim root As XmlNode = doc.CreateElement("state")
        doc.AppendChild(root)
        Dim node As XmlNode = doc.CreateElement("version")
        node.InnerText = GetType(InputSwitcher).Assembly.GetName.Version.ToString
        root.AppendChild(node)
        Dim inputsNode As XmlNode = doc.CreateElement("inputs")
        For Each input As CallPanelBase In Me.Inputs
            node = doc.CreateElement("input")
            input.WriteStateXML(node)
            inputsNode.AppendChild(node)
        Next
        root.AppendChild(inputsNode)
        node = doc.CreateElement("fader")
        node.InnerText = Fader.ToString
        root.AppendChild(node)
        If AppState.Bridge IsNot Nothing Then
            Dim dynamicNode As XmlNode = doc.CreateElement("dynamic")
            AppState.Bridge.WriteInputsTo(dynamicNode)
            root.AppendChild(dynamicNode)
        End If
        Return New ApiState(doc.OuterXml)
    End Function

End Class

''' <summary>
''' The program's state as the API returns it.
''' </summary>
Friend Class ApiState
    Friend ReadOnly XML As String
    Friend Sub New(ByVal xml As String)
        Me.XML = xml
    End Sub
End Class
