''' <summary>What the host tells the program on the event link, and the selection it follows.</summary>
<Collection("program")>
Public Class EventTests
    Private ReadOnly h As Harness

    Public Sub New(harness As Harness)
        h = harness
    End Sub

    <Fact>
    Public Sub FallbackTurnoutIsPutBackToItsTarget()
        h.Run(Sub()
                  ' Row 0's fourth column is set to 1 as the turnout's target before the event
                  ' arrives.
                  h.Form.Liste_Neu_Laden1.PerformClick()
                  h.Form.ListView1.Items(0).SubItems(3).Text = "1"
              End Sub)
        h.Host.SendEvent("151;Lok1;W1")
        ' Event 151 on W1 is expected to make the plug-in send 305;W1;1. The next line puts W1
        ' back to 0.
        Harness.WaitFor(Function() h.Host.Turnouts("W1")(1) = "1", "305;W1;1")
        h.Host.Execute("305;W1;0")
    End Sub

    <Fact>
    Public Sub CameraEventSelectsTheCamera()
        h.Host.SendEvent("40;Cam2")
        Harness.WaitFor(Function() h.Run(Function() h.Form.kameraauswahl.Text) = "Cam2", "Cam2 chosen")
        Harness.WaitFor(Function() h.Host.Camera = "Cam2", "271;Cam2")
        h.Host.SendEvent("40;Cam1")
        Harness.WaitFor(Function() h.Host.Camera = "Cam1", "271;Cam1")
    End Sub

    <Fact>
    Public Sub SelectionOnTheLayoutSelectsTheTurnoutRow()
        ' Selecting W3 on the host, which 130 then answers, is expected to name W3 on Button9 and
        ' select row 2.
        h.Host.SelectObjects("W3")
        Harness.WaitFor(Function() h.Run(Function() h.Form.Button9.Text) = "W3", "Button9 to name W3")
        Assert.True(h.Run(Function() h.Form.ListView1.Items(2).Selected))
        h.Host.SelectObjects("Lok1")
    End Sub
End Class
