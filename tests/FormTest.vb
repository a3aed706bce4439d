Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared by the job tests: each test runs the real Form1 in an empty folder of its own as the
''' current directory, since Form1 reads and writes bankiroku.txt there.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Private ReadOnly oldDir As String = Environment.CurrentDirectory
    Protected ReadOnly Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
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

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Environment.CurrentDirectory = oldDir
        IO.Directory.Delete(Dir, True)
    End Sub
End Class
