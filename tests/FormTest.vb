Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared by the job tests: each test runs the real Form1 in an empty folder of its own as the
''' current directory, since Form1 reads and writes bankiroku.txt there.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Private ReadOnly oldDir As String = Environment.CurrentDirectory
    Private ReadOnly Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Protected F As Form1

    Protected Sub New()
        IO.Directory.CreateDirectory(Dir)
        Environment.CurrentDirectory = Dir
    End Sub

    Protected Sub Start()
        F = New Form1()
        F.Show()
        Pump()
    End Sub

    Protected Shared Sub Pump()
        For k As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    Protected Sub Lock()
        F.CheckBox1.CheckState = CheckState.Checked
        Pump()
    End Sub

    ''' <summary>
    ''' Shows a board picture above the grid area, as a user shows a board on screen under the grid:
    ''' wood with a stone at each (i, j) of stones (1 black, −1 white). Close it once the form has read it.
    ''' </summary>
    Protected Function ShowBoard(stones As Integer(,)) As Form
        Dim g As PictureBox = F.PictureBox5
        Dim dx As Single = (g.Width - 1) / 18, dy As Single = (g.Height - 1) / 18
        Dim pic As New Bitmap(g.Width + 40, g.Height + 40)
        Using gr As Graphics = Graphics.FromImage(pic)
            gr.Clear(Color.FromArgb(220, 180, 100))
            For i As Integer = 1 To 19
                For j As Integer = 1 To 19
                    If stones(i, j) <> 0 Then
                        gr.FillEllipse(If(stones(i, j) > 0, Brushes.Black, Brushes.White), 20 + (i - 1.5F) * dx, 20 + (j - 1.5F) * dy, dx, dy)
                    End If
                Next
            Next
        End Using
        Dim board As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
            .ShowInTaskbar = False, .BackgroundImage = pic, .Bounds = New Rectangle(F.PointToScreen(g.Location) - New Size(20, 20), pic.Size)}
        board.Show()
        Pump()
        Return board
    End Function

    ''' <summary>A board for ShowBoard: 1 at the black points, −1 at the white ones.</summary>
    Protected Shared Function Board(black As Point(), white As Point()) As Integer(,)
        Dim s(20, 20) As Integer
        For Each p As Point In black
            s(p.X, p.Y) = 1
        Next
        For Each p As Point In white
            s(p.X, p.Y) = -1
        Next
        Return s
    End Function

    ''' <summary>Locks the form with the board picture of stones above the grid.</summary>
    Protected Sub LockOver(stones As Integer(,))
        Dim board As Form = ShowBoard(stones)
        Lock()
        board.Close()
        Pump()
    End Sub

    ''' <summary>Raises one of a control's protected On... event methods, so the form's own Handles wiring runs.</summary>
    Protected Shared Sub Raise(c As Control, name As String, e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    ''' <summary>Where the form puts intersection (i, j) on PictureBox2, once locked.</summary>
    Protected Function Spot(i As Integer, j As Integer) As Point
        Return New Point(CInt(F.PictureBox5.Left + (i - 1) * F.bDx), CInt(F.PictureBox5.Top + (j - 1) * F.bDy))
    End Function

    ''' <summary>A press at the first point, moves through the others and a release at the last, on PictureBox2.</summary>
    Protected Sub Gesture(button As MouseButtons, ParamArray points As Point())
        Dim pb As PictureBox = F.PictureBox2
        Raise(pb, "OnMouseDown", New MouseEventArgs(button, 1, points(0).X, points(0).Y, 0))
        For Each p As Point In points.Skip(1)
            Raise(pb, "OnMouseMove", New MouseEventArgs(button, 0, p.X, p.Y, 0))
        Next
        Dim up As New MouseEventArgs(button, 1, points.Last().X, points.Last().Y, 0)
        Raise(pb, "OnClick", up)
        Raise(pb, "OnMouseClick", up)
        Raise(pb, "OnMouseUp", up)
    End Sub

    ''' <summary>How many pixels of colour c PictureBox2 shows within half a cell of intersection (i, j).</summary>
    Protected Function Count(i As Integer, j As Integer, c As Color) As Integer
        Dim drawing As Bitmap = F.PictureBox2.Image, p As Point = Spot(i, j), n As Integer = 0
        Dim rx As Integer = CInt(F.bDx / 2) - 1, ry As Integer = CInt(F.bDy / 2) - 1
        For x As Integer = p.X - rx To p.X + rx
            For y As Integer = p.Y - ry To p.Y + ry
                If drawing.GetPixel(x, y).ToArgb() = c.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>Whether PictureBox2 shows nothing but Blue, the see-through colour.</summary>
    Protected Function Blank() As Boolean
        Dim drawing As Bitmap = F.PictureBox2.Image
        For x As Integer = 0 To drawing.Width - 1
            For y As Integer = 0 To drawing.Height - 1
                If drawing.GetPixel(x, y).ToArgb() <> Color.Blue.ToArgb() Then Return False
            Next
        Next
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Environment.CurrentDirectory = oldDir
        IO.Directory.Delete(Dir, True)
    End Sub
End Class
