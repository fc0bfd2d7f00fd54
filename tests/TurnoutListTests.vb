''' <summary>The turnout list (RFW): read from the host and the saved file, edited, saved and sent.</summary>
<Collection("program")>
Public Class TurnoutListTests
    Private ReadOnly h As Harness

    Public Sub New(harness As Harness)
        h = harness
        ' With no saved list, the reload fills ListView1 only with the host's four turnouts.
        If File.Exists(ListFile) Then File.Delete(ListFile)
        h.Run(Sub() h.Form.Liste_Neu_Laden1.PerformClick())
    End Sub

    ''' <summary>The saved list of the example layout, number 3.</summary>
    Private ReadOnly Property ListFile As String
        Get
            Return Clients.DataFile & "3.weichen"
        End Get
    End Property

    Private Function Row(name As String) As String()
        ' Matching the name plus | keeps W1 from also matching a row such as W10.
        Return h.Rows(Function() h.Form.ListView1).First(Function(r) r.StartsWith(name & "|")).Split("|"c)
    End Function

    Private Sub SelectRow(name As String)
        h.Run(Sub()
                  For Each item As ListViewItem In h.Form.ListView1.Items
                      ' Selects the row with that name and clears every other.
                      item.Selected = item.Text = name
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub EditEntryAsksFallbackAndTargetState()
        SelectRow("W1")
        h.Press(Function() h.Form.Eintrag_aendern1)
        ' The reply 6 and typing 1 set column 2 to Ja and column 3 to 1, while column 4 stays
        ' Nein.
        Assert.Equal("W1 als Rückfallweiche? ", Harness.Answer(6))
        Harness.Type("1")
        Harness.WaitFor(Function() Row("W1")(2) = "Ja", "W1 a fallback turnout")
        Assert.Equal({"Ja", "1", "Nein"}, Row("W1").Skip(2).Take(3))

        h.Press(Function() h.Form.Eintrag_aendern1)
        ' The reply 2 leaves the entry unchanged.
        Harness.Answer(2)
        Assert.Equal({"Ja", "1"}, Row("W1").Skip(2).Take(2))

        h.Press(Function() h.Form.Eintrag_aendern1)
        ' The reply 7 clears the fallback mark and leaves a single space as target.
        Harness.Answer(7)
        Harness.WaitFor(Function() Row("W1")(2) = "Nein", "W1 no fallback turnout")
        Assert.Equal(" ", Row("W1")(3))
    End Sub

    <Fact>
    Public Sub DeleteEntryRemovesTheSelectedRow()
        SelectRow("W3")
        h.Run(Sub() h.Form.Eintrag_delete2.PerformClick())
        Assert.DoesNotContain(h.Rows(Function() h.Form.ListView1), Function(r) r.StartsWith("W3|"))
    End Sub

    <Fact>
    Public Sub SavedListIsMergedWithTheHostsOnReload()
        h.Run(Sub()
                  ' Every turnout is marked Ja and column 1 copied into column 3 before saving,
                  ' which the W2 checks read back after the reload.
                  h.Form.All_RFW_Setzen.PerformClick()
                  h.Form.IstNachSoll.PerformClick()
                  h.Form.Liste_Speichern1.PerformClick()
              End Sub)
        ' W9 exists only in the file, its fields separated by $, and after the merge it comes back
        ' marked Alt.
        File.AppendAllText(ListFile, "W9 $ 1 $ Ja $ 1 $ " & vbCrLf)
        h.Run(Sub() h.Form.Liste_Neu_Laden1.PerformClick())
        Dim names = h.Rows(Function() h.Form.ListView1).Select(Function(r) r.Split("|"c)(0))
        Assert.Equal({"W1", "W2", "W3", "W4", "W9"}, names)
        Assert.Equal("Ja", Row("W2")(2))
        Assert.Equal(Row("W2")(1), Row("W2")(3))
        Assert.Equal("Alt", Row("W9")(2))
    End Sub

    <Fact>
    Public Sub DeleteListAndFileAsksFirst()
        h.Run(Sub() h.Form.Liste_Speichern1.PerformClick())
        h.Press(Function() h.Form.List_delete)
        Assert.Equal("Soll Datei Weichen Liste RFW gelöscht werden? ", Harness.Answer(7))
        ' The reply 7 keeps the file and the list is read again; the reply 6 deletes it and the
        ' list comes from the host; both give four rows.
        Harness.WaitFor(Function() h.Run(Function() h.Form.ListView1.Items.Count) = 4, "the list read again")
        Assert.True(File.Exists(ListFile))
        h.Press(Function() h.Form.List_delete)
        Harness.Answer(6)
        Harness.WaitFor(Function() Not File.Exists(ListFile), "the file to go")
        Harness.WaitFor(Function() h.Run(Function() h.Form.ListView1.Items.Count) = 4, "the list read from the host")
    End Sub

    <Fact>
    Public Sub AllTurnoutsToTargetSwitchesThemOnTheHost()
        h.Run(Sub()
                  h.Form.IstNachSoll.PerformClick()
                  ' Row 1 is W2; its target is set to 0 after the copy, so only W2 changes on the
                  ' host while W4 keeps 2.
                  h.Form.ListView1.Items(1).SubItems(3).Text = "0"
                  h.Form.All_Soll_Setzen.PerformClick()
              End Sub)
        Assert.Equal("0", h.Host.Turnouts("W2")(1))
        Assert.Equal("2", h.Host.Turnouts("W4")(1))
        ' W2 goes back to its start state 1 for later tests.
        h.Host.Execute("305;W2;1")
    End Sub
End Class
