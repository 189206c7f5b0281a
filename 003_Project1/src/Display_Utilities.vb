Option Strict Off
Option Explicit On
''' <summary>
''' Display boxes drawn on the end-user window. Each box takes the place of a hidden picture box and
''' shows its displays as equal strips, stacked top to bottom. Everything is drawn through
''' gEndUser_GRAPHICS, the form's own surface, so the boxes are drawn again on every paint.
''' </summary>
Module Display_Utilities
    '-------------------------------------------------------------------------------
    'Name               : Display_Utilities.vb
    'Description        : Display boxes: plotting, grids, markers, scrolling, zooming
    '                     and printing of digitized and calculated data.
    '-------------------------------------------------------------------------------
    Public gEndUser_CLASS As EndUser_Window
    ''' <summary>
    ''' The form's ClientSize gives the gaps kept on resize and the size of the printed picture.
    ''' </summary>
    Public gEndUser_FORM As System.Windows.Forms.Form
    ''' <summary>
    ''' The mouse, scroll and zoom handlers draw through this one object. Close_instruNet_Displays
    ''' disposes it and sets it to Nothing, and after that every drawing routine exits on its
    ''' IsNothing check.
    ''' </summary>
    Public gEndUser_GRAPHICS As Graphics
    ''' <summary>
    ''' Count of used entries in gBox. Initialize_instruNet_Displays leaves gBox with one spare
    ''' slot, so gBox always has at least one element, and loops run only to gNumBoxes - 1.
    ''' </summary>
    Public gNumBoxes As Short
    Public gBox() As DisplayBox

    'One display (one strip) of a box
    Public Structure Display
        ''' <summary>
        ''' Disp_PixelX maps dispLeft_xEU to the plot's left edge and dispRight_xEU to its right
        ''' edge.
        ''' </summary>
        Dim dispLeft_xEU As Double 'x window
        Dim dispRight_xEU As Double
        ''' <summary>
        ''' dispTop_yEu maps to the plot's top edge, so larger y values are drawn higher.
        ''' </summary>
        Dim dispTop_yEu As Double 'y window
        Dim dispBot_yEu As Double
        Dim showGrid As Short
        Dim cNum As Short 'digitize channel shown, -1 = none
        Dim displayType As Short '0 digitize channel, 1 y-array (e.g. "fft"), 2 "xy"
        Dim clrBeforePlot As Short
        Dim name As String
        ''' <summary>
        ''' Displays of type 0 leave these arrays unused; Disp_DataY reads the channel's array in
        ''' gDigiChan instead.
        ''' </summary>
        Dim dataArrayY As DataArray 'data of displayType 1 and 2
        Dim dataArrayX As DataArray 'x data of displayType 2
    End Structure

    'One display box: its displays, controls, place on the window and marker
    Public Structure DisplayBox
        ''' <summary>
        ''' numDisp counts the used entries of disp, which, like gBox, keeps a spare slot 0 while
        ''' empty.
        ''' </summary>
        Dim numDisp As Short
        Dim disp() As Display
        ''' <summary>
        ''' Last values of the scroll bars. The zoom routines store them and Reset_Controls_AllBoxes
        ''' puts them back on the bars.
        ''' </summary>
        Dim hPos_scroll_lastValue As Integer
        Dim vPos_scroll_lastValue As Integer
        Dim autoAddPolicy As Short '1 = channels are added only by code, else every digitize channel
        Dim title As String
        Dim placeHolder As System.Windows.Forms.PictureBox
        Dim hPos_scroll As System.Windows.Forms.HScrollBar
        Dim vPos_scroll As System.Windows.Forms.VScrollBar
        ''' <summary>
        ''' Where the box is drawn. It starts as the placeholder's Bounds and is changed only by
        ''' DisplayBox_All_Recalculate.
        ''' </summary>
        Dim rect As Rectangle
        Dim rightGap As Integer 'distances to the window's right and bottom edges
        Dim bottomGap As Integer
        Dim numMarkers As Short
        Dim marker_fraction() As Double 'marker positions, 0 = left and 1 = right edge of the plots
    End Structure

    ''' <summary>
    ''' Pixel layout: a 16 px title band at the top of the box, a 52 px left margin for the y
    ''' labels, and 14 px under each plot for the x labels.
    ''' </summary>
    Const kTitleHeight As Integer = 16
    Const kLeftMargin As Integer = 52
    Const kBottomMargin As Integer = 14
    ''' <summary>
    ''' The bars run from 0 to 32767. A v bar at 16383 leaves the y window at its default centre.
    ''' </summary>
    Const kScrollMiddle As Integer = 16383
    Const kScrollMax As Integer = 32767
    ''' <summary>
    ''' Traces and display names are coloured by display number Mod 6, so display 6 reuses blue.
    ''' </summary>
    Private ReadOnly gTraceColors() As Color = {Color.Blue, Color.Red, Color.DarkGreen, Color.Magenta, Color.DarkOrange, Color.Teal}
    Private ReadOnly gLabelFont As New Font("Arial", 7.0!)

    ''' <summary>
    ''' Must run before any box is added, because it sets the form and the drawing surface that
    ''' every other routine uses and empties the box list.
    ''' </summary>
    Sub Initialize_instruNet_Displays(ByRef endUser_Class As EndUser_Window, ByRef endUser_form As System.Windows.Forms.Form)
        gEndUser_CLASS = endUser_Class
        gEndUser_FORM = endUser_form
        gEndUser_GRAPHICS = endUser_form.CreateGraphics
        gNumBoxes = 0
        ReDim gBox(0)
    End Sub

    ''' <summary>
    ''' gBox is not shrunk. Setting the count to 0 makes every loop skip the old entries.
    ''' </summary>
    Sub Close_instruNet_Displays()
        If Not IsNothing(gEndUser_GRAPHICS) Then gEndUser_GRAPHICS.Dispose()
        gEndUser_GRAPHICS = Nothing
        gNumBoxes = 0
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' JOB: Add a box in the place of the picture box "box", scrolled by hScroll and vScroll
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Sub Add_One_DisplayBox_To_Window(ByRef box As System.Windows.Forms.PictureBox, ByRef hScroll As System.Windows.Forms.HScrollBar, ByRef vScroll As System.Windows.Forms.VScrollBar, ByRef form As System.Windows.Forms.Form, ByVal title As String, ByVal autoAddPolicy As Short, ByRef g As Graphics)
        ' The new box takes index gNumBoxes. When the list is empty, the ReDim keeps one element
        ' and the box fills the spare slot 0.
        Dim boxNum As Short = gNumBoxes
        ReDim Preserve gBox(boxNum)
        ' A visible picture box would cover what is drawn on the form and take its clicks.
        box.Visible = False
        With gBox(boxNum)
            .title = title
            .autoAddPolicy = autoAddPolicy
            .placeHolder = box
            .hPos_scroll = hScroll
            .vPos_scroll = vScroll
            .rect = box.Bounds
            ' These gaps let DisplayBox_All_Recalculate keep anchored edges at the same distance
            ' from the window's edges.
            .rightGap = form.ClientSize.Width - box.Right
            .bottomGap = form.ClientSize.Height - box.Bottom
            .numDisp = 0
            ReDim .disp(0)
            .numMarkers = 0
            ReDim .marker_fraction(0)
            .hPos_scroll_lastValue = 0
            ' The stored values match the bar values set just below: the h bar at its left end and
            ' the v bar in its middle.
            .vPos_scroll_lastValue = kScrollMiddle
        End With
        gNumBoxes = boxNum + 1
        hScroll.Value = 0
        vScroll.Value = kScrollMiddle
        ' With any policy other than 1, the box is filled at once with every digitize channel
        ' known at this moment.
        If (autoAddPolicy <> 1) Then AutoAddChannelsToThisDisplayBox(boxNum, g)
    End Sub

    ''' <summary>
    ''' Each new marker starts mid-plot. Only marker 0 is moved by clicks or shown as text.
    ''' </summary>
    Sub Add_One_Marker_To_OneBox(ByVal boxNum As Short)
        With gBox(boxNum)
            ' The array grows by one, and the first call overwrites the spare slot 0.
            ReDim Preserve .marker_fraction(.numMarkers)
            .marker_fraction(.numMarkers) = 0.5 'the middle of the x window
            .numMarkers = .numMarkers + 1
        End With
    End Sub

    'Appends one display with default windows to a box and returns its number
    Private Function Add_One_Display(ByVal boxNum As Short, ByVal displayType As Short, ByVal cNum As Short, ByVal name As String, ByVal showGrid As Short) As Short
        ' This uses the same growth pattern as the boxes: the new display's index is the old
        ' count.
        Dim dispNum As Short = gBox(boxNum).numDisp
        ReDim Preserve gBox(boxNum).disp(dispNum)
        gBox(boxNum).numDisp = dispNum + 1
        With gBox(boxNum).disp(dispNum)
            .displayType = displayType
            .cNum = cNum
            .name = name
            .showGrid = showGrid
            .clrBeforePlot = True
        End With
        Return dispNum
    End Function

    'Sets both windows of a display to their defaults
    Private Sub Disp_DefaultWindows(ByRef disp As Display)
        Dim firstX, lastX As Double
        Disp_FullSpan(disp, firstX, lastX)
        disp.dispLeft_xEU = firstX
        disp.dispRight_xEU = lastX
        disp.dispTop_yEu = 10
        disp.dispBot_yEu = IIf(disp.displayType = 1, 0, -10)
    End Sub

    'The y data a display shows: its digitize channel's, or its own
    Private Function Disp_DataY(ByRef disp As Display) As DataArray
        ' Type 0 displays read their channel's array through cNum, so they must be made only with
        ' a valid channel number, as Add_DigitizeChannels_To_OneBox does.
        If (disp.displayType = 0) Then Return gDigiChan(disp.cNum).dataArrayY
        Return disp.dataArrayY
    End Function

    'The x span of all of a display's data ("xy": -10..10)
    Private Sub Disp_FullSpan(ByRef disp As Display, ByRef firstX As Double, ByRef lastX As Double)
        If (disp.displayType = 2) Then
            firstX = -10
            lastX = 10
            Exit Sub
        End If
        Dim arr As DataArray = Disp_DataY(disp)
        firstX = arr.firstPt_Xunits
        ' The span is the valid point count divided by points per x unit: 1000 points at 1000 per
        ' unit starting at 0 give 0..1.
        lastX = firstX + arr.numValidPts / arr.ptsPerXunit
    End Sub

    Sub Add_DigitizeChannels_To_OneBox(ByVal boxNum As Short, ByVal firstCh As Short, ByVal lastCh As Short, ByVal showGrid As Short, ByRef g As Graphics)
        Dim cNum, dispNum As Short
        For cNum = firstCh To lastCh
            ' Channel numbers at or past gNumDigiCh are skipped, so lastCh may run past the list.
            If (cNum < gNumDigiCh) Then
                With gDigiChan(cNum)
                    dispNum = Add_One_Display(boxNum, 0, cNum, GET_CHANNEL_NAME(.netNum, .deviceNum, .moduleNum, .chanNum), showGrid)
                    ' The channel records the box and the display that show it.
                    .bNum = boxNum
                    .dNum = dispNum
                End With
                ' This runs after Add_One_Display has set cNum and displayType, which
                ' Disp_FullSpan needs in order to find the channel's array.
                Disp_DefaultWindows(gBox(boxNum).disp(dispNum))
            End If
        Next
    End Sub

    'The box's displays become the whole digitize list
    Sub AutoAddChannelsToThisDisplayBox(ByVal boxNum As Short, ByRef g As Graphics)
        ' The display list and the scroll memory are cleared first, so a second call rebuilds the
        ' box instead of appending to it.
        gBox(boxNum).numDisp = 0
        ReDim gBox(boxNum).disp(0)
        gBox(boxNum).hPos_scroll_lastValue = 0
        gBox(boxNum).vPos_scroll_lastValue = kScrollMiddle
        ' The channels are added with the grid on. With gNumDigiCh = 0 the loop runs 0 To -1 and
        ' adds nothing.
        Add_DigitizeChannels_To_OneBox(boxNum, 0, gNumDigiCh - 1, 1, g)
    End Sub

    Sub Add_NonDigitizeDisplay_To_OneBox(ByVal boxNum As Short, ByVal displayType As Short, ByVal numValidPts As Long, ByVal numBufferPts As Long, ByVal ptsPerXunit As Double, ByVal name As String, ByRef g As Graphics)
        ' cNum -1 marks a display that holds its own data. The grid is on.
        Dim dispNum As Short = Add_One_Display(boxNum, displayType, -1, name, 1)
        With gBox(boxNum).disp(dispNum)
            .dataArrayY.numValidPts = numValidPts
            .dataArrayY.numBufferPts = numBufferPts
            .dataArrayY.ptsPerXunit = ptsPerXunit
            .dataArrayY.firstPt_Xunits = 0
            ' ReDim gives numBufferPts + 1 entries, indices 0 to numBufferPts.
            ReDim .dataArrayY.data(CInt(numBufferPts))
            .dataArrayX = .dataArrayY
            ' The x data gets an array of the same length as the y data.
            ReDim .dataArrayX.data(CInt(numBufferPts))
        End With
        Disp_DefaultWindows(gBox(boxNum).disp(dispNum))
    End Sub

    'New x scale for a display; its x window becomes the full span
    Sub hScale_SetPtsPerHscale_OneDisp(ByVal boxNum As Short, ByVal dispNum As Short, ByVal ptsPerXunit As Double)
        Dim firstX, lastX As Double
        With gBox(boxNum).disp(dispNum)
            ' For type 0 the scale is stored on the channel's array in gDigiChan, so every display
            ' of that channel follows it.
            If (.displayType = 0) Then gDigiChan(.cNum).dataArrayY.ptsPerXunit = ptsPerXunit Else .dataArrayY.ptsPerXunit = ptsPerXunit
            Disp_FullSpan(gBox(boxNum).disp(dispNum), firstX, lastX)
            .dispLeft_xEU = firstX
            .dispRight_xEU = lastX
        End With
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Geometry: the strip of one display and the plot area inside it
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function Disp_StripRect(ByRef box As DisplayBox, ByVal dispNum As Short) As Rectangle
        ' The strips share the height below the title equally, by integer division: a 216 px box
        ' with 4 displays gives (216 - 16) \ 4 = 50 px. Math.Max keeps the divisor at least 1 for
        ' a box with no displays.
        Dim stripHeight As Integer = (box.rect.Height - kTitleHeight) \ Math.Max(1, box.numDisp)
        Return New Rectangle(box.rect.Left, box.rect.Top + kTitleHeight + dispNum * stripHeight, box.rect.Width, stripHeight)
    End Function

    Private Function Disp_PlotRect(ByRef box As DisplayBox, ByVal dispNum As Short) As Rectangle
        Dim strip As Rectangle = Disp_StripRect(box, dispNum)
        ' The plot sits 52 px in from the strip's left, 2 px down and 6 px short of its right. Its
        ' height leaves 14 px for x labels plus 4 px, so a 50 px strip gets 32 px. Neither size
        ' goes below 1.
        Return New Rectangle(strip.Left + kLeftMargin, strip.Top + 2, Math.Max(1, strip.Width - kLeftMargin - 6), Math.Max(1, strip.Height - kBottomMargin - 4))
    End Function

    Private Function Disp_PixelX(ByRef disp As Display, ByRef plot As Rectangle, ByVal x As Double) As Single
        ' The map is linear: with a window of 0..1 and a plot at left 52 and 400 px wide, x = 0.25
        ' lands at 152. The result is clamped to ±100000 px, so points far outside the window stay
        ' bounded.
        Return CSng(Math.Max(-100000.0, Math.Min(100000.0, plot.Left + (x - disp.dispLeft_xEU) / (disp.dispRight_xEU - disp.dispLeft_xEU) * plot.Width)))
    End Function

    Private Function Disp_PixelY(ByRef disp As Display, ByRef plot As Rectangle, ByVal y As Double) As Single
        ' Screen y grows downward, hence top minus y: with a window of 10..-10 and a plot at top 2
        ' and 32 px high, y = 0 lands at 2 + 10 / 20 * 32 = 18.
        Return CSng(Math.Max(-100000.0, Math.Min(100000.0, plot.Top + (disp.dispTop_yEu - y) / (disp.dispTop_yEu - disp.dispBot_yEu) * plot.Height)))
    End Function

    Sub Plot_Clear_OneDisp(ByVal boxNum As Short, ByVal dispNum As Short, ByRef g As Graphics)
        If IsNothing(g) Then Exit Sub
        ' The whole strip is whitened, labels included.
        g.FillRectangle(Brushes.White, Disp_StripRect(gBox(boxNum), dispNum))
    End Sub

    'Frame, grid (when showGrid), the end values of both axes and the display's name
    Sub Grid_Draw_OneDisp(ByVal boxNum As Short, ByVal dispNum As Short, ByRef box As DisplayBox, ByRef disp As Display, ByRef g As Graphics)
        Dim plot As Rectangle = Disp_PlotRect(box, dispNum)
        Dim i As Integer
        If IsNothing(g) Then Exit Sub
        ' Nine dotted vertical lines split the width into tenths and three horizontal lines split
        ' the height into quarters. In VB, * binds tighter than \, so each line lands on (i *
        ' size) \ n.
        If (disp.showGrid <> 0) Then
            Using gridPen As New Pen(Color.LightGray)
                gridPen.DashStyle = Drawing2D.DashStyle.Dot
                For i = 1 To 9
                    g.DrawLine(gridPen, plot.Left + i * plot.Width \ 10, plot.Top, plot.Left + i * plot.Width \ 10, plot.Bottom)
                Next
                For i = 1 To 3
                    g.DrawLine(gridPen, plot.Left, plot.Top + i * plot.Height \ 4, plot.Right, plot.Top + i * plot.Height \ 4)
                Next
            End Using
        End If
        g.DrawRectangle(Pens.Black, plot)
        ' The y end values go in the left margin. The x end values go under the plot, with the
        ' right one right-aligned by its measured width.
        g.DrawString(NumToStr(disp.dispTop_yEu), gLabelFont, Brushes.Black, plot.Left - kLeftMargin + 2, plot.Top)
        g.DrawString(NumToStr(disp.dispBot_yEu), gLabelFont, Brushes.Black, plot.Left - kLeftMargin + 2, plot.Bottom - 10)
        g.DrawString(NumToStr(disp.dispLeft_xEU), gLabelFont, Brushes.Black, plot.Left, plot.Bottom + 1)
        Dim rightLabel As String = NumToStr(disp.dispRight_xEU)
        g.DrawString(rightLabel, gLabelFont, Brushes.Black, plot.Right - g.MeasureString(rightLabel, gLabelFont).Width, plot.Bottom + 1)
        ' The name uses the same colour as the trace, by display number.
        Using nameBrush As New SolidBrush(gTraceColors(dispNum Mod gTraceColors.Length))
            g.DrawString(disp.name, gLabelFont, nameBrush, plot.Left + 2, plot.Top + 1)
        End Using
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' JOB: Draw lines through points firstPt..lastPt of a display's data, joined to the point
    '      before firstPt and clipped to the display's plot area.
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Sub Plot_Segment_OneDisp(ByVal boxNum As Short, ByVal dispNum As Short, ByRef box As DisplayBox, ByRef disp As Display, ByVal firstPt As Long, ByVal lastPt As Long, ByRef g As Graphics)
        Dim arrY As DataArray = Disp_DataY(disp)
        Dim ptNum As Long
        Dim x As Double
        If IsNothing(g) Then Exit Sub
        If IsNothing(arrY.data) Then Exit Sub
        If (disp.displayType = 2) AndAlso IsNothing(disp.dataArrayX.data) Then Exit Sub
        ' Starting one point early joins this segment to the one drawn before it when data is
        ' plotted in pieces.
        If (firstPt > 0) Then firstPt = firstPt - 1
        ' lastPt is capped to the y data, and for xy displays also to the x data. When fewer than
        ' two points remain, nothing is drawn.
        If (lastPt > arrY.data.GetUpperBound(0)) Then lastPt = arrY.data.GetUpperBound(0)
        If (disp.displayType = 2) AndAlso (lastPt > disp.dataArrayX.data.GetUpperBound(0)) Then lastPt = disp.dataArrayX.data.GetUpperBound(0)
        If (lastPt <= firstPt) Then Exit Sub

        Dim plot As Rectangle = Disp_PlotRect(box, dispNum)
        Dim points(CInt(lastPt - firstPt)) As PointF
        For ptNum = firstPt To lastPt
            If (disp.displayType = 2) Then
                x = disp.dataArrayX.data(ptNum)
            Else
                ' For a non-xy display, x = firstPt_Xunits + ptNum / ptsPerXunit, so point 500 at
                ' 1000 points per unit starting from 0 is at 0.5.
                x = arrY.firstPt_Xunits + ptNum / arrY.ptsPerXunit
            End If
            points(CInt(ptNum - firstPt)) = New PointF(Disp_PixelX(disp, plot, x), Disp_PixelY(disp, plot, arrY.data(ptNum)))
        Next
        ' Clipping to the plot cuts points outside the window at the frame. The old clip is put
        ' back afterwards, so later drawing is not restricted.
        Dim oldClip As Region = g.Clip
        g.SetClip(plot)
        Using tracePen As New Pen(gTraceColors(dispNum Mod gTraceColors.Length))
            g.DrawLines(tracePen, points)
        End Using
        g.Clip = oldClip
    End Sub

    Sub Redraw_OneBox(ByVal boxNum As Short, ByRef g As Graphics)
        Dim dispNum As Short
        Dim lastPt As Long
        If IsNothing(g) Then Exit Sub
        With gBox(boxNum)
            ' Drawing order is background, frame, title, then each display's grid and trace, with
            ' markers last so they lie on top.
            g.FillRectangle(Brushes.White, .rect)
            g.DrawRectangle(Pens.Gray, .rect.Left, .rect.Top, .rect.Width - 1, .rect.Height - 1)
            g.DrawString(.title, gLabelFont, Brushes.Black, .rect.Left + 2, .rect.Top + 2)
            For dispNum = 0 To .numDisp - 1
                Grid_Draw_OneDisp(boxNum, dispNum, gBox(boxNum), .disp(dispNum), g)
                ' All valid points are drawn. With no valid points, lastPt = -1 and the segment
                ' routine exits.
                lastPt = Disp_DataY(.disp(dispNum)).numValidPts - 1
                Plot_Segment_OneDisp(boxNum, dispNum, gBox(boxNum), .disp(dispNum), 0, lastPt, g)
            Next
        End With
        ' A markerNum of -1 draws every marker.
        Marker_Draw_Line_OneBox(boxNum, -1, gBox(boxNum), g)
        Marker_Draw_Text_OneBox(boxNum, gBox(boxNum), g)
    End Sub

    Sub Redraw_AllBoxes(ByRef g As Graphics)
        Dim boxNum As Short
        If IsNothing(g) Then Exit Sub
        For boxNum = 0 To gNumBoxes - 1
            Redraw_OneBox(boxNum, g)
        Next
    End Sub

    'Moves and stretches each box by its placeholder's Anchor after the window was resized
    Sub DisplayBox_All_Recalculate(ByRef g As Graphics)
        Dim boxNum As Short
        ' A box anchored on both sides of an axis stretches, and one anchored only on the far side
        ' moves. For example, Left and Right with rightGap 20, a client width of 800 and left 10
        ' give a width of 800 - 20 - 10 = 770.
        Dim client As Size = gEndUser_FORM.ClientSize
        For boxNum = 0 To gNumBoxes - 1
            With gBox(boxNum)
                Dim anchor As AnchorStyles = .placeHolder.Anchor
                If (anchor And AnchorStyles.Right) Then
                    If (anchor And AnchorStyles.Left) Then .rect.Width = client.Width - .rightGap - .rect.Left Else .rect.X = client.Width - .rightGap - .rect.Width
                End If
                If (anchor And AnchorStyles.Bottom) Then
                    If (anchor And AnchorStyles.Top) Then .rect.Height = client.Height - .bottomGap - .rect.Top Else .rect.Y = client.Height - .bottomGap - .rect.Height
                End If
            End With
        Next
        ' The boxes are redrawn because their rectangles may have changed.
        Redraw_AllBoxes(g)
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Markers: a vertical line across the box, and each display's x and y at that line
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Sub Marker_Draw_Line_OneBox(ByVal boxNum As Short, ByVal markerNum As Short, ByRef box As DisplayBox, ByRef g As Graphics)
        Dim m As Short
        If IsNothing(g) Or (box.numDisp = 0) Then Exit Sub
        ' The marker runs from the top of the first plot to the bottom of the last. x uses the
        ' first plot only, since all strips share the same left edge and width.
        Dim top As Rectangle = Disp_PlotRect(box, 0)
        Dim bottom As Rectangle = Disp_PlotRect(box, box.numDisp - 1)
        For m = 0 To box.numMarkers - 1
            If (markerNum = -1) Or (markerNum = m) Then
                Dim x As Single = CSng(top.Left + box.marker_fraction(m) * top.Width)
                g.DrawLine(Pens.Red, x, top.Top, x, bottom.Bottom)
            End If
        Next
    End Sub

    Sub Marker_Draw_Text_OneBox(ByVal boxNum As Short, ByRef box As DisplayBox, ByRef g As Graphics)
        Dim dispNum As Short
        Dim x, y As Double
        If IsNothing(g) Or (box.numMarkers = 0) Then Exit Sub
        For dispNum = 0 To box.numDisp - 1
            ' Only marker 0's reading is printed, and displays where it falls outside the data get
            ' no text.
            If Marker_Value_OneDisp(box.disp(dispNum), box.marker_fraction(0), x, y) Then
                Dim plot As Rectangle = Disp_PlotRect(box, dispNum)
                Dim markerText As String = "x = " & NumToStr(x) & ", y = " & NumToStr(y)
                Dim textSize As SizeF = g.MeasureString(markerText, gLabelFont)
                ' A white patch behind the text in the plot's top right corner keeps the trace
                ' from showing through it.
                g.FillRectangle(Brushes.White, plot.Right - textSize.Width - 2, plot.Top + 1, textSize.Width, textSize.Height)
                g.DrawString(markerText, gLabelFont, Brushes.Red, plot.Right - textSize.Width - 2, plot.Top + 1)
            End If
        Next
    End Sub

    'The x and y of a display's data at a marker; False when the marker is past the data
    Function Marker_Value_OneDisp(ByRef disp As Display, ByVal fraction As Double, ByRef x As Double, ByRef y As Double) As Boolean
        Dim arrY As DataArray = Disp_DataY(disp)
        Dim ptNum As Long
        If IsNothing(arrY.data) Then Return False
        If (disp.displayType = 2) Then
            ' For xy displays the fraction picks an index along the valid points, so 0.5 of 101
            ' points is point 50. The x value comes from the x array.
            ptNum = CLng(fraction * (arrY.numValidPts - 1))
            If IsNothing(disp.dataArrayX.data) OrElse (ptNum > disp.dataArrayX.data.GetUpperBound(0)) Then Return False
            x = disp.dataArrayX.data(ptNum)
        Else
            ' Otherwise the fraction picks an x in the window, which is turned into a point index:
            ' with a window of 0..1, fraction 0.25 and 1000 points per unit from 0, this gives
            ' point 250.
            x = disp.dispLeft_xEU + fraction * (disp.dispRight_xEU - disp.dispLeft_xEU)
            ptNum = CLng((x - arrY.firstPt_Xunits) * arrY.ptsPerXunit)
        End If
        ' The index must lie within the valid points and within the array.
        If (ptNum < 0) Or (ptNum >= arrY.numValidPts) Or (ptNum > arrY.data.GetUpperBound(0)) Then Return False
        y = arrY.data(ptNum)
        Return True
    End Function

    'A click inside a box's plots moves its marker there
    Sub METHOD_Form_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim boxNum As Short
        For boxNum = 0 To gNumBoxes - 1
            With gBox(boxNum)
                ' The click must be inside the box, and the box needs at least one marker and one
                ' display.
                If .rect.Contains(eventArgs.X, eventArgs.Y) And (.numMarkers > 0) And (.numDisp > 0) Then
                    Dim plot As Rectangle = Disp_PlotRect(gBox(boxNum), 0)
                    If (eventArgs.X >= plot.Left) And (eventArgs.X <= plot.Right) Then
                        ' The pixel becomes a fraction: with a plot at left 52 and 400 px wide, a
                        ' click at 152 gives 0.25. Clicks in the margins are ignored.
                        .marker_fraction(0) = (eventArgs.X - plot.Left) / plot.Width
                        Redraw_OneBox(boxNum, gEndUser_GRAPHICS)
                    End If
                End If
            End With
        Next
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Scroll bars (0..32767) and zoom buttons
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'Sets each display's x window to the given width (at most the full span), placed by the h scroll bar
    Private Sub Box_Set_X_Windows(ByVal boxNum As Short, ByVal widthFactor As Double)
        Dim dispNum As Short
        Dim firstX, lastX, width As Double
        With gBox(boxNum)
            ' The bar value is stored so that Reset_Controls_AllBoxes can set it back later.
            .hPos_scroll_lastValue = .hPos_scroll.Value
            For dispNum = 0 To .numDisp - 1
                Disp_FullSpan(.disp(dispNum), firstX, lastX)
                ' The new width is the current width times the factor, capped at the full span.
                ' The bar then places the left edge within the slack: for a span of 0..1 and a
                ' width of 0.5, bar 0 gives 0..0.5 and bar 32767 gives 0.5..1.
                width = Math.Min((.disp(dispNum).dispRight_xEU - .disp(dispNum).dispLeft_xEU) * widthFactor, lastX - firstX)
                .disp(dispNum).dispLeft_xEU = firstX + (lastX - firstX - width) * .hPos_scroll_lastValue / kScrollMax
                .disp(dispNum).dispRight_xEU = .disp(dispNum).dispLeft_xEU + width
            Next
        End With
        Redraw_OneBox(boxNum, gEndUser_GRAPHICS)
    End Sub

    'Sets each display's y window to the given height, centred by the v scroll bar on its default range
    Private Sub Box_Set_Y_Windows(ByVal boxNum As Short, ByVal heightFactor As Double)
        Dim dispNum As Short
        Dim defaults As Display
        Dim height, middle As Double
        With gBox(boxNum)
            .vPos_scroll_lastValue = .vPos_scroll.Value
            For dispNum = 0 To .numDisp - 1
                ' Display is a structure, so defaults is a copy whose windows are reset. It gives
                ' the default centre and height without changing the display itself.
                defaults = .disp(dispNum)
                Disp_DefaultWindows(defaults)
                height = (.disp(dispNum).dispTop_yEu - .disp(dispNum).dispBot_yEu) * heightFactor
                ' The height is the current height times the factor. The centre moves from the
                ' default centre by the bar's offset from 16383, up to half the default height:
                ' for a default of 10..-10, bar 32767 gives a centre of -10 and bar 0 gives about
                ' 10.
                middle = (defaults.dispTop_yEu + defaults.dispBot_yEu) / 2 - (.vPos_scroll_lastValue - kScrollMiddle) / (kScrollMiddle + 1) * (defaults.dispTop_yEu - defaults.dispBot_yEu) / 2
                .disp(dispNum).dispTop_yEu = middle + height / 2
                .disp(dispNum).dispBot_yEu = middle - height / 2
            Next
        End With
        Redraw_OneBox(boxNum, gEndUser_GRAPHICS)
    End Sub

    ''' <summary>
    ''' Scrolling keeps the size (factor 1). The increment buttons halve the window and the
    ''' decrement buttons double it.
    ''' </summary>
    Sub METHOD_hPos_scroll_Change(ByVal Index As Short)
        Box_Set_X_Windows(Index, 1)
    End Sub

    Sub METHOD_vPos_scroll_Change(ByVal Index As Short)
        Box_Set_Y_Windows(Index, 1)
    End Sub

    Sub METHOD_hPos_increment_Click(ByVal Index As Short)
        Box_Set_X_Windows(Index, 0.5)
    End Sub

    Sub METHOD_hPos_decrement_Click(ByVal Index As Short)
        Box_Set_X_Windows(Index, 2)
    End Sub

    Sub METHOD_vPos_increment_Click(ByVal Index As Short)
        Box_Set_Y_Windows(Index, 0.5)
    End Sub

    Sub METHOD_vPos_decrement_Click(ByVal Index As Short)
        Box_Set_Y_Windows(Index, 2)
    End Sub

    'Sets every box's scroll bars from the values stored in the box
    Sub Reset_Controls_AllBoxes(ByVal calledFromWhichFunction As Short, ByRef g As Graphics)
        Dim boxNum As Short
        For boxNum = 0 To gNumBoxes - 1
            With gBox(boxNum)
                ' Stored values are clamped to the module's 0..32767 range before they are set,
                ' because a ScrollBar rejects a Value outside its range.
                .hPos_scroll.Value = Math.Max(0, Math.Min(kScrollMax, .hPos_scroll_lastValue))
                .vPos_scroll.Value = Math.Max(0, Math.Min(kScrollMax, .vPos_scroll_lastValue))
            End With
        Next
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' JOB: Replace the first 2^power points of arr by their spectrum (Hamming window, FFT,
    '      magnitudes), with the x scale in Hz. errCode is 0, or 1 when arr is too short.
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Sub FFT_DataArray(ByRef arr As DataArray, ByVal power As Short, ByRef errCode As Integer, ByVal sampleRate As Double)
        ' The transform needs 2 ^ power values: power 10 needs 1024 values and leaves 512
        ' magnitudes.
        Dim numPts As Long = CLng(2 ^ power)
        If IsNothing(arr.data) OrElse (arr.data.Length < numPts) Then
            errCode = 1
            Exit Sub
        End If
        ' The order matters: window first, then the transform, then magnitudes of the first numPts
        ' / 2 entries. All three helpers work on arr.data.
        MultiplyArrayByHammWindow_VB(arr.data, power)
        fft_VB(arr.data, power)
        ComplexToMagnitudes_VB(arr.data, CShort(numPts / 2))
        ' The remaining half covers 0 Hz to half the sample rate: 512 points at a 1000 Hz rate
        ' give 512 / 500 = 1.024 points per Hz.
        arr.numValidPts = numPts / 2
        arr.ptsPerXunit = arr.numValidPts / (sampleRate / 2) 'points per Hz
        arr.firstPt_Xunits = 0
        errCode = 0
    End Sub

    'Prints every box on the default printer
    Sub METHOD_Print_All_DisplayBoxes_Button()
        Dim printDoc As New System.Drawing.Printing.PrintDocument
        ' Print raises PrintPage once for the single page, and any print error is reported in a
        ' message box instead of being thrown.
        AddHandler printDoc.PrintPage, AddressOf Print_All_DisplayBoxes_Page
        Try
            printDoc.Print()
        Catch ex As Exception
            MsgBox("We could not print: " & ex.Message)
        End Try
        printDoc.Dispose()
    End Sub

    Private Sub Print_All_DisplayBoxes_Page(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' The boxes are drawn into a picture of the window's size, which the page then holds.
        Using picture As New Bitmap(gEndUser_FORM.ClientSize.Width, gEndUser_FORM.ClientSize.Height)
            Using g As Graphics = Graphics.FromImage(picture)
                ' The background is cleared to white because a new Bitmap starts fully
                ' transparent.
                g.Clear(Color.White)
                Redraw_AllBoxes(g)
            End Using
            ' One scale for both axes keeps the proportions: an 800x600 picture in 650x900 margins
            ' is scaled by Min(0.8125, 1.5) = 0.8125.
            Dim scale As Single = Math.Min(e.MarginBounds.Width / picture.Width, e.MarginBounds.Height / picture.Height)
            e.Graphics.DrawImage(picture, e.MarginBounds.Left, e.MarginBounds.Top, picture.Width * scale, picture.Height * scale)
        End Using
        e.HasMorePages = False
    End Sub

End Module
