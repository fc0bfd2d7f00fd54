''' <summary>
''' Checks the state the harness's start leaves: the host sent 41 and 43, turnouts W1 to W4 with
''' their states, both locos and both cameras listed, Timer3 and Timer5 running, and the data file
''' written.
''' </summary>
<Collection("program")>
Public Class StartTests
    Private ReadOnly h As Harness

    Public Sub New(harness As Harness)
        h = harness
    End Sub

    <Fact>
    Public Sub StartConnectsAndFillsTheLists()
        Assert.Contains("41;0", h.Commands("41"))
        Assert.Contains("43;0", h.Commands("43"))
        Assert.Equal({"W1=0", "W2=1", "W3=0", "W4=2"}, h.StartTurnouts)
        Assert.Equal({"Lok1", "Lok2"}, h.Run(Function() h.Form.LokAuswahl.Items.Cast(Of String)().ToArray()))
        Assert.Equal({"Cam1", "Cam2"}, h.Run(Function() h.Form.kameraauswahl.Items.Cast(Of String)().ToArray()))
        Assert.True(h.Run(Function() h.Form.Timer3.Enabled AndAlso h.Form.Timer5.Enabled))
        Assert.True(File.Exists(Clients.DataFile))
    End Sub
End Class
