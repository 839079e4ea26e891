' The jobs of 操作卓, driven through its own buttons and boxes.
Public Class ConsoleTests
    Inherits UiTest

    ''' <summary>
    ''' Both mode names begin with a full-width space; setting ModeComboBox.Text to one switches the
    ''' console's controls.
    ''' </summary>
    Private Const Making = "　画像を作る", Erasing = "　画像を消す"

    <Fact>
    Public Sub ModeShowsTheControlsOfEachMode()
        Dim f = ShowConsole(Making)
        Assert.True(f.ColorBox.Visible And f.Label5.Visible And f.DeleteButton.Visible)
        Assert.Equal(9, f.ColorBox.Items.Count)
        Assert.Equal("黒色", f.ColorBox.Text)
        Assert.Equal("描　画", f.DrawButton.Text)
        Assert.Equal("次の線分", f.NextLine.Text)
        f.ModeComboBox.Text = Erasing
        Assert.False(f.ColorBox.Visible Or f.Label5.Visible Or f.DeleteButton.Visible)
        Assert.Equal("消　去", f.DrawButton.Text)
        Assert.Equal("完 了", f.NextLine.Text)
        f.ModeComboBox.Text = Making
        ' Switching back still gives nine colours, so entering making mode again does not add the
        ' names twice.
        Assert.Equal(9, f.ColorBox.Items.Count)
    End Sub

    <Fact>
    Public Sub ColourColoursTheBoxAndNamesTheSegment()
        Dim f = ShowConsole(Making)
        f.ColorBox.Text = "赤色"
        Assert.Equal(Drawing.Color.Red, f.ColorBox.BackColor)
        Type(f, "0", "0", "1", "1")
        f.DrawButton.PerformClick()
        f.ColorBox.Text = "黒色"
        Type(f, "1", "1", "2", "0")
        f.DrawButton.PerformClick()
        ' FigureData holds one "[Colour](x1,y1)(x2,y2)" entry per segment, in the order drawn.
        Assert.Equal("[Red](0,0)(1,1)[Black](1,1)(2,0)", FigureData)
        ' 白色 (typed) recolours the last segment, and it is drawn white over the black: plane point (1.5,0.5).
        f.ColorBox.Text = "白色"
        ' A condition that is never true makes Pump just handle window events for the full second.
        Pump(Function() False, 1)
        f.DrawButton.PerformClick()
        Assert.Equal("[Red](0,0)(1,1)[White](1,1)(2,0)", FigureData)
        Pump(Function() False, 1)
        Assert.Equal(Drawing.Color.White.ToArgb(), ScreenColour(435, 296))
    End Sub

    <Fact>
    Public Sub DrawAddsTheSegmentOnceAndReportsEmptyBoxes()
        Dim f = ShowConsole(Making)
        Type(f, "1", "2", "3", "4")
        f.DrawButton.PerformClick()
        Assert.Equal("[Black](1,2)(3,4)", FigureData)
        ' Drawing leaves SaveCheck False: the figure has changes not yet saved.
        Assert.False(SaveCheck)
        f.ColorBox.Text = "青色"
        ' Drawing the same points again adds no entry; only that segment's colour changes.
        f.DrawButton.PerformClick()
        Assert.Equal("[Blue](1,2)(3,4)", FigureData)
        Type(f, "", "2", "3", "")
        f.DrawButton.PerformClick()
        Assert.Equal("[Blue](1,2)(3,4)", FigureData)
        ' With boxes empty nothing is drawn, and one message names the empty boxes, start x before
        ' end y.
        Assert.Contains("[始点の x 座標] [終点の y 座標]", Said.Single())
    End Sub

    <Fact>
    Public Sub NextLineJoinsTheSegments()
        Dim f = ShowConsole(Making)
        Type(f, "0", "0", "1", "1")
        f.NextLine.PerformClick()
        ' NextLine draws the segment, moves its end point into the start boxes and empties the end
        ' boxes, so the next segment begins at (1,1).
        Assert.Equal({"1", "1", "", ""}, {f.x1.Text, f.y1.Text, f.x2.Text, f.y2.Text})
        f.x2.Text = "2" : f.y2.Text = "0"
        f.NextLine.PerformClick()
        Assert.Equal("[Black](0,0)(1,1)[Black](1,1)(2,0)", FigureData)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheNamedSegmentEitherWayRound()
        Dim f = ShowConsole(Making)
        FigureData = "[Black](0,0)(1,1)[Red](1,1)(2,0)"
        ' The points are typed end first, yet the Red segment (1,1)-(2,0) is still found and
        ' removed.
        Type(f, "2", "0", "1", "1")
        f.DeleteButton.PerformClick()
        Assert.Equal("[Black](0,0)(1,1)", FigureData)
        Assert.Equal({"2", "0", "", ""}, {f.x1.Text, f.y1.Text, f.x2.Text, f.y2.Text})
        Type(f, "0", "0", "1", "1")
        f.DeleteButton.PerformClick()
        Assert.Equal("", FigureData)
        FigureData = "[Black](0,0)(1,1)"
        Type(f, "0", "0", "3", "3")
        ' (0,0)-(3,3) lies on the line of (0,0)-(1,1) but is not that segment, so nothing is
        ' deleted and one message says so.
        f.DeleteButton.PerformClick()
        Assert.Equal("[Black](0,0)(1,1)", FigureData)
        Assert.Equal("線分 (0,0) - (3,3) はありません。", Said.Single())
    End Sub

    ' Erases (x1,y1)-(x2,y2) from figure in 画像を消す and gives what is left, without spaces.
    Private Function Erased(figure As String, x1 As String, y1 As String, x2 As String, y2 As String) As String
        Dim f = ShowConsole(Erasing)
        FigureData = figure
        Type(f, x1, y1, x2, y2)
        f.DrawButton.PerformClick()
        ' Spaces are stripped so the result can be compared with figures written without them.
        Return EraseSpace(FigureData)
    End Function

    ' The colour of 座標平面's picture at pixel (x, y), read back from the screen.
    Private Shared Function ScreenColour(x As Integer, y As Integer) As Integer
        Using b As New Drawing.Bitmap(1, 1), g = Drawing.Graphics.FromImage(b)
            ' PointToScreen turns the picture box's pixel into screen coordinates, and
            ' CopyFromScreen copies just that one pixel into the bitmap.
            g.CopyFromScreen(Global.PlaneFigure4.My.Forms.Form2.PictureBox1.PointToScreen(New Drawing.Point(x, y)), Drawing.Point.Empty, New Drawing.Size(1, 1))
            Return b.GetPixel(0, 0).ToArgb()
        End Using
    End Function

    <Fact>
    Public Sub EraseLeavesTheRestOfTheSegment()
        Dim f = ShowConsole(Erasing)
        FigureData = "[Black](0,0)(4,4)"
        Pump(Function() False, 1)       ' 座標平面 paints itself first, or its paint would wipe the drawing
        DrawFigure(FigureData)
        Type(f, "0", "0", "2", "2")
        f.DrawButton.PerformClick()
        Assert.Equal("[Black](2,2)(4,4)", EraseSpace(FigureData))
        ' OpenCheck is True here; an erase that finds nothing leaves it False.
        Assert.True(OpenCheck)
        Pump(Function() False, 1)
        ' Plane points (1,1) and (3,3): the erased piece is white again, the rest is still drawn.
        Assert.Equal(Drawing.Color.White.ToArgb(), ScreenColour(425, 286))
        Assert.Equal(Drawing.Color.Black.ToArgb(), ScreenColour(465, 246))
    End Sub

    <Fact>
    Public Sub EraseTakesPiecesAlongOneLineAsOne()
        ' The two red pieces lie on y = x and meet at (2,2), so erasing (4,4)-(0,0) takes both and
        ' nothing is left.
        Assert.Equal("", Erased("[Red](0,0)(2,2)[Red](4,4)(2,2)", "4", "4", "0", "0"))
    End Sub

    <Fact>
    Public Sub EraseCutsAVerticalSegmentInTheMiddle()
        ' Erasing (1,1)-(1,2) out of (1,0)-(1,4) leaves two blue pieces, one on each side of the
        ' cut.
        Assert.Equal("[Blue](1,0)(1,1)[Blue](1,2)(1,4)", Erased("[Blue](1,0)(1,4)", "1", "1", "1", "2"))
    End Sub

    <Fact>
    Public Sub EraseCutsTheEndOfAHorizontalSegment()
        ' Taking the last unit, typed end first, shortens the segment so it ends at (3,1).
        Assert.Equal("[Green](0,1)(3,1)", Erased("[Green](0,1)(4,1)", "4", "1", "3", "1"))
    End Sub

    <Fact>
    Public Sub EraseOfASegmentNotThereChangesNothing()
        Assert.Equal("[Black](0,0)(4,4)", Erased("[Black](0,0)(4,4)", "0", "1", "2", "3"))
        Assert.False(OpenCheck)
        ' This message writes the segment without spaces around the dash, unlike the one from the
        ' delete button.
        Assert.Equal("線分 (0,1)-(2,3) はありません。", Said.Single())
    End Sub

    <Fact>
    Public Sub EraseInputCheck()
        Dim f = ShowConsole(Erasing)
        Type(f, "1", "2", "3", "4")
        ' CheckSakujyoData gives " 0" when all four boxes hold a segment and " 4" when all are
        ' empty.
        Assert.Equal(" 0", f.CheckSakujyoData())
        Type(f, "", "", "", "")
        Assert.Equal(" 4", f.CheckSakujyoData())
        Type(f, "1", "", "3", "")
        ' With only some boxes empty, it names just those and asks for them to be set.
        Assert.Equal(" [始点の y 座標] [終点の y 座標]" & vbCrLf & vbCrLf & "を設定してください。", f.CheckSakujyoData())
        Type(f, "1", "2", "1", "2")
        ' A start and end at the same point are rejected as not a segment.
        Assert.EndsWith("は、線分として扱いません。", f.CheckSakujyoData())
    End Sub

    <Fact>
    Public Sub DoneAfterTheLastSegmentEndsThePuzzle()
        Erased("[Black](0,0)(4,4)", "0", "0", "4", "4")
        Dim f = Global.PlaneFigure4.My.Forms.Form1
        SaveCheck = False
        ' In erase mode NextLine reads 完 了; with no segment left it empties the boxes, clears
        ' OpenCheck and sets SaveCheck.
        f.NextLine.PerformClick()
        Assert.Equal({"", "", "", ""}, {f.x1.Text, f.y1.Text, f.x2.Text, f.y2.Text})
        Assert.False(OpenCheck)
        Assert.True(SaveCheck)
    End Sub

    <Fact>
    Public Sub DoneWithSegmentsLeftKeepsTheFigure()
        Erased("[Black](0,0)(4,4)", "0", "0", "2", "2")
        Global.PlaneFigure4.My.Forms.Form1.NextLine.PerformClick()
        Assert.Equal("[Black](2,2)(4,4)", EraseSpace(FigureData))
        Assert.True(OpenCheck)
    End Sub

    <Fact>
    Public Sub FormatDiscardsTheFigureWhenAgreed()
        Dim f = ShowConsole()
        f.FormatButton.PerformClick()
        ' With no figure, the format button only reports that there is nothing to erase.
        Assert.Equal("消去する画像はありません。", Said.Single())
        FigureData = "[Black](0,0)(4,4)" : SaveCheck = False
        Answers.Enqueue(DialogResult.Yes)
        ' Answering Yes empties the figure and counts it as saved.
        f.FormatButton.PerformClick()
        Assert.Equal("", FigureData)
        Assert.True(SaveCheck)
    End Sub

    <Fact>
    Public Sub EndClosesUnlessCancelled()
        Dim f = ShowConsole()
        SaveCheck = False
        Answers.Enqueue(DialogResult.Cancel)
        ' With unsaved changes, Cancel to the end question keeps the console open and No closes
        ' it.
        f.ENDButton.PerformClick()
        Assert.True(f.Visible)
        Answers.Enqueue(DialogResult.No)
        f.ENDButton.PerformClick()
        Assert.False(f.Visible)
        f = ShowConsole()
        SaveCheck = True
        ' With SaveCheck True the end button closes without asking, so two messages were shown in
        ' all.
        f.ENDButton.PerformClick()
        Assert.False(f.Visible)
        Assert.Equal(2, Said.Count)
    End Sub
End Class
