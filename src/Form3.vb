' Plots each row of MBS_SK.ListView2 as a chart of track against time. The load handler first
' fills All_gleise with the full track-name list from the server. It then walks each row's names
' and times in MBS_SK.Alle_schienen1 and Alle_schienen_zeit, using a name's position in All_gleise
' as Y and its time divided by 10 as X. The mouse wheel either resets the zoom or widens the view
' around the cursor. Both plotting routines need einlesen_all_gleise to run before their loops.
Imports System.Math
Public Class Form3

    ''' <summary>
    ''' Column 0 holds track names in server order and column 1 holds their position as text; the
    ''' first empty name ends the list, and a name's row number becomes its Y value.
    ''' </summary>
    Dim All_gleise(1000, 2) As String


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Hides rather than closes, so the form instance and its plotted series stay alive for the
        ' next Show.
        Me.Hide()

    End Sub

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Chart1.Name = "track time"
        ' Must run before the plotting loop, since the Y lookup searches All_gleise.
        einlesen_all_gleise()
        Dim color2 As Integer

        Dim I As Integer = 0
        Dim I_one As Integer = 0
        Dim x As Integer = 0
        Dim I_such As Integer
        Dim sch As Integer = 0
        ' Cleared so series indexes start at 0 and sch = x * 2 addresses this row's pair of
        ' series.
        Chart1.Series.Clear()
        'zoom und scoll einstellungen
        Chart1.ChartAreas(0).CursorX.IsUserEnabled = True
        Chart1.ChartAreas(0).CursorY.IsUserEnabled = True
        Chart1.ChartAreas(0).AxisX.ScrollBar.IsPositionedInside = True
        Chart1.ChartAreas(0).AxisY.ScrollBar.IsPositionedInside = True

        Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
        Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = True
        Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = True
        Chart1.ChartAreas(0).AxisY.ScaleView.Zoomable = True
        Chart1.ChartAreas(0).CursorX.AutoScroll = True
        Chart1.ChartAreas(0).CursorY.AutoScroll = True
        '^^^^ zoom und scoll einstellungen


        Chart1.ChartAreas(0).AxisY.ScaleView.MinSize = 10
        Chart1.ChartAreas(0).AxisX.ScaleView.MinSize = 1

        For x = 0 To MBS_SK.ListView2.Items.Count - 1
            ' Each row owns two series, the line at the even index and its markers at the next
            ' one, so row 2 uses series 4 and 5.
            sch = x * 2
            'add serie time
            Chart1.Series.Add(MBS_SK.ListView2.Items(x).Text)
            'add serie start end time
            Chart1.Series.Add(MBS_SK.ListView2.Items(x).Text + " ")
            'settings serie time settings
            Chart1.Series(sch).ChartType = DataVisualization.Charting.SeriesChartType.Line
            'settings serie time settings
            Chart1.Series(sch + 1).ChartType = DataVisualization.Charting.SeriesChartType.Point
            'set serie color
            color2 = CInt(MBS_SK.ListView2.Items(x).SubItems(5).Text)
            ' The sixth subitem holds an OLE color as integer text; non-numeric text makes CInt
            ' throw.
            Dim c As Color = ColorTranslator.FromOle(color2)
            'set serie color serie
            Chart1.Series(sch).Color = c
            'set serie color serie start end
            Chart1.Series(sch + 1).Color = c
            'add the gleise
            I_one = 0
            ' Walks this row's track entries until the first empty one.
            Do While MBS_SK.Alle_schienen1(x, I_one) <> ""
                I_such = 0
                I = 0
                Do While All_gleise(I_such, 0) <> ""
                    If All_gleise(I_such, 0) = MBS_SK.Alle_schienen1(x, I_one) Then
                        I = I_such
                        Exit Do

                    End If
                    I_such += 1
                Loop
                ''wohin zeitbalken
                Chart1.Series(sch).Points.AddXY(MBS_SK.Alle_schienen_zeit(x, I_one) / 10, I)

                ''wohin punkte setzen
                Chart1.Series(sch + 1).Points.AddXY(MBS_SK.Alle_schienen_zeit(x, I_one) / 10, I)
                ' Item(I_one) is the point just added, because each entry adds exactly one point
                ' in order; X is time divided by 10, so 250 plots at 25.
                Chart1.Series(sch).Points.Item(I_one).Label = All_gleise(I, 0)
                I_one += 1
            Loop
        Next
        Exit Sub
    End Sub

    Private Sub einlesen_all_gleise()
        Dim I As Integer = 0
        ' Fills the list only when Send_Command returns True; otherwise All_gleise keeps its
        ' earlier contents.
        If Clients.Send_Command("300;0") = True Then
            For Each stra In Clients.C_Parameter
                All_gleise(I, 0) = stra
                All_gleise(I, 1) = I
                I += 1
            Next
        End If
    End Sub

    Private Sub Chart1_Click(sender As Object, e As EventArgs) Handles Chart1.Click

    End Sub

    ''' <summary>
    ''' Wheel down resets both axes to the full view, while wheel up rescales the current view
    ''' around the data point under the cursor.
    ''' </summary>
    Private Sub Form3_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        'Zoom out Maus mitte zoom out
        If e.Delta < 0 Then 'rausziehen 
            Chart1.ChartAreas(0).AxisX.ScaleView.ZoomReset()
            Chart1.ChartAreas(0).AxisY.ScaleView.ZoomReset()


            Exit Sub
        End If

        ' Dividing spans by 0.3 makes the new view about 3.33 times wider while keeping the cursor
        ' at the same relative position.
        Dim zoomFaktor As Double = 0.3
        'alt
        Dim LeftX1 As Double = Chart1.ChartAreas(0).AxisX.ScaleView.ViewMinimum
        Dim RightX1 As Double = Chart1.ChartAreas(0).AxisX.ScaleView.ViewMaximum

        Dim TopY1 As Double = Chart1.ChartAreas(0).AxisY.ScaleView.ViewMinimum
        Dim BottomY1 As Double = Chart1.ChartAreas(0).AxisY.ScaleView.ViewMaximum

        Dim X_Achse As Double = Chart1.ChartAreas(0).AxisX.PixelPositionToValue(e.Location.X)

        Dim Y_Achse As Double = Chart1.ChartAreas(0).AxisY.PixelPositionToValue(e.Location.Y)


        'neu
        Dim LeftX, RightX As Double
        Dim TopY, BottomY As Double


        'X-Grenze
        If X_Achse - (X_Achse - LeftX1) / zoomFaktor >= X_Achse Then
            LeftX = X_Achse - (X_Achse - LeftX1)
        Else
            LeftX = X_Achse - (X_Achse - LeftX1) / zoomFaktor

        End If
        ' If the cursor would fall beyond the widened right edge, the old span is kept instead.
        If X_Achse >= (LeftX + ((RightX1 - LeftX1) / zoomFaktor)) Then
            RightX = LeftX + (RightX1 - LeftX1)
        Else
            RightX = LeftX + ((RightX1 - LeftX1) / zoomFaktor)
        End If


        'Y-Grenze
        If Y_Achse - (Y_Achse - TopY1) / zoomFaktor >= Y_Achse Then
            TopY = Y_Achse - (Y_Achse - TopY1)
        Else
            TopY = Y_Achse - (Y_Achse - TopY1) / zoomFaktor

        End If
        If Y_Achse >= (TopY + ((BottomY1 - TopY1) / zoomFaktor)) Then
            BottomY = TopY + (BottomY1 - TopY1)
        Else
            BottomY = TopY + ((BottomY1 - TopY1) / zoomFaktor)

        End If

        'X-Y

        Chart1.ChartAreas(0).AxisX.ScaleView.Zoom(LeftX, RightX)
        Chart1.ChartAreas(0).AxisY.ScaleView.Zoom(TopY, BottomY)


    End Sub

    ''' <summary>
    ''' Builds only one line series per row, at index x, with no markers or labels; it does not
    ''' clear the chart first, so Series(x) addresses row x only on an empty chart.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Chart1.Name = "Streckenzeit"
        einlesen_all_gleise()
        Dim color2 As Integer

        Dim I As Integer = 0
        Dim I_one As Integer = 0
        Dim x As Integer = 0
        Dim I_such As Integer
        'zoom scroll
        Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = True
        Chart1.ChartAreas(0).AxisY.ScaleView.Zoomable = True
        Chart1.ChartAreas(0).CursorX.AutoScroll = True
        Chart1.ChartAreas(0).CursorY.AutoScroll = True

        '^^^


        For x = 0 To MBS_SK.ListView2.Items.Count - 1
            Chart1.Series.Add(MBS_SK.ListView2.Items(x).Text)
            Chart1.Series(x).ChartType = DataVisualization.Charting.SeriesChartType.Line
            'farbe einlesen
            color2 = CInt(MBS_SK.ListView2.Items(x).SubItems(5).Text)
            Dim c As Color = ColorTranslator.FromOle(color2)
            Chart1.Series(x).Color = c
            I_one = 0
            Do While MBS_SK.Alle_schienen1(x, I_one) <> ""
                I_such = 0
                I = 0
                Do While All_gleise(I_such, 0) <> ""
                    If All_gleise(I_such, 0) = MBS_SK.Alle_schienen1(x, I_one) Then
                        I = I_such
                        Exit Do

                    End If
                    I_such += 1
                Loop

                ' CInt rounds half to even, so a time of 25 plots at 2 and a time of 35 plots at
                ' 4.
                Chart1.Series(x).Points.AddXY(CInt(MBS_SK.Alle_schienen_zeit(x, I_one) / 10), I)
                I_one += 1
            Loop
        Next
        Exit Sub


    End Sub
End Class
