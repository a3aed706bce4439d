Imports System.Reflection

Public Class WindowTests
    Inherits FormTest

    Private Sub Drag(c As Control)
        Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
        Raise(c, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 110, 105, 0))
    End Sub

    <Fact>
    Public Sub ADragMovesTheFormOnlyWhileUnlocked()
        Start()
        For Each c As Control In {F, F.PictureBox5}
            Dim at As Point = F.Location
            Drag(c)
            Assert.Equal(at + New Size(10, 5), F.Location)
        Next
        Lock()
        Dim locked As Point = F.Location
        Drag(F)
        Assert.Equal(locked, F.Location)
    End Sub

    ''' <summary>What WndProc answers to Windows' non-client hit test at client point (x, y).</summary>
    Private Function HitTest(x As Integer, y As Integer) As Integer
        Dim p As Point = F.PointToScreen(New Point(x, y))
        Dim args As Object() = {Message.Create(F.Handle, &H84, IntPtr.Zero, New IntPtr(p.Y * 65536 + p.X))}
        GetType(Form1).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(F, args)
        Return CType(args(0), Message).Result.ToInt32()
    End Function

    <Fact>
    Public Sub TheEdgesResizeOnlyWhileUnlocked()
        Start()
        Dim w As Integer = F.ClientSize.Width, h As Integer = F.ClientSize.Height
        Dim points As Point() = {New Point(2, 2), New Point(w - 3, h - 3), New Point(2, h \ 2), New Point(w \ 2, 2)}
        Assert.Equal({13, 17, 10, 12}, points.Select(Function(p) HitTest(p.X, p.Y)))
        Lock()
        For Each p As Point In points
            Assert.InRange(HitTest(p.X, p.Y), -2, 9)
        Next
    End Sub

    <Fact>
    Public Sub MinimizeButtonMinimizes()
        Start()
        F.Button5.PerformClick()
        Pump()
        ' With no window manager X leaves the window as it is, and Mono's WindowState reads X back:
        ' the state that the form set is in Mono's own field.
        Assert.Equal(FormWindowState.Minimized, GetType(Form).GetField("window_state", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F))
    End Sub

    <Fact>
    Public Sub HelpShowsTheUsage()
        Start()
        Dim body As String = ""
        ' The timer runs inside the message box's loop: it reads the box's text from Mono's message box
        ' form and closes it.
        Dim closer As New Timer With {.Interval = 500}
        AddHandler closer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(o) o IsNot F).ToList()
                    For Each fi As FieldInfo In box.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                        If fi.FieldType Is GetType(String) Then body &= CStr(fi.GetValue(box)) & vbLf
                    Next
                    box.Close()
                Next
            End Sub
        closer.Start()
        F.Button7.PerformClick()
        closer.Stop()
        Assert.Contains("［●○］ボタン", body)
    End Sub
End Class
