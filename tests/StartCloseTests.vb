''' <summary>
''' Checks the six lines of bankiroku.txt: left, top, width, height, a flag and a mode word, written
''' in Shift-JIS. Without the file the form opens unlocked with BanFlag 0. With the file, Start
''' takes back the bounds and BanFlag but still opens unlocked.
''' </summary>
Public Class StartCloseTests
    Inherits FormTest

    Private Shared ReadOnly SJis As Text.Encoding = Text.Encoding.GetEncoding("Shift-JIS")

    <Fact>
    Public Sub StartOpensUnlockedOrTakesTheSavedPlaceSizeAndMode()
        Start()
        Assert.Equal(0, F.frm1fixflg)
        Assert.Equal(0, F.BanFlag)
        Assert.True(F.PictureBox5.Visible)
        Assert.False(F.PictureBox2.Visible)
        ' The first form is disposed before the second Start, which reads the file in the same
        ' folder.
        F.Dispose()

        IO.File.WriteAllLines("bankiroku.txt", {"40", "50", "400", "350", "1", "mark"}, SJis)
        Start()
        Assert.Equal(New Rectangle(40, 50, 400, 350), F.Bounds)
        Assert.Equal(1, F.BanFlag)
        Assert.Equal(0, F.frm1fixflg)
        Assert.True(F.PictureBox5.Visible)
        Lock()
        Assert.Equal(1, F.frm1fixflg)
        Assert.Equal("黒", F.RadioButton1.Text)
    End Sub

    <Fact>
    Public Sub CloseSavesTheSixLinesThatTheNextStartTakesBack()
        Start()
        F.Bounds = New Rectangle(60, 70, 380, 340)
        Lock()
        ' Pressing Button3 before closing makes "count" the mode word saved as the sixth line.
        F.Button3.PerformClick()
        ' These bounds, taken just before Button4 closes the form, are the ones expected in the
        ' file and at the next Start.
        Dim b As Rectangle = F.Bounds
        F.Button4.PerformClick()
        Pump()
        Assert.True(F.IsDisposed)

        Assert.Equal({b.Left.ToString(), b.Top.ToString(), b.Width.ToString(), b.Height.ToString(), "1", "count"},
                     IO.File.ReadAllLines("bankiroku.txt", SJis))
        Start()
        Assert.Equal(b, F.Bounds)
        Assert.Equal(1, F.BanFlag)
    End Sub
End Class
