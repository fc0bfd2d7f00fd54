''' <summary>Loco control: loco and camera choice, slider, stop, re-reading, arrow keys and joypad.</summary>
<Collection("program")>
Public Class LocoTests
    ''' <summary>
    ''' This is the shared harness fixture: host and form state outlive each test, so these tests
    ''' put back the speeds, turnouts and check boxes they change.
    ''' </summary>
    Private ReadOnly h As Harness

    Public Sub New(harness As Harness)
        h = harness
    End Sub

    ''' <summary>A key press as the form receives it; call on the UI thread.</summary>
    Private Sub KeyDown(key As Keys)
        ' OnKeyDown is protected, so reflection calls it on the form itself.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(h.Form, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>Points the joypad stand-in at a file holding "x y z".</summary>
    Private Sub UseJoystick(position As String)
        Dim joystick As String = Path.Combine(h.DataDir, "joystick.txt")
        File.WriteAllText(joystick, position)
        ' The same file is rewritten by each joypad test, so each one sets its own position before
        ' switching the joypad on.
        Environment.SetEnvironmentVariable("VELSADEX_JOYSTICK", joystick)
    End Sub

    <Fact>
    Public Sub LocoIsChosenAndDrivenBySliderAndStop()
        ' The host's speed for Lok2 is set first, so choosing Lok2 must read 120 back from the
        ' host.
        h.Host.Execute("371;Lok2;1;120")
        h.Run(Sub() h.Form.LokAuswahl.SelectedIndex = 1)
        Assert.Equal(120, h.Run(Function() h.Form.TrackBar1.Value))
        ' The km/h figure is the speed divided by 3.2, cut to a whole number: 120 / 3.2 = 37.5,
        ' shown as 37.
        Assert.Equal("120 mm/s 37 km/h", h.Run(Function() h.Form.Label12.Text))
        Assert.Contains("131;0;Lok2", h.Commands("131;0;Lok2"))
        ' Slide fires OnScroll as a drag would, and the new speed is expected on the host at once,
        ' without waiting.
        h.Slide(300)
        Assert.Equal("300", h.Host.Locos("Lok2"))
        ' Button2 is expected to set the speed to 0.
        h.Run(Sub() h.Form.Button2.PerformClick())
        Assert.Equal("0", h.Host.Locos("Lok2"))

        h.Run(Sub() h.Form.kameraauswahl.SelectedIndex = 1)
        Assert.Equal("Cam2", h.Host.Camera)
        h.Run(Sub() h.Form.Neu_einlesen_lok_kamera.PerformClick())
        ' Re-reading is expected to fall back to the first loco and the first camera, Lok1 and
        ' Cam1.
        Assert.Equal({"Lok1", "Cam1"}, {h.Run(Function() h.Form.LokAuswahl.Text), h.Host.Camera})
        ' This puts the host's selection back on Lok1.
        h.Host.SelectObjects("Lok1")
    End Sub

    <Fact>
    Public Sub ArrowKeysChangeTheSpeedOfTheChosenLoco()
        Dim press = Sub(key As Keys) h.Run(Sub() KeyDown(key))
        h.Run(Sub()
                  h.Form.LokAuswahl.SelectedIndex = 0
                  h.Form.CheckBox2.Checked = True
              End Sub)
        ' Without KeyPreview, keys would go to the focused control instead of the form's
        ' OnKeyDown.
        Assert.True(h.Run(Function() h.Form.KeyPreview))
        press(Keys.Right)
        ' The speed is read after the first press, so the test does not depend on where it
        ' started. Two Rights and a Left then leave one net step, and the expected +20 makes that
        ' step 20.
        Dim speed As Integer = CInt(h.Host.Locos("Lok1"))
        press(Keys.Right)
        press(Keys.Right)
        press(Keys.Left)
        Assert.Equal(CStr(speed + 20), h.Host.Locos("Lok1"))
        h.Run(Sub() h.Form.CheckBox2.Checked = False)
        h.Host.Execute("371;Lok1;1;0")
    End Sub

    <Fact>
    Public Sub EnglishShowsTheSpeedInMph()
        UseJoystick("35685 30000 0")
        Try
            h.Run(Sub()
                      h.Form.EnglischToolStripMenuItem.PerformClick()
                      h.Form.LokAuswahl.SelectedIndex = 0
                  End Sub)
            h.Host.Execute("371;Lok1;1;200")
            ' Worked in mph: 200 / 3.2 = 62.5, and 62.5 / 1.609344 ≈ 38.8, shown as 38.
            Harness.WaitFor(Function() h.Run(Function() h.Form.Label12.Text) = "200 mm/s 38 mph", "the speed read from the host")
            Dim byKey = h.Run(Function()
                                  h.Form.CheckBox2.Checked = True
                                  KeyDown(Keys.Right)
                                  Return h.Form.Label12.Text
                              End Function)
            Dim speed As Integer = CInt(h.Host.Locos("Lok1"))
            ' The expected text applies the same formula to whatever speed the key press left.
            Assert.Equal(speed & " mm/s " & Int(speed / 3.2 / 1.609344) & " mph", byKey)
            h.Run(Sub()
                      h.Form.CheckBox2.Checked = False
                      h.Form.CheckBox1.Checked = True
                  End Sub)
            ' The host keeps the text the plug-in sends, so the check is for a prefix of 99.99.
            ' The label shows 100 / 3.2 / 1.609344 ≈ 19.4 as 19.
            Harness.WaitFor(Function() h.Host.Locos("Lok1").StartsWith("99.99"), "the joypad's speed")
            Assert.Equal("100 mm/s 19 mph", h.Run(Function() h.Form.Label12.Text))
        Finally
            ' The joypad, key control and English are switched back off, leaving the shared form
            ' in German for the other tests.
            h.Run(Sub()
                      h.Form.CheckBox1.Checked = False
                      h.Form.CheckBox2.Checked = False
                      h.Form.DeutschToolStripMenuItem.PerformClick()
                  End Sub)
            h.Host.Execute("371;Lok1;1;0")
        End Try
    End Sub

    <Fact>
    Public Sub JoypadDrivesTheLocoAndSwitchesTheNextTurnout()
        UseJoystick("35685 1000 0")
        ' W2 starts at 1, so a switch to 0 on event 150 can be seen.
        h.Host.Execute("305;W2;1")
        h.Run(Sub()
                  h.Form.LokAuswahl.SelectedIndex = 0
                  h.Form.CheckBox1.Checked = True
              End Sub)
        Harness.WaitFor(Function() h.Host.Locos("Lok1").StartsWith("99.99"), "a speed of about 100")
        Harness.WaitFor(Function() h.Run(Function() h.Form.Label12.Text).StartsWith("100 mm/s"), "the speed shown")
        ' With the joypad on, event 150 for Lok1 at W2 is expected to set W2 to 0.
        h.Host.SendEvent("150;Lok1;W2")
        Harness.WaitFor(Function() h.Host.Turnouts("W2")(1) = "0", "W2 switched to 0")
        h.Run(Sub() h.Form.CheckBox1.Checked = False)
        ' After a 150 sent with the joypad off, the following camera events are still expected to
        ' reach the host.
        h.Host.SendEvent("150;Lok1;G1")
        h.Host.SendEvent("40;Cam2")
        Harness.WaitFor(Function() h.Host.Camera = "Cam2", "a pending joypad request used up")
        h.Host.SendEvent("40;Cam1")
        Harness.WaitFor(Function() h.Host.Camera = "Cam1", "Cam1 again")
        ' This puts W2 and Lok1's speed back for later tests.
        h.Host.Execute("305;W2;1")
        h.Host.Execute("371;Lok1;1;0")
    End Sub
End Class
