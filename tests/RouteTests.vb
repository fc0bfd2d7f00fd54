''' <summary>The route list, its turnout list editor, running routes and recording a run.</summary>
<Collection("program")>
Public Class RouteTests
    Private ReadOnly h As Harness

    Public Sub New(harness As Harness)
        h = harness
        ' Removing the saved file and reloading means the route list holds only what the test
        ' itself adds.
        If File.Exists(RouteFile) Then File.Delete(RouteFile)
        h.Run(Sub() h.Form.Strecken_laden.PerformClick())
    End Sub

    Private ReadOnly Property RouteFile As String
        Get
            ' The route file is the data file name with 3.strecken appended, alongside the turnout
            ' list's 3.weichen.
            Return Clients.DataFile & "3.strecken"
        End Get
    End Property

    Private Sub NewRoute(name As String)
        h.Press(Function() h.Form.Neue_strecke_erstellen)
        Harness.Type(name)
        ' Row text is the columns joined by |, so a row starting with the name and | is exactly
        ' that route, not a longer name such as Nordost.
        Harness.WaitFor(Function() h.Rows(Function() h.Form.ListView2).Any(Function(r) r.StartsWith(name & "|")), "route " & name)
    End Sub

    Private Sub SelectRoute(index As Integer)
        h.Run(Sub()
                  For Each item As ListViewItem In h.Form.ListView2.Items
                      ' Selects only the row at index and clears every other, so a selection from
                      ' an earlier step can't add a second route.
                      item.Selected = item.Index = index
                  Next
              End Sub)
    End Sub

    Private Function Route(index As Integer) As String()
        ' As the tests use them: 0 name, 1 loco, 2 speed or MBS, 3 turnout list, 4 a Ja/Nein
        ' column that reads Nein after stopping, 6 recorded tracks, 7 recorded times.
        Return h.Rows(Function() h.Form.ListView2)(index).Split("|"c)
    End Function

    ''' <summary>A route for Lok1 at 100 mm/s that switches W1 to 1 and then W3 to 0.</summary>
    Private Sub RouteWithTurnouts()
        NewRoute("Nord")
        SelectRoute(0)
        h.Run(Sub()
                  h.Form.LokAuswahl.SelectedIndex = 0
                  h.Form.ListView2.Items(0).SubItems(3).Text = "W1,1,W3,0"
              End Sub)
        h.Slide(100)
    End Sub

    <Fact>
    Public Sub RoutesAreMadeRenamedDeletedSavedAndLoaded()
        NewRoute("Nord")
        NewRoute("Süd")
        SelectRoute(1)
        ' Strecken_Edit renames the selected row 1, so West replaces Süd.
        h.Press(Function() h.Form.Strecken_Edit)
        Harness.Type("West")
        Harness.WaitFor(Function() Route(1)(0) = "West", "the new name")
        ' Saving before the delete keeps Nord and West in the file, so the delete changes only the
        ' window and the reload brings West back.
        h.Run(Sub() h.Form.Strecken_Speichern.PerformClick())
        h.Run(Sub() h.Form.Strecken_Löschen.PerformClick())
        Assert.Equal({"Nord"}, h.Rows(Function() h.Form.ListView2).Select(Function(r) r.Split("|"c)(0)))
        ' No row is selected after the deletion; the route kept for editing is then the first.
        h.Press(Function() h.Form.Strecken_Edit)
        Harness.Type("Ost")
        Harness.WaitFor(Function() Route(0)(0) = "Ost", "the first route renamed")
        ' The rename to Ost was never saved, so the reload shows the saved Nord and West.
        h.Run(Sub() h.Form.Strecken_laden.PerformClick())
        Assert.Equal({"Nord", "West"}, h.Rows(Function() h.Form.ListView2).Select(Function(r) r.Split("|"c)(0)))

        h.Press(Function() h.Form.Button3)
        ' The reply 6 deletes the route file and empties the list.
        Assert.Equal("Soll Datei Streckenliste gelöschtt werden? ", Harness.Answer(6))
        Harness.WaitFor(Function() Not File.Exists(RouteFile), "the route file to go")
        Assert.Empty(h.Rows(Function() h.Form.ListView2))
    End Sub

    <Fact>
    Public Sub LocoAndSpeedAreSetForTheRoute()
        RouteWithTurnouts()
        h.Press(Function() h.Form.Setze_Lok_Tempo)
        ' The reply 6 copies the chosen Lok1 and the slider's 100 into the route; the reply 7 sets
        ' the speed column to MBS instead.
        Harness.Answer(6)
        Harness.WaitFor(Function() Route(0)(2) = "100", "the speed")
        Assert.Equal("Lok1", Route(0)(1))
        h.Press(Function() h.Form.Setze_Lok_Tempo)
        Harness.Answer(7)
        Harness.WaitFor(Function() Route(0)(2) = "MBS", "MBS to drive")
    End Sub

    <Fact>
    Public Sub TurnoutListOfTheRouteIsEditedAndStored()
        RouteWithTurnouts()
        h.Run(Sub() h.Form.Weichen_Liste_bearbeiten.PerformClick())
        ' The route's comma list W1,1,W3,0 becomes one row per turnout and its state.
        Assert.Equal({"W1|1", "W3|0"}, h.Rows(Function() h.Form.ListView3))

        h.Host.SelectObjects("W4")
        ' Selecting W4 on the host puts its name on Button9; it is polled until it shows.
        Harness.WaitFor(Function() h.Run(Function() h.Form.Button9.Text) = "W4", "W4 taken from the layout")
        ' The selection is cleared first; the added entry then lands as the last row, index 2.
        h.Run(Sub() h.Form.ListView3.SelectedItems.Clear())
        h.Press(Function() h.Form.Button9)
        Harness.Type("2")
        Harness.WaitFor(Function() h.Rows(Function() h.Form.ListView3).Length = 3, "W4 added")
        Assert.Equal("W4|2", h.Rows(Function() h.Form.ListView3)(2))

        h.Run(Sub() h.Form.ListView3.Items(2).Selected = True)
        ' Button8 moves the selected W4 up from index 2 to 1, and Button7 moves it back down; the
        ' second move shows the selection follows the moved row.
        h.Run(Sub() h.Form.Button8.PerformClick())
        Assert.Equal({"W1|1", "W4|2", "W3|0"}, h.Rows(Function() h.Form.ListView3))
        h.Run(Sub() h.Form.Button7.PerformClick())
        Assert.Equal({"W1|1", "W3|0", "W4|2"}, h.Rows(Function() h.Form.ListView3))

        h.Press(Function() h.Form.Button5)
        Harness.Type("1")
        ' Button5 changes the selected W4's state from 2 to 1.
        Harness.WaitFor(Function() h.Rows(Function() h.Form.ListView3)(2) = "W4|1", "W4 edited")
        ' Deleting row 0 (W1) and writing back with wlsetzen leaves W3,0,W4,1 in column 3, pairs
        ' joined by commas.
        h.Run(Sub()
                  h.Form.ListView3.Items(0).Selected = True
                  h.Form.wl_löschen.PerformClick()
                  h.Form.wlsetzen.PerformClick()
              End Sub)
        Assert.Equal("W3,0,W4,1", Route(0)(3))
        h.Run(Sub() h.Form.Button4.PerformClick())
        ' Button4 empties the editor list.
        Assert.Empty(h.Rows(Function() h.Form.ListView3))
        ' Puts the host's selection back on Lok1 after W4 was picked.
        h.Host.SelectObjects("Lok1")
    End Sub

    <Fact>
    Public Sub RunningRouteSwitchesItsNextTurnoutOnEachArrival()
        RouteWithTurnouts()
        h.Run(Sub()
                  h.Form.ListView2.Items(0).SubItems(1).Text = "Lok1"
                  h.Form.ListView2.Items(0).SubItems(2).Text = "100"
              End Sub)
        ' W1 and W3 are first set opposite to the route's targets, so each switch can be seen.
        h.Host.Execute("305;W1;0")
        h.Host.Execute("305;W3;1")
        h.Run(Sub() h.Form.Strte_Strecke.PerformClick())
        Assert.Equal("100", h.Host.Locos("Lok1"))
        Assert.True(h.Host.Running)
        h.Host.SendEvent("150;Lok1;W1")
        ' The event naming Lok1 and W1 switches only W1; W3 keeps 1 until its own event, so the
        ' route works through its list in order.
        Harness.WaitFor(Function() h.Host.Turnouts("W1")(1) = "1", "W1 switched to 1")
        Assert.Equal("1", h.Host.Turnouts("W3")(1))
        h.Host.SendEvent("150;Lok1;W3")
        Harness.WaitFor(Function() h.Host.Turnouts("W3")(1) = "0", "W3 switched to 0")
        ' Label13 shows the last turnout and state sent, joined by a semicolon.
        Assert.Equal("W3;0", h.Run(Function() h.Form.Label13.Text))
        h.Run(Sub() h.Form.Stoppe_Strecke.PerformClick())
        Assert.Equal("0", h.Host.Locos("Lok1"))
        ' After the stop W3 is reset to 1 and its event sent again; once a command starting
        ' 271;Cam1 is seen the events were handled, so W3 still at 1 shows a stopped route
        ' switches nothing.
        h.Host.Execute("305;W3;1")
        h.Host.SendEvent("150;Lok1;W3")
        h.Host.SendEvent("40;Cam1")
        Harness.WaitFor(Function() h.Commands("271;Cam1").Count > 0, "the events handled")
        Assert.Equal("1", h.Host.Turnouts("W3")(1))
    End Sub

    <Fact>
    Public Sub StartAllAndStopAllDriveEveryRoute()
        RouteWithTurnouts()
        NewRoute("Süd")
        h.Run(Sub()
                  h.Form.ListView2.Items(0).SubItems(1).Text = "Lok1"
                  h.Form.ListView2.Items(0).SubItems(2).Text = "100"
                  h.Form.ListView2.Items(1).SubItems(1).Text = "Lok2"
                  h.Form.ListView2.Items(1).SubItems(2).Text = "200"
                  ' Route 1 gets Lok2 at 200 with W4,0, so one click must start both locos at
                  ' their own speeds.
                  h.Form.ListView2.Items(1).SubItems(3).Text = "W4,0"
                  h.Form.Alle_strecken_Starten.PerformClick()
              End Sub)
        Assert.Equal({"100", "200"}, {h.Host.Locos("Lok1"), h.Host.Locos("Lok2")})
        ' W4 starts at 2, so the switch to 0 shows Lok2's route reacting to its event.
        h.Host.Execute("305;W4;2")
        h.Host.SendEvent("150;Lok2;W4")
        Harness.WaitFor(Function() h.Host.Turnouts("W4")(1) = "0", "W4 switched for Lok2")
        h.Run(Sub() h.Form.Alle_strecken_Stoppen.PerformClick())
        Assert.Equal({"0", "0"}, {h.Host.Locos("Lok1"), h.Host.Locos("Lok2")})
        Assert.Equal({"Nein", "Nein"}, {Route(0)(4), Route(1)(4)})
        ' W4 goes back to 2, its state at the start of the program.
        h.Host.Execute("305;W4;2")
    End Sub

    <Fact>
    Public Sub RecordedRunGoesIntoTracksAndTimes()
        RouteWithTurnouts()
        h.Run(Sub()
                  h.Form.ListView2.Items(0).SubItems(1).Text = "Lok1"
                  h.Form.ListView2.Items(0).SubItems(2).Text = "MBS"
                  ' Recording is ticked and the width set to 1032; the window widening to 1325 is
                  ' awaited as the sign the run started.
                  h.Form.FahrSpurAufnehmen.Checked = True
                  h.Form.Width = 1032
              End Sub)
        h.Press(Function() h.Form.Strte_Strecke)
        Assert.Equal("Soll für Nord Fahrstrecke gelöscht und neu eingelesen werden?", Harness.Answer(6))
        Harness.WaitFor(Function() h.Run(Function() h.Form.Width) = 1325, "the route started")
        For Each track In {"G1", "G2", "G3"}
            h.Host.SendEvent("150;Lok1;" & track)
            ' 2 minus the index in the reversed array maps G1, G2, G3 to columns 0, 1, 2 of row 0.
            Harness.WaitFor(Function() h.Run(Function() h.Form.Alle_schienen1(0, 2 - Array.IndexOf({"G3", "G2", "G1"}, track))) = track, track & " recorded")
            ' The pause makes each recorded time larger than the one before.
            Thread.Sleep(300)
        Next
        h.Run(Sub() h.Form.Stoppe_Strecke.PerformClick())
        Assert.Equal("G1,G2,G3,", Route(0)(6))
        ' The trailing comma is trimmed so Split gives three numbers, the first of them 0.
        Dim times = Route(0)(7).TrimEnd(","c).Split(","c).Select(Function(t) CInt(t)).ToArray()
        Assert.Equal(0, times(0))
        Assert.True(times(1) > 0 AndAlso times(2) > times(1), Route(0)(7))
        Assert.False(h.Run(Function() h.Form.FahrSpurAufnehmen.Checked))

        ' Saved and loaded into the lists as a new start has them, the run comes back whole.
        Dim recorded = Function() h.Run(Function() Enumerable.Range(0, 4).Select(Function(i) h.Form.Alle_schienen1(0, i) & "@" & h.Form.Alle_schienen_zeit(0, i)).ToArray())
        ' Save, clear both arrays, then load, so the run seen afterwards comes only from the file;
        ' the fourth slot stays empty with time 0.
        h.Run(Sub()
                  h.Form.Strecken_Speichern.PerformClick()
                  Array.Clear(h.Form.Alle_schienen1, 0, h.Form.Alle_schienen1.Length)
                  Array.Clear(h.Form.Alle_schienen_zeit, 0, h.Form.Alle_schienen_zeit.Length)
                  h.Form.Strecken_laden.PerformClick()
              End Sub)
        Dim run = {"G1@0", "G2@" & times(1), "G3@" & times(2), "@0"}
        Assert.Equal(run, recorded())

        ' A later run that is not recorded adds nothing.
        SelectRoute(0)
        h.Run(Sub() h.Form.Strte_Strecke.PerformClick())
        ' Recording was unticked after the first run; the 271 count taken here lets the wait
        ' notice the new events, after which arrays and column 6 must be unchanged.
        Dim handled = h.Commands("271;").Count
        h.Host.SendEvent("150;Lok1;G4")
        h.Host.SendEvent("40;Cam2")
        Harness.WaitFor(Function() h.Commands("271;").Count > handled, "the events handled")
        h.Run(Sub() h.Form.Stoppe_Strecke.PerformClick())
        Assert.Equal(run, recorded())
        Assert.Equal("G1,G2,G3,", Route(0)(6))
    End Sub
End Class
