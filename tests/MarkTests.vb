''' <summary>A recorded route on the layout: its marks, the info for a mark, its colour and the graph.</summary>
<Collection("program")>
Public Class MarkTests
    ''' <summary>
    ''' This is the shared harness fixture, so marks and routes left on the host or form reach later
    ''' tests.
    ''' </summary>
    Private ReadOnly h As Harness

    ''' <summary>Loads a saved route that passed G1 to G5 at 0, 0.5, 1, 1.5 and 2 seconds.</summary>
    Public Sub New(harness As Harness)
        h = harness
        ' xUnit makes a new instance for each test, so this file is rewritten and loaded before
        ' every test. Fields are split by " $ ", and the last two hold the tracks and their times
        ' in tenths of a second, so 5 stands for 0.5 s.
        File.WriteAllText(Clients.DataFile & "3.strecken", "Nord $ Lok1 $ 100 $ W1,1 $ Nein $ 255 $ G1,G2,G3,G4,G5, $ 0,5,10,15,20, $ " & vbCrLf, Text.Encoding.Default)
        h.Run(Sub()
                  h.Form.Strecken_laden.PerformClick()
                  h.Form.ListView2.Items(0).Selected = True
              End Sub)
    End Sub

    Private Function Marks() As String()
        Return h.Host.Labels.Keys.OrderBy(Function(k) k).ToArray()
    End Function

    <Fact>
    Public Sub SavedTracksAndTimesAreReadFromColumnsSixAndSeven()
        ' Only five tracks are stored, so index 5 is expected to be empty: Nothing for the name
        ' and 0 for the time.
        Assert.Equal({"G1", "G2", "G3", "G4", "G5", Nothing}, h.Run(Function() Enumerable.Range(0, 6).Select(Function(i) h.Form.Alle_schienen1(0, i)).ToArray()))
        Assert.Equal({0, 5, 10, 15, 20, 0}, h.Run(Function() Enumerable.Range(0, 6).Select(Function(i) h.Form.Alle_schienen_zeit(0, i)).ToArray()))
    End Sub

    <Fact>
    Public Sub MarksAreShownHiddenAndAllDeleted()
        h.Run(Sub() h.Form.FahrSpurAnzeigen.PerformClick())
        ' Mark names carry the route's index, the track's position and its time in seconds, as
        ' WMBS_SK0#1T0.5 does for G2. No mark is expected for position 3.
        Assert.Equal({"WMBS_SK0#0T0", "WMBS_SK0#1T0.5", "WMBS_SK0#2T1", "WMBS_SK0#4T2"}, Marks())
        Assert.Equal({"1.5", "0", "10"}, h.Host.Labels("WMBS_SK0#1T0.5"))
        ' Button10 is expected to remove every mark from the host.
        h.Run(Sub() h.Form.Button10.PerformClick())
        Assert.Empty(Marks())

        h.Run(Sub() h.Form.FahrSpurAnzeigen.PerformClick())
        ' Press uses BeginInvoke, so the confirmation box can be answered while the click is still
        ' running. Answer(6) presses Ja and returns the box's question for checking.
        h.Press(Function() h.Form.AlleFahrspurenLöschenToolStripMenuItem)
        Assert.Equal("Sollen alle angezeigten Fahrspuren auf der Anlage gelöscht werden?", Harness.Answer(6))
        ' The deletion follows the answer on the UI thread, so the test polls for it.
        Harness.WaitFor(Function() Marks().Length = 0, "the marks deleted")
    End Sub

    <Fact>
    Public Sub InfoListsTheRoutesOnTheSelectedMark()
        ' Two routes that share tracks; Nord passes G2 twice, the second time as its last track.
        File.WriteAllText(Clients.DataFile & "3.strecken", "Nord $ Lok1 $ 100 $ W1,1 $ Nein $ 255 $ G1,G2,G3,G5,G2, $ 0,5,10,15,20, $ " & vbCrLf &
                          "Süd $ Lok2 $ 200 $ W4,0 $ Nein $ 0 $ G3,G5, $ 0,7, $ " & vbCrLf, Text.Encoding.Default)
        h.Run(Sub() h.Form.Strecken_laden.PerformClick())
        Dim info4 As Info4 = Nothing
        ' Each call selects the mark on the host, opens Info4 through Button17 and returns the
        ' window's heading followed by its rows.
        Dim info = Function(mark As String)
                       h.Host.SelectObjects(mark)
                       h.Run(Sub() h.Form.Button17.PerformClick())
                       info4 = CType(Harness.OpenWindow("Info4"), Info4)
                       Return {h.Run(Function() info4.Label1.Text)}.Concat(h.Rows(Function() info4.ListView1)).ToArray()
                   End Function
        ' G2 lists both of Nord's passes, at positions 1 and 4. The second is Nord's last track,
        ' so its next-track column is empty. The sixth column, 0 here and 1 for Süd, matches the
        ' route number in the mark name.
        Assert.Equal({"G2", "Nord|Lok1|100|1|0.5|0|G3", "Nord|Lok1|100|4|2|0|"}, info("WMBS_SK0#1T0.5"))
        ' The mark belongs to Süd, yet Nord's pass of G5 at position 3 is listed too, so every
        ' route over the selected track is expected.
        Assert.Equal({"G5", "Nord|Lok1|100|3|1.5|0|G2", "Süd|Lok2|200|1|0.7|1|"}, info("WMBS_SK1#1T0.7"))
        h.Run(Sub() info4.Close())
        h.Host.SelectObjects("Lok1")
    End Sub

    <Fact>
    Public Sub ColourOfTheRouteIsChosen()
        ' Blue is preset, so pressing OK in the dialog keeps blue.
        h.Run(Sub() h.Form.ColorDialog1.Color = Color.Blue)
        h.Press(Function() h.Form.Button11)
        Dim dialog As Form = Nothing
        Harness.WaitFor(Function()
                            ' The colour dialog is picked out as a visible window from the Windows
                            ' Forms assembly that has a title.
                            dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Assembly Is GetType(Form).Assembly AndAlso f.Text <> "")
                            Return dialog IsNot Nothing
                        End Function, "the colour dialog")
        Harness.PressOK(dialog)
        ' Column 5 of the route row holds the colour, 255 as loaded.
        Harness.WaitFor(Function() h.Rows(Function() h.Form.ListView2)(0).Split("|"c)(5) <> "255", "the colour stored")
        h.Run(Sub()
                  ' Saving and loading again checks that the colour survives the round trip
                  ' through the file.
                  h.Form.Strecken_Speichern.PerformClick()
                  h.Form.Strecken_laden.PerformClick()
              End Sub)
        Assert.Equal(Color.Blue.ToArgb(), h.Run(Function() h.Form.ListView2.Items(0).ForeColor.ToArgb()))
    End Sub

    <Fact>
    Public Sub GraphChartsEveryRouteOverTimeAndZooms()
        h.Run(Sub() h.Form.Button16.PerformClick())
        Dim graph As Form3 = h.Run(Function() Global.VELSADEX.My.MyProject.Forms.Form3)
        Dim line = h.Run(Function() graph.Chart1.Series(0))
        Assert.Equal(2, h.Run(Function() graph.Chart1.Series.Count))
        ' Each point holds the time in seconds, the position in the route and the track name. For
        ' example, 0.5:1:G2 comes from the 5 tenths stored for G2.
        Assert.Equal({"0:0:G1", "0.5:1:G2", "1:2:G3", "1.5:3:G4", "2:4:G5"}, h.Run(Function() line.Points.Select(Function(p) p.XValue & ":" & p.YValue & ":" & p.Label).ToArray()))
        Assert.Equal(Color.Red.ToArgb(), line.Color.ToArgb())
        Dim area = h.Run(Function() graph.Chart1.ChartAreas(0))
        ' OnMouseWheel is protected, so it is called by reflection. A delta of 120 is one notch
        ' forward and -120 is one notch back.
        Dim wheel = Sub(delta As Integer) h.Run(Sub() GetType(Control).GetMethod("OnMouseWheel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(graph, {New MouseEventArgs(MouseButtons.None, 0, 500, 300, delta)}))
        wheel(120)
        Assert.NotEqual(2.0, h.Run(Function() area.AxisX.ScaleView.ViewMaximum))
        wheel(-120)
        ' Zooming back out is expected to restore the full span of times, 0 to 2 seconds.
        Assert.Equal({0.0, 2.0}, h.Run(Function() {area.AxisX.ScaleView.ViewMinimum, area.AxisX.ScaleView.ViewMaximum}))
        h.Run(Sub() graph.Button1.PerformClick())
    End Sub
End Class
