''' <summary>
''' Checks that locking the form over a board picture reads the stone at each intersection into
''' F.GoBanStone, and that unlocking or Button6 puts things back. Each test starts the real form,
''' shows a picture under the grid through LockOver or ShowBoard, drives buttons and gestures, then
''' compares the form's arrays.
''' </summary>
Public Class BoardTests
    Inherits FormTest

    ''' <summary>
    ''' Compares only intersections 1 to 19 of the 21-by-21 board, so row and column 0 and 20 are
    ''' never checked. The message names the failing point.
    ''' </summary>
    Private Sub AssertRead(stones As Integer(,))
        For i As Integer = 1 To 19
            For j As Integer = 1 To 19
                Assert.True(stones(i, j) = F.GoBanStone(i, j), $"point {i},{j}")
            Next
        Next
    End Sub

    <Fact>
    Public Sub LockReadsTheStonesUnderTheGridAndUnlockPutsTheGridBack()
        Start()
        Dim labels As Label() = {F.Label1, F.Label2, F.Label3, F.Label4}
        Dim before As Point() = labels.Select(Function(l) l.Location).ToArray()
        Dim stones As Integer(,) = Board({New Point(1, 1), New Point(4, 4), New Point(10, 10), New Point(19, 19)},
                                         {New Point(16, 4), New Point(4, 16), New Point(11, 10)})
        LockOver(stones)
        AssertRead(stones)
        ' The expected spacing is the grid width minus one, split over 18 gaps. For example, a
        ' width of 361 gives 20.
        Assert.Equal(CSng((F.PictureBox5.Width - 1) / 18), F.bDx)
        Assert.False(F.PictureBox5.Visible)
        Assert.True(F.PictureBox2.Visible)

        F.CheckBox1.CheckState = CheckState.Unchecked
        Pump()
        Assert.Equal(0, F.frm1fixflg)
        Assert.True(F.PictureBox5.Visible)
        ' After unlocking, the labels must be back exactly where they were before locking.
        Assert.Equal(before, labels.Select(Function(l) l.Location).ToArray())
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheDrawingAndReadsTheBoardAgain()
        Start()
        ' The gestures after Button2 and Button3 leave GoBanKento and Wcount at 1, so Button6 has
        ' state to clear.
        LockOver(Board({New Point(3, 3)}, {New Point(5, 5)}))
        F.Button2.PerformClick()
        Gesture(MouseButtons.Left, Spot(7, 7))
        F.Button3.PerformClick()
        Gesture(MouseButtons.Left, Spot(7, 8))
        Assert.Equal(1, F.GoBanKento(7, 7))
        Assert.Equal(1, F.Wcount)

        Dim stones As Integer(,) = Board({New Point(9, 2)}, {New Point(2, 9), New Point(18, 18)})
        Dim picture As Form = ShowBoard(stones)
        F.Button6.PerformClick()
        ' The new picture stays up until Button6 has run, so the form reads these stones and not
        ' the ones from the first lock.
        picture.Close()
        Pump()
        AssertRead(stones)
        Assert.True(Blank())
        For i As Integer = 1 To 19
            For j As Integer = 1 To 19
                Assert.Equal(0, F.GoBanKento(i, j))
                Assert.Equal(0, F.GoBanKeisei(i, j))
            Next
        Next
        Assert.Equal(0, F.Bcount)
        Assert.Equal(0, F.Wcount)
    End Sub
End Class
