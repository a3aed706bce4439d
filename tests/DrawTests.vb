''' <summary>
''' Checks what the locked form draws on PictureBox2: freehand strokes, numbered stones after
''' Button2, arrow-key ladders, territory marks after Button3, and colour switching. Input goes in
''' through reflected mouse and key events via Gesture and Key. Results are judged by Count, the
''' number of pixels of one colour near an intersection, and by the form's arrays.
''' </summary>
Public Class DrawTests
    Inherits FormTest

    ''' <summary>
    ''' All zeros, so the picture under the grid is plain wood and no stone is read.
    ''' </summary>
    Private Shared ReadOnly Empty As Integer(,) = Board({}, {})

    ''' <summary>
    ''' Only PreviewKeyDown is raised; no KeyDown follows it.
    ''' </summary>
    Private Sub Key(k As Keys)
        Raise(F.PictureBox2, "OnPreviewKeyDown", New PreviewKeyDownEventArgs(k))
    End Sub

    <Fact>
    Public Sub FreehandDrawsInTheChosenColourAndTheRightButtonErases()
        Start()
        LockOver(Empty)
        Gesture(MouseButtons.Left, Spot(3, 5), Spot(9, 5))
        F.RadioButton2.Checked = True
        Gesture(MouseButtons.Left, Spot(3, 9), Spot(9, 9))
        Assert.True(Count(6, 5, Color.OrangeRed) > 0)
        Assert.True(Count(6, 9, Color.LimeGreen) > 0)
        ' The second stroke, made after switching to RadioButton2, must be LimeGreen only.
        Assert.Equal(0, Count(6, 9, Color.OrangeRed))

        ' A right-button drag along the first stroke's path must leave none of its colour.
        Gesture(MouseButtons.Right, Spot(3, 5), Spot(9, 5))
        Assert.Equal(0, Count(6, 5, Color.OrangeRed))
    End Sub

    <Fact>
    Public Sub StonesAreNumberedInTurnAndOnePointIsNotNumberedTwiceInARow()
        Start()
        LockOver(Empty)
        Gesture(MouseButtons.Left, Spot(2, 3), Spot(3, 3))
        F.Button2.PerformClick()
        Gesture(MouseButtons.Left, Spot(3, 3))
        Assert.Equal(1, F.GoBanKento(3, 3))
        ' A second click on the point just numbered must not take number 2. The next click, at
        ' (4,3), gets it.
        Gesture(MouseButtons.Left, Spot(3, 3))
        Gesture(MouseButtons.Left, Spot(4, 3))
        Gesture(MouseButtons.Left, Spot(5, 3))
        Assert.Equal({1, 2, 3}, {F.GoBanKento(3, 3), F.GoBanKento(4, 3), F.GoBanKento(5, 3)})
        ' The colours alternate by move number: 1 black, 2 white, 3 black. Each is judged by which
        ' colour has more pixels.
        Assert.True(Count(3, 3, Color.Black) > Count(3, 3, Color.White))
        Assert.True(Count(4, 3, Color.White) > Count(4, 3, Color.Black))
        Assert.True(Count(5, 3, Color.Black) > Count(5, 3, Color.White))
        Assert.True(F.RadioButton2.Checked)

        Gesture(MouseButtons.Right, Spot(5, 3))
        Assert.Equal(0, Count(5, 3, Color.Black))
        ' This x lies 20 cells right of the grid's left edge, off the board. Afterwards the colour
        ' stays the same, and the next stone is still numbered 4.
        Gesture(MouseButtons.Left, New Point(F.PictureBox5.Left + CInt(20 * F.bDx), Spot(1, 1).Y))
        Assert.True(F.RadioButton2.Checked)
        Gesture(MouseButtons.Left, Spot(6, 3))
        Assert.Equal(4, F.GoBanKento(6, 3))
    End Sub

    <Fact>
    Public Sub ArrowKeysExtendALadderUntilAStoneOrTheEdge()
        Start()
        LockOver(Board({}, {New Point(5, 7)}))
        F.Button2.PerformClick()
        Key(Keys.Left)
        Key(Keys.Up)
        ' With no stone placed yet, the arrow keys draw nothing and PictureBox3 stays Cyan.
        Assert.True(Blank())
        Assert.Equal(Color.Cyan, F.PictureBox3.BackColor)

        Gesture(MouseButtons.Left, Spot(10, 10))
        Key(Keys.Left)
        ' One arrow key after a stone turns PictureBox3 Red. The opposite key turns it back to
        ' Cyan without drawing.
        Assert.Equal(Color.Red, F.PictureBox3.BackColor)
        Key(Keys.Right)
        Assert.Equal(Color.Cyan, F.PictureBox3.BackColor)
        Assert.Equal(0, Count(10, 9, Color.LightGray))

        ' The copies show that drawing a ladder changes neither GoBanStone nor GoBanKento.
        Dim stones As Integer(,) = F.GoBanStone.Clone(), moves As Integer(,) = F.GoBanKento.Clone()
        Key(Keys.Left)
        Key(Keys.Up)
        Assert.Equal(Color.Cyan, F.PictureBox3.BackColor)
        For Each p As Point In {New Point(10, 9), New Point(8, 10), New Point(9, 8), New Point(7, 6)}
            Assert.True(Count(p.X, p.Y, Color.LightGray) > 0, p.ToString())
        Next
        For Each p As Point In {New Point(9, 10), New Point(9, 9), New Point(8, 8), New Point(6, 7)}
            Assert.True(Count(p.X, p.Y, Color.DarkSlateGray) > 0, p.ToString())
        Next
        ' The ladder from (10,10) must end with (6,7), drawn near the white stone at (5,7), and
        ' nothing at (6,6).
        Assert.Equal(0, Count(6, 6, Color.DarkSlateGray))
        Assert.Equal(stones, F.GoBanStone)
        Assert.Equal(moves, F.GoBanKento)

        Gesture(MouseButtons.Left, Spot(3, 3))
        Key(Keys.Left)
        Key(Keys.Up)
        ' Starting at (3,3), the ladder must run to the edge, reaching (1,2).
        Assert.True(Count(3, 2, Color.DarkSlateGray) > 0)
        Assert.True(Count(1, 2, Color.LightGray) > 0)
        Assert.Equal(Color.Cyan, F.PictureBox3.BackColor)
    End Sub

    <Fact>
    Public Sub TerritoryMarksPointsAndDeadStonesAndCountsThem()
        Start()
        Dim stones As Integer(,) = Board({New Point(5, 5)}, {New Point(6, 5)})
        LockOver(stones)
        F.Button3.PerformClick()
        For i As Integer = 1 To 19
            For j As Integer = 1 To 19
                Assert.Equal(stones(i, j) > 0, Count(i, j, Color.Black) > 0)
                Assert.Equal(stones(i, j) < 0, Count(i, j, Color.White) > 0)
            Next
        Next

        ' The first colour sets GoBanKeisei to 1 on empty points, leaves the black stone at (5,5)
        ' at 0 and sets the white stone at (6,5) to 2.
        Gesture(MouseButtons.Left, Spot(3, 5), Spot(4, 5), Spot(5, 5), Spot(6, 5), Spot(7, 5))
        Assert.Equal({1, 1, 0, 2, 1}, Enumerable.Range(3, 5).Select(Function(i) F.GoBanKeisei(i, 5)))
        Assert.True(Count(3, 5, Color.OrangeRed) > 0)
        F.RadioButton2.Checked = True
        Gesture(MouseButtons.Left, Spot(5, 5))
        Gesture(MouseButtons.Left, Spot(3, 7))
        ' The second colour gives -2 on the black stone and -1 on an empty point.
        Assert.Equal(-2, F.GoBanKeisei(5, 5))
        Assert.Equal(-1, F.GoBanKeisei(3, 7))
        Assert.True(Count(3, 7, Color.LimeGreen) > 0)
        Assert.Equal(3, F.Wcount)

        ' A right click clears the mark at (3,7), bringing Wcount from 3 to 2.
        Gesture(MouseButtons.Right, Spot(3, 7))
        Assert.Equal(0, F.GoBanKeisei(3, 7))
        Assert.Equal(0, Count(3, 7, Color.LimeGreen))
        Assert.Equal(5, F.Bcount)
        Assert.Equal(2, F.Wcount)
        Assert.Equal(CInt(6 / 9 * F.Width), F.Label5.Width)

        F.RadioButton1.Checked = True
        ' The stroke passes through x = 0, off the grid. Points (1,9) to (3,9) must all still be
        ' marked 1.
        Gesture(MouseButtons.Left, Spot(2, 9), New Point(0, Spot(2, 9).Y), Spot(1, 9), Spot(3, 9))
        Assert.Equal({1, 1, 1}, Enumerable.Range(1, 3).Select(Function(i) F.GoBanKeisei(i, 9)))
    End Sub

    <Fact>
    Public Sub CtrlAndTheWheelSwitchTheColour()
        Start()
        LockOver(Empty)
        Key(Keys.ControlKey)
        Assert.True(F.RadioButton2.Checked)
        ' A wheel delta of 120 switches the colour back from RadioButton2 to RadioButton1.
        Raise(F.PictureBox2, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 50, 50, 120))
        Assert.True(F.RadioButton1.Checked)
    End Sub
End Class
