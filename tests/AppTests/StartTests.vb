Public Class StartTests

    <Fact>
    Public Sub MainFormStartsEnabledWithItsControls()
        Dim f As New frmmain()
        f.Show()
        Application.DoEvents()
        Assert.True(f.Enabled)
        Assert.Equal("Add Input", f.Button14.Text)
        Assert.Same(f.cmAddInput, f.Button14.ContextMenuStrip)
        Assert.Equal("cmdReplay", f.cmdReplay.Name)
        Assert.Same(f.pInputsLayout, f.pInputHolder.Parent)
        ' The bottom bar: each setup button stands left of the button it sets up, and the data
        ' sources button right of Overlay, each in a column of its own width.
        Assert.True(f.cmdStreamingSetup.Right <= f.cmdStreaming.Left)
        Assert.True(f.cmdMultiCorderSetup.Right <= f.cmdMultiCorderStartStop.Left)
        Assert.True(f.Button26.Right <= f.cmdDataSources.Left)
        f.Close()
    End Sub

End Class
