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
