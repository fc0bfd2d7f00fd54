''' <summary>Help, the about box, the options and the window-size buttons, and the language switch.</summary>
<Collection("program")>
Public Class OptionTests
    ''' <summary>
    ''' The shared harness for the program collection; every test drives the one main window it
    ''' holds, so each test either toggles options back or restores them in a Finally block.
    ''' </summary>
    Private ReadOnly h As Harness

    Public Sub New(harness As Harness)
        h = harness
    End Sub

    <Fact>
    Public Sub HelpShowsEachTopic()
        ' Each tuple pairs a help menu item with the number of the only list box that should show
        ' for it, and a line that list must contain; the number is matched against the box's Name,
        ' so the boxes must keep the names ListBox1 to ListBox4.
        Dim topics = {(h.Form.AllgemeinToolStripMenuItem, 1, "Dieses PlugIn verwaltet ihre Weichen und Strecken."),
                      (h.Form.OptionenToolStripMenuItem1, 2, "Im Menü ? Optionen ? Fenster immer im Vordergrund"),
                      (h.Form.RFWToolStripMenuItem, 3, "Hier verwaltet ihr eure Weichen."),
                      (h.Form.StreckenToolStripMenuItem, 4, "Anleitung Streckenerstellung:")}
        For Each topic In topics
            h.Press(Function() topic.Item1)
            Dim help = CType(Harness.OpenWindow("FHelp"), FHelp)
            ' All four list boxes are read together, so exactly one Visible box shows the topic
            ' also hid the other three.
            Dim shown = h.Run(Function() {help.ListBox1, help.ListBox2, help.ListBox3, help.ListBox4}.Where(Function(b) b.Visible).ToArray())
            Assert.Single(shown)
            Assert.Equal("ListBox" & topic.Item2, shown(0).Name)
            Assert.Contains(topic.Item3, h.Run(Function() shown(0).Items.Cast(Of String)().ToArray()))
            ' The next topic is pressed only after this window is no longer visible, so each pass
            ' starts from a closed help window.
            help.Invoke(New Action(Sub() help.BOK.PerformClick()))
            Harness.WaitFor(Function() Not h.Run(Function() help.Visible), "help to close")
        Next
    End Sub

    <Fact>
    Public Sub AboutBoxNamesAuthorVersionAndPlugin()
        h.Run(Sub() h.Form.InfoToolStripMenuItem.PerformClick())
        Dim about = CType(Harness.OpenWindow("info"), info)
        ' The three labels hold, in order, the author, the program name with its version, and the
        ' plugin name.
        Assert.Equal({"Max Muster", "VELSADEX vers. 0.921", "SK1"}, h.Run(Function() {about.Label7.Text, about.Label8.Text, about.Label9.Text}))
        ' Hide keeps the form object, so the language test can still read its Label1 later through
        ' My.Forms.
        h.Run(Sub() about.Hide())
    End Sub

    <Fact>
    Public Sub OptionsAreSwitched()
        ' Each option is a toggle and is clicked twice; the first click turning TopMost and
        ' automatic connection off shows both start switched on.
        h.Run(Sub() h.Form.FensterImmerImVordergrundToolStripMenuItem.PerformClick())
        Assert.False(h.Run(Function() h.Form.TopMost))
        h.Run(Sub() h.Form.FensterImmerImVordergrundToolStripMenuItem.PerformClick())
        Assert.True(h.Run(Function() h.Form.TopMost))
        h.Run(Sub() h.Form.AutomVerbindungToolStripMenuItem.PerformClick())
        Assert.False(h.Run(Function() h.Form.AutomVerbindungToolStripMenuItem.Checked))
        h.Run(Sub() h.Form.AutomVerbindungToolStripMenuItem.PerformClick())
        h.Run(Sub() h.Form.FensterVorMBSToolStripMenuItem.PerformClick())
        ' FensterVorMBS starts Timer1 and leaves TopMost off, and its second click stops the timer
        ' again.
        Assert.True(h.Run(Function() h.Form.Timer1.Enabled AndAlso Not h.Form.TopMost))
        h.Run(Sub() h.Form.FensterVorMBSToolStripMenuItem.PerformClick())
        Assert.False(h.Run(Function() h.Form.Timer1.Enabled))
        ' This click of the TopMost item follows the FensterVorMBS pair, whose first click had
        ' turned TopMost off.
        h.Run(Sub() h.Form.FensterImmerImVordergrundToolStripMenuItem.PerformClick())

        ' Index 0, 4 and 9 give 0.2, 0.5 and 1.0, compared to two decimal places; ending on index
        ' 9 leaves the window fully opaque for later tests.
        h.Run(Sub() h.Form.ToolStripComboBox1.SelectedIndex = 4)
        Assert.Equal(0.5, h.Run(Function() h.Form.Opacity), 2)
        h.Run(Sub() h.Form.ToolStripComboBox1.SelectedIndex = 0)
        Assert.Equal(0.2, h.Run(Function() h.Form.Opacity), 2)
        h.Run(Sub() h.Form.ToolStripComboBox1.SelectedIndex = 9)
        Assert.Equal(1.0, h.Run(Function() h.Form.Opacity), 2)
    End Sub

    <Fact>
    Public Sub WindowSizeButtonsShowTheirPart()
        ' The click and the size read share one Run call, so the size read is the one that click
        ' left.
        Dim sizeAfter = Function(button As Button) h.Run(Function()
                                                              button.PerformClick()
                                                              Return h.Form.Size
                                                          End Function)
        ' Buttons 12 to 15 each set a fixed size, so their expected sizes are exact.
        Assert.Equal(New Size(545, 160), sizeAfter(h.Form.Button12))
        Assert.Equal(New Size(574, 391), sizeAfter(h.Form.Button13))
        Assert.Equal(New Size(493, 374), sizeAfter(h.Form.Button14))
        Assert.Equal(New Size(326, 392), sizeAfter(h.Form.Button15))
        ' Streckenfenster, Button1 and Button6 switch between two sizes, so a second click must
        ' change the width or height the first left; the first Streckenfenster width is 496 or
        ' 1032, depending on the state earlier clicks left.
        Dim width = sizeAfter(h.Form.Streckenfenster).Width
        Assert.NotEqual(width, sizeAfter(h.Form.Streckenfenster).Width)
        Assert.Contains(width, {496, 1032})
        Dim height = sizeAfter(h.Form.Button1).Height
        Assert.NotEqual(height, sizeAfter(h.Form.Button1).Height)
        Dim wide = sizeAfter(h.Form.Button6).Width
        Assert.NotEqual(wide, sizeAfter(h.Form.Button6).Width)
    End Sub

    <Fact>
    Public Sub LanguageSwitchesEveryCaption()
        Try
            ' Inside Try so that German is restored even when an assertion fails, since other
            ' tests match German question texts.
            h.Run(Sub() h.Form.EnglischToolStripMenuItem.PerformClick())
            Assert.Equal("Turnout and route control", h.Run(Function() h.Form.Text))
            Assert.Equal({"Save list to file", "Turnout name", "Track list"}, h.Run(Function() {h.Form.Liste_Speichern1.Text, h.Form.ListView1.Columns(0).Text, h.Form.ListView2.Columns(6).Text}))
            ' The shared question box keeps its replies on Button2, Button3 and Button1, in that
            ' order.
            Assert.Equal({"Yes", "No", "Cancel"}, h.Run(Function() {Global.VELSADEX.My.MyProject.Forms.msgbox2.Button2.Text, Global.VELSADEX.My.MyProject.Forms.msgbox2.Button3.Text, Global.VELSADEX.My.MyProject.Forms.msgbox2.Button1.Text}))
            Assert.Equal({"Info for track:", "Next track"}, h.Run(Function() {Global.VELSADEX.My.MyProject.Forms.Info4.Label2.Text, Global.VELSADEX.My.MyProject.Forms.Info4.ListView1.Columns(6).Text}))
            Assert.Equal("Author:", h.Run(Function() Global.VELSADEX.My.MyProject.Forms.info.Label1.Text))
            Assert.Equal("General:", h.Run(Function() Global.VELSADEX.My.MyProject.Forms.FHelp.ListBox1.Items(0)))
            ' Column 2 of a turnout row follows the language too; after the Finally it reads Neu
            ' again.
            Assert.Equal("New", h.Rows(Function() h.Form.ListView1)(0).Split("|"c)(2))
            ' Collects every visible button or check box with no text, no background image and,
            ' for buttons, no image, so an empty result means no control was left blank by the
            ' English captions.
            Dim blank = h.Run(Function() h.Form.Controls.Cast(Of Control)().Where(Function(c) c.Visible AndAlso (TypeOf c Is Button OrElse TypeOf c Is CheckBox) AndAlso c.Text = "" AndAlso c.BackgroundImage Is Nothing AndAlso Not (TypeOf c Is Button AndAlso CType(c, Button).Image IsNot Nothing)).Select(Function(c) c.Name).ToArray())
            Assert.Empty(blank)

            h.Run(Sub() h.Form.Liste_Speichern1.PerformClick())
            h.Press(Function() h.Form.List_delete)
            ' The question ends with a space and is matched exactly; the reply 7 is the one that
            ' keeps the list file.
            Assert.Equal("Delete the turnout list RFW file? ", Harness.Answer(7))
        Finally
            h.Run(Sub() h.Form.DeutschToolStripMenuItem.PerformClick())
        End Try
        Assert.Equal("Weichen und Strecken Kontrolle", h.Run(Function() h.Form.Text))
        Assert.Equal("Ja", h.Run(Function() Global.VELSADEX.My.MyProject.Forms.msgbox2.Button2.Text))
        Assert.Equal("Neu", h.Rows(Function() h.Form.ListView1)(0).Split("|"c)(2))
    End Sub
End Class
