''' <summary>
''' Overlays a see-through 19×19 grid on a Go board shown elsewhere on screen, reads the stones from
''' a screen capture, and lets the user draw over that board. While the window is unfixed it can be
''' dragged and resized from its edges. Ticking CheckBox1 fixes it: the grid spacing is derived from
''' PictureBox5, PictureBox2 gets a fresh bitmap, and banmenget samples the screen into GoBanStone.
''' After that, the mouse handlers act on ModeSelect: free drawing, numbered stones with a ladder
''' extension, or territory marking counted by CounterRefresh. Window bounds and mode are saved to
''' bankiroku.txt on closing and read back on loading.
''' </summary>
Public Class Form1

    Public sPos As System.Windows.Forms.MouseEventArgs
    Public ePos As System.Windows.Forms.MouseEventArgs

    Public bDx As Single
    Public bDy As Single

    ''' <summary>
    ''' Set to 1 when bankiroku.txt exists at load time and to 0 otherwise.
    ''' </summary>
    Public BanFlag As Integer
    ''' <summary>
    ''' Stones read from the screen, indexed 1 to 19 on each axis: 1 black, -1 white, 0 empty or
    ''' unrecognised. Pic2reset puts 9 on the ring at index 0 and 20, so a lookup one step off the
    ''' board reads as occupied.
    ''' </summary>
    Public GoBanStone(20, 20) As Integer
    ''' <summary>
    ''' Move numbers of the stones placed in mark mode, 0 where none is placed; the ladder walk
    ''' stops on any nonzero entry.
    ''' </summary>
    Public GoBanKento(20, 20) As Integer
    ''' <summary>
    ''' Territory marks in count mode: 1 black territory, 2 dead white stone, -1 white territory, -2
    ''' dead black stone, 0 unmarked.
    ''' </summary>
    Public GoBanKeisei(20, 20) As Integer

    ''' <summary>
    ''' Intersection under the pointer, 1-based; the starting value of -1 lies outside 1 to 19, so
    ''' count mode and the ladder refuse to act before a point has been picked.
    ''' </summary>
    Public BBX As Integer = -1
    Public BBY As Integer = -1
    ''' <summary>
    ''' Point that received the last move number; mark mode ignores a left click on it, and 0 clears
    ''' it.
    ''' </summary>
    Public BBXk As Integer
    Public BBYk As Integer
    Public Bcount As Integer
    Public Wcount As Integer

    Public msgNo As Integer

    ''' <summary>
    ''' 1 while the board is fixed, which turns off window dragging and edge resizing.
    ''' </summary>
    Public frm1fixflg As Integer = 0

    ''' <summary>
    ''' Ladder input state: sichoCount is 1 after the first arrow key and, during the walk, picks
    ''' which of the two directions the next step uses.
    ''' </summary>
    Public sichoFlag As Boolean = False
    Public sichoCount As Integer = 0
    Public sichoMuki1 As Integer = 0
    Public sichoMuki2 As Integer = 0

#Region "最小化・移動バグ対策"

    Private Const WM_NCHITTEST As Integer = &H84   'マウス動作に対するメッセージ

    'マウスポインタの位置の上にあるウィンドウのあたり判定を調べるWindows APIの戻り値
    Private Const HTERROR As Integer = (-2)
    Private Const HTTRANSPARENT As Integer = (-1)
    Private Const HTNOWHERE As Integer = 0
    Private Const HTCLIENT As Integer = 1
    Private Const HTCAPTION As Integer = 2
    Private Const HTSYSMENU As Integer = 3
    Private Const HTGROWBOX As Integer = 4
    Private Const HTSIZE As Integer = HTGROWBOX
    Private Const HTMENU As Integer = 5
    Private Const HTHSCROLL As Integer = 6
    Private Const HTVSCROLL As Integer = 7
    Private Const HTMINBUTTON As Integer = 8
    Private Const HTMAXBUTTON As Integer = 9
    Private Const HTLEFT As Integer = 10
    Private Const HTRIGHT As Integer = 11
    Private Const HTTOP As Integer = 12
    Private Const HTTOPLEFT As Integer = 13
    Private Const HTTOPRIGHT As Integer = 14
    Private Const HTBOTTOM As Integer = 15
    Private Const HTBOTTOMLEFT As Integer = 16
    Private Const HTBOTTOMRIGHT As Integer = 17
    Private Const HTBORDER As Integer = 18
    Private Const HTREDUCE As Integer = HTMINBUTTON
    Private Const HTZOOM As Integer = HTMAXBUTTON
    Private Const HTSIZEFIRST As Integer = HTLEFT
    Private Const HTSIZELAST As Integer = HTBOTTOMRIGHT

    ''' <summary>
    ''' Answers hit-testing itself so the borderless window can be resized from a band along each
    ''' client edge; every other message, and any point outside those bands, goes to the base
    ''' procedure.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Select Case m.Msg
            Case WM_NCHITTEST
                Dim p As Point
                Dim cHTSIZE As Integer

                ' LParam carries the pointer's screen position, with x in the low 16 bits and y in
                ' the high 16 bits, both signed.
                p = Me.PointToClient(New Point(m.LParam.ToInt32()))

                ' When fixed, the band width is 0, so no test below can succeed and the window
                ' cannot be resized. Otherwise the value 18 (that of HTBORDER) serves as the band
                ' width in pixels.
                If frm1fixflg = 1 Then
                    cHTSIZE = 0
                Else
                    cHTSIZE = HTBORDER
                    ' The cyan indicator is kept beside the checkbox on every hit test while
                    ' unfixed.
                    PictureBox3.Top = CheckBox1.Top
                    PictureBox3.Left = CheckBox1.Left - 20
                End If

                ' Only points inside the client rectangle are classified; points outside fall
                ' through to the base procedure.
                If p.X <= Me.ClientRectangle.Right Then
                    If p.X >= Me.ClientRectangle.Left Then
                        If p.Y >= Me.ClientRectangle.Top Then
                            If p.Y <= Me.ClientRectangle.Bottom Then
                                ' Example with a 400×300 client and band 18: a point at (5, 10) is
                                ' left of 18 and above 18, so it gives HTTOPLEFT; at (5, 150) it
                                ' gives HTLEFT.
                                If p.X < Me.ClientRectangle.Left + cHTSIZE Then
                                    If p.Y < Me.ClientRectangle.Top + cHTSIZE Then
                                        m.Result = New System.IntPtr(HTTOPLEFT)
                                        Exit Sub
                                    End If

                                    If p.Y > Me.ClientRectangle.Bottom - cHTSIZE Then
                                        m.Result = New System.IntPtr(HTBOTTOMLEFT)
                                        Exit Sub
                                    End If

                                    m.Result = New System.IntPtr(HTLEFT)
                                    Exit Sub
                                End If

                                ' The right band is checked only after the left band, so on a
                                ' window narrower than two bands the left edge wins.
                                If p.X > Me.ClientRectangle.Right - cHTSIZE Then
                                    If p.Y < Me.ClientRectangle.Top + cHTSIZE Then
                                        m.Result = New System.IntPtr(HTTOPRIGHT)
                                        Exit Sub
                                    End If

                                    If p.Y > Me.ClientRectangle.Bottom - cHTSIZE Then
                                        m.Result = New System.IntPtr(HTBOTTOMRIGHT)
                                        Exit Sub
                                    End If

                                    m.Result = New System.IntPtr(HTRIGHT)
                                    Exit Sub
                                End If

                                ' Top and bottom edges are tested last, so corners have already
                                ' been taken by the left and right blocks.
                                If p.Y < Me.ClientRectangle.Top + cHTSIZE Then
                                    m.Result = New System.IntPtr(HTTOP)
                                    Exit Sub
                                End If

                                If p.Y > Me.ClientRectangle.Bottom - cHTSIZE Then
                                    m.Result = New System.IntPtr(HTBOTTOM)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If

        End Select

        ' Hit tests that reached here without a resize answer are handled normally, which keeps
        ' the rest of the client clickable.
        MyBase.WndProc(m)

    End Sub
#End Region

    ''' <summary>
    ''' Restores window bounds and mode from bankiroku.txt when it exists, else starts in free mode;
    ''' in both cases the window starts unfixed with the grid image PictureBox5 shown.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' コントロールのデザイン時プロパティ設定
        RadioButton1.Visible = False
        RadioButton2.Visible = False
        RadioButton1.Checked = True
        Label5.Visible = False
        Label6.Visible = False

        If System.IO.File.Exists("bankiroku.txt") Then

            Dim reader As New System.IO.StreamReader("bankiroku.txt", System.Text.Encoding.GetEncoding("Shift-JIS"))

            ' The file holds one value per line in the order Form1_Closing writes them: left, top,
            ' width, height, fixed flag, mode. Val turns a blank or missing line into 0.
            Me.Left = Val(reader.ReadLine)
            Me.Top = Val(reader.ReadLine)
            Me.Width = Val(reader.ReadLine)
            Me.Height = Val(reader.ReadLine)
            frm1fixflg = Val(reader.ReadLine)
            ModeSelect = reader.ReadLine

            BanFlag = 1

            Call reader.Close()

            ' The fixed flag read from the file is overwritten here, so the user always fixes the
            ' board again after start-up.
            PictureBox2.Visible = False
            frm1fixflg = 0
            PictureBox5.Visible = True
            CheckBox1.Checked = False

        Else
            BanFlag = 0
            PictureBox2.Visible = False
            PictureBox5.Visible = True
            frm1fixflg = 0
            ModeSelect = "free"
        End If

        ' PictureBox3 is a small marker beside the active control: cyan when idle, red while a
        ' ladder direction is pending.
        PictureBox3.BackColor = Color.Cyan
        PictureBox3.Top = CheckBox1.Top
        PictureBox3.Left = CheckBox1.Left - 20

    End Sub

#Region "ウィンドウを本体として移動可能にする"
    ''' <summary>
    ''' Press point in the coordinates of the control pressed; dragging keeps that point under the
    ''' pointer.
    ''' </summary>
    Private mousePoint As Point

    ''' <summary>
    ''' Shared by the form and PictureBox5, so the window can be dragged from either while unfixed.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, PictureBox5.MouseDown

        If frm1fixflg = 1 Then
            Exit Sub
        End If

        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            mousePoint = New Point(e.X, e.Y)
        End If

    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, PictureBox5.MouseMove

        If frm1fixflg = 1 Then
            Exit Sub
        End If

        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            ' Adding the offset from the press point moves the window by the pointer's travel; the
            ' press point stays fixed because the control moves with the window.
            Me.Left += e.X - mousePoint.X
            Me.Top += e.Y - mousePoint.Y
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Releases the drawing surface before closing; the settings are then written by Form1_Closing.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' 閉じるボタン

        If PictureBox2.Image IsNot Nothing Then Pic2g.Dispose()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Fixes or releases the board. Fixing reads the geometry and stones, then enters the saved
    ''' mode; releasing restores the grid view and the drag and resize behaviour.
    ''' </summary>
    Private Sub CheckBox1_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckStateChanged

        Dim labelsize As Size
        labelsize = New Size
        ' 描画エリア固定
        If CheckBox1.Checked = True Then

            Me.Cursor = Cursors.Cross

            frm1fixflg = 1


            RadioButton1.Visible = True
            RadioButton2.Visible = True

            RadioButton1.Text = "■"
            RadioButton1.ForeColor = Color.OrangeRed
            RadioButton1.Left = Button1.Left
            RadioButton1.Top = Button1.Top + Button1.Height + 1

            RadioButton2.Text = "■"
            RadioButton2.ForeColor = Color.LimeGreen
            RadioButton2.Left = RadioButton1.Left
            RadioButton2.Top = RadioButton1.Top + RadioButton1.Height + 1

            ' The corner markers shrink from 30 to 10 pixels, and the ones on the right or bottom
            ' move by 20 so their outer edge stays put; the release branch reverses this.
            labelsize.Width = 10
            labelsize.Height = 10
            Label1.Size = labelsize
            Label2.Size = labelsize
            Label2.Top = Label2.Top + 20
            Label2.Left = Label2.Left + 20
            Label3.Size = labelsize
            Label3.Top = Label3.Top + 20
            Label4.Size = labelsize
            Label4.Left = Label4.Left + 20

            ' Label6 spans the full width and Label5 shows black's share over it; CounterRefresh
            ' resizes Label5 later.
            Label5.Width = Me.Width / 2
            Label6.Width = Me.Width

            PictureBox5.Visible = False
            PictureBox2.Visible = False

            ' Nineteen lines have 18 gaps, so the grid picture gives the spacing; for a
            ' 361-pixel-wide picture bDx = 360 / 18 = 20.
            bDx = (PictureBox5.Width - 1) / 18
            bDy = (PictureBox5.Height - 1) / 18

            ' Clears the overlay and board arrays before the screen is read, so earlier marks and
            ' numbers are dropped.
            Call Pic2reset()

            PictureBox2.Visible = True

            ' The board is read first, as the count mode marks the stones read.
            Call banmenget()

            ' Each mode handler sets CheckBox1.Checked to True again; because it is already True,
            ' the event is not raised again and this handler does not recurse.
            If ModeSelect = "free" Then
                Button1_Click(sender, e)
                PictureBox3.Top = Button1.Top
                PictureBox3.Left = Button1.Left - PictureBox3.Width - 1
            ElseIf ModeSelect = "mark" Then
                PictureBox3.Top = Button2.Top
                PictureBox3.Left = Button2.Left - PictureBox3.Width - 1
                Button2_Click(sender, e)
            ElseIf ModeSelect = "count" Then
                PictureBox3.Top = Button3.Top
                PictureBox3.Left = Button3.Left - PictureBox3.Width - 1
                Label5.Visible = True
                Label6.Visible = True
                Button3_Click(sender, e)
            End If

            PictureBox2.Focus()

            Exit Sub
        End If

        ' Releasing: dragging and edge resizing become active again and the overlay bitmap is
        ' hidden but kept.
        frm1fixflg = 0

        labelsize.Width = 30
        labelsize.Height = 30
        Label1.Size = labelsize
        Label2.Size = labelsize
        Label2.Top = Label2.Top - 20
        Label2.Left = Label2.Left - 20
        Label3.Size = labelsize
        Label3.Top = Label3.Top - 20
        Label4.Size = labelsize
        Label4.Left = Label4.Left - 20

        PictureBox5.Visible = True
        PictureBox2.Visible = False
        PictureBox3.Top = CheckBox1.Top
        PictureBox3.Left = CheckBox1.Left - 20

        Me.Cursor = Cursors.SizeAll

        Label5.Width = Me.Width / 2
        Label6.Width = Me.Width

        Label5.Visible = False
        Label6.Visible = False

    End Sub


    ''' <summary>
    ''' Last pointer position on PictureBox2; the handlers below use it as the start of the next
    ''' segment or as the point to snap to the grid.
    ''' </summary>
    Dim FreeX As Integer
    Dim FreeY As Integer
    Private Sub PictureBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown

        FreeX = e.X
        FreeY = e.Y

    End Sub

    ''' <summary>
    ''' Outside mark mode the release is replayed as a final move, so the last segment or mark is
    ''' drawn; in count mode the totals pop up for three seconds.
    ''' </summary>
    Private Sub PictureBox2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseUp

        If Not ModeSelect = "mark" Then
            PictureBox2_MouseMove(sender, e)

            If ModeSelect = "count" Then
                ToolTip1.Show(Bcount & ":" & Wcount, Me, Label6.Left + Label5.Width - 20, Label6.Top - 20, 3000)
            End If
        End If

    End Sub


    ''' <summary>
    ''' One of "free", "mark" or "count"; it is saved on closing and picks the behaviour of the
    ''' PictureBox2 mouse handlers.
    ''' </summary>
    Dim ModeSelect As String
    ''' <summary>
    ''' Drawing surface on PictureBox2's bitmap, recreated by Pic2reset; everything painted on the
    ''' overlay goes through it.
    ''' </summary>
    Dim Pic2g As Graphics
    ''' <summary>
    ''' Acts only while the left or right button is held. The intersection is computed from the
    ''' previous position FreeX/FreeY, not from the current one.
    ''' </summary>
    Private Sub PictureBox2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove

        If Not ModeSelect = "mark" Then
            If (e.Button = System.Windows.Forms.MouseButtons.Left) Or (e.Button = System.Windows.Forms.MouseButtons.Right) Then

                BBX = Fix((FreeX - PictureBox5.Left + bDx / 2) / bDx) + 1
                BBY = Fix((FreeY - PictureBox5.Top + bDy / 2) / bDy) + 1

                If ModeSelect = "free" Then

                    Dim myPen1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
                    ' Blue is the colour Pic2reset fills with, so a right drag paints the
                    ' background back and works as an eraser.
                    If e.Button = System.Windows.Forms.MouseButtons.Right Then
                        myPen1.Color = System.Drawing.Color.Blue
                    End If
                    If (e.Button = System.Windows.Forms.MouseButtons.Left) And RadioButton1.Checked Then
                        myPen1.Color = System.Drawing.Color.OrangeRed
                    End If
                    If (e.Button = System.Windows.Forms.MouseButtons.Left) And RadioButton2.Checked Then
                        myPen1.Color = System.Drawing.Color.LimeGreen
                    End If

                    ' The line is about a quarter of a grid cell wide and the end dot about an
                    ' eighth; with a 361-pixel height, 361 / 18 / 4 gives 5 and /8 gives 2.
                    myPen1.Width = Int(PictureBox5.Height / 18 / 4)
                    Pic2g.DrawLine(myPen1, FreeX, FreeY, e.X, e.Y)
                    myPen1.Width = Int(PictureBox5.Height / 18 / 8)
                    Pic2g.DrawEllipse(myPen1, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)

                    PictureBox2.Refresh()
                    myPen1.Dispose()

                    ' The current point becomes the start of the next segment, which joins
                    ' successive moves into one stroke.
                    FreeX = e.X
                    FreeY = e.Y

                ElseIf ModeSelect = "count" Then

                    ' Off-board positions only move the anchor, so a drag can leave and re-enter
                    ' the grid.
                    If BBX < 1 Or BBX > 19 Or BBY < 1 Or BBY > 19 Then
                        FreeX = e.X
                        FreeY = e.Y
                        Exit Sub
                    End If

                    ' The marker is drawn centred on the intersection, not at the pointer.
                    FreeX = PictureBox5.Left + (BBX - 1) * bDx
                    FreeY = PictureBox5.Top + (BBY - 1) * bDy

                    Dim myPen1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)

                    myPen1.Width = bDy / 4

                    ' The right button removes any mark by painting its square in the background
                    ' colour and zeroing the cell.
                    If e.Button = System.Windows.Forms.MouseButtons.Right AndAlso GoBanKeisei(BBX, BBY) Then
                        myPen1.Color = System.Drawing.Color.Blue
                        Pic2g.DrawRectangle(myPen1, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                        GoBanKeisei(BBX, BBY) = 0
                    End If
                    ' Black marking: an empty point becomes black territory (1). A white stone not
                    ' yet marked becomes a dead stone worth 2. An empty point is re-marked even if
                    ' it already holds a white mark.
                    If RadioButton1.Checked And (e.Button = System.Windows.Forms.MouseButtons.Left) Then
                        If GoBanStone(BBX, BBY) = 0 Then
                            myPen1.Color = System.Drawing.Color.OrangeRed
                            Pic2g.DrawRectangle(myPen1, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                            GoBanKeisei(BBX, BBY) = 1
                        End If
                        If GoBanStone(BBX, BBY) = -1 And GoBanKeisei(BBX, BBY) = 0 Then
                            myPen1.Color = System.Drawing.Color.OrangeRed
                            Pic2g.DrawRectangle(myPen1, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                            GoBanKeisei(BBX, BBY) = 2
                        End If
                    End If
                    ' White marking mirrors the black case: an empty point gives -1, and an
                    ' unmarked black stone gives -2.
                    If RadioButton2.Checked And (e.Button = System.Windows.Forms.MouseButtons.Left) Then
                        If GoBanStone(BBX, BBY) = 0 Then
                            myPen1.Color = System.Drawing.Color.LimeGreen
                            Pic2g.DrawRectangle(myPen1, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                            GoBanKeisei(BBX, BBY) = -1
                        End If
                        If GoBanStone(BBX, BBY) = 1 And GoBanKeisei(BBX, BBY) = 0 Then
                            myPen1.Color = System.Drawing.Color.LimeGreen
                            Pic2g.DrawRectangle(myPen1, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                            GoBanKeisei(BBX, BBY) = -2
                        End If
                    End If

                    ' Totals are recomputed from the whole array after every change, so each mark
                    ' is counted only once however often the drag passes over it.
                    Call CounterRefresh()

                    BBXk = BBX
                    BBYk = BBY

                    PictureBox2.Refresh()
                    myPen1.Dispose()

                    FreeX = e.X
                    FreeY = e.Y

                Else

                    FreeX = e.X
                    FreeY = e.Y

                End If

                BBXk = BBX
                BBYk = BBY

            End If
        End If

    End Sub

    ' 軌跡の削除(碁盤石を置くときに消しゴム)用
    Private Sub PictureBox2_Click(sender As Object, e As MouseEventArgs) Handles PictureBox2.Click

        ' A right click in count mode clears the mark at the last picked intersection, the same as
        ' a right drag over it.
        If ModeSelect = "count" And
            e.Button = System.Windows.Forms.MouseButtons.Right Then

            If BBX < 1 Or BBX > 19 Or BBY < 1 Or BBY > 19 Then
                Exit Sub
            End If

            FreeX = PictureBox5.Left + (BBX - 1) * bDx
            FreeY = PictureBox5.Top + (BBY - 1) * bDy

            Dim myPen1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)

            myPen1.Width = bDy / 4
            myPen1.Color = System.Drawing.Color.Blue

            ' The cell value is used as a condition, so any nonzero mark of either colour is
            ' erased.
            If GoBanKeisei(BBX, BBY) Then
                Pic2g.DrawRectangle(myPen1, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                GoBanKeisei(BBX, BBY) = 0
            End If

            Call CounterRefresh()

            BBXk = BBX
            BBYk = BBY

            PictureBox2.Refresh()
            myPen1.Dispose()

            FreeX = e.X
            FreeY = e.Y

        End If

    End Sub


    ''' <summary>
    ''' Writes the six settings lines that Form1_Load reads back, in the same order.
    ''' </summary>
    Private Sub Form1_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If PictureBox2.Image IsNot Nothing Then Pic2g.Dispose()

        ' Restoring a minimized window first means the saved position and size are those of the
        ' normal window.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If

        Dim writer As New System.IO.StreamWriter("bankiroku.txt", False, System.Text.Encoding.GetEncoding("shift_jis"))
        writer.WriteLine(Me.Left.ToString)
        writer.WriteLine(Me.Top.ToString)
        writer.WriteLine(Me.Width.ToString)
        writer.WriteLine(Me.Height.ToString)

        ' The saved fixed flag follows the checkbox, though loading always starts unfixed.
        If CheckBox1.Checked = True Then
            writer.WriteLine(1)
        Else
            writer.WriteLine(0)
        End If
        writer.WriteLine(ModeSelect)

        Call writer.Close()
    End Sub


    ''' <summary>
    ''' Replaces the overlay bitmap with a blue one the size of the form and clears the three board
    ''' arrays and move numbering; the old image and graphics are released first.
    ''' </summary>
    Private Sub Pic2reset()
        If PictureBox2.Image IsNot Nothing Then
            Pic2g.Dispose()
            PictureBox2.Image.Dispose()
        End If
        PictureBox2.Image = New Bitmap(Me.Width, Me.Height)
        PictureBox2.Top = 0
        PictureBox2.Left = 0
        PictureBox2.Width = Me.Width
        PictureBox2.Height = Me.Height
        Pic2g = Graphics.FromImage(PictureBox2.Image)
        ' 塗色のブランシ作成
        Pic2g.FillRectangle(Brushes.Blue, 0, 0, Me.Width, Me.Height)

        ' Numbering restarts at 1 and no point counts as numbered last.
        Count_Kento = 0
        BBXk = 0
        For i As Integer = 0 To 20
            For j As Integer = 0 To 20
                GoBanKeisei(i, j) = 0
                GoBanStone(i, j) = 0
                GoBanKento(i, j) = 0
                If (i = 0) Or (i = 20) Or (j = 0) Or (j = 20) Then
                    GoBanKeisei(i, j) = 9
                    GoBanStone(i, j) = 9
                    GoBanKento(i, j) = 9
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' The two unit steps of a ladder: the first key gives dX1/dY1, the second gives dX2/dY2, with
    ''' y growing downward.
    ''' </summary>
    Public Structure sichoStart
        Dim dX1 As Integer        '開始方向1 X値
        Dim dY1 As Integer        '開始方向1 Y値
        Dim dX2 As Integer        '開始方向2 X値
        Dim dY2 As Integer        '開始方向2 Y値
    End Structure


    ''' <summary>
    ''' Minimizes and returns focus to PictureBox2 so key handling keeps working.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' 最小化ボタン

        Me.WindowState = FormWindowState.Minimized

        PictureBox2.Focus()

    End Sub

    ''' <summary>
    ''' Free-draw mode. Setting the checkbox also fixes the board if it was unfixed, which goes
    ''' through CheckStateChanged first.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' フリーハンドラジオボタン

        PictureBox3.Top = Button1.Top
        PictureBox3.Left = Button1.Left - PictureBox3.Width - 1

        ModeSelect = "free"
        ' When the board is not yet fixed, this line runs the fixing code, which calls back into
        ' this handler; the nested call sees the box already checked and just repeats the setup.
        CheckBox1.Checked = True

        RadioButton1.Text = "■"
        RadioButton1.ForeColor = Color.OrangeRed
        RadioButton1.Left = Button1.Left
        RadioButton1.Top = Button1.Top + Button1.Height + 1

        RadioButton2.Text = "■"
        RadioButton2.ForeColor = Color.LimeGreen
        RadioButton2.Left = RadioButton1.Left
        RadioButton2.Top = RadioButton1.Top + RadioButton1.Height + 1

        PictureBox2.Focus()

    End Sub


    ''' <summary>
    ''' Mark mode: the two choices become black and white stones placed in turn.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' マークを付けるラジオボタン

        PictureBox3.Top = Button2.Top
        PictureBox3.Left = Button2.Left - PictureBox3.Width - 1

        ModeSelect = "mark"
        CheckBox1.Checked = True
        ' No stone is numbered in this mode yet, so its first click is never refused.
        BBXk = 0

        RadioButton1.Text = "黒"
        RadioButton1.ForeColor = Color.Black
        RadioButton1.Left = Button2.Left
        RadioButton1.Top = Button2.Top + Button2.Height + 1

        RadioButton2.Text = "白"
        RadioButton2.ForeColor = Color.Black
        RadioButton2.Left = RadioButton1.Left
        RadioButton2.Top = RadioButton1.Top + RadioButton1.Height + 1

        PictureBox2.Focus()

    End Sub


    ''' <summary>
    ''' Count mode: after the same setup as the other modes, every stone read from the screen gets a
    ''' small square in its colour so the user can check what was recognised.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' 計算ラジオボタン

        PictureBox3.Top = Button3.Top
        PictureBox3.Left = Button3.Left - PictureBox3.Width - 1

        ModeSelect = "count"
        CheckBox1.Checked = True

        RadioButton1.Text = "黒"
        RadioButton1.ForeColor = Color.OrangeRed
        RadioButton1.Left = Button3.Left
        RadioButton1.Top = Button3.Top + Button3.Height + 1

        RadioButton2.Text = "白"
        RadioButton2.ForeColor = Color.LimeGreen
        RadioButton2.Left = RadioButton1.Left
        RadioButton2.Top = RadioButton1.Top + RadioButton1.Height + 1

        Dim myPen1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)

        For i As Integer = 1 To 19
            For j As Integer = 1 To 19
                FreeX = PictureBox5.Left + (i - 1) * bDx
                FreeY = PictureBox5.Top + (j - 1) * bDy
                ' Empty points are not drawn; only points read as black (positive) or white
                ' (negative) get a square an eighth of a cell wide.
                If GoBanStone(i, j) = 0 Then
                    myPen1.Color = System.Drawing.Color.Blue
                Else
                    If GoBanStone(i, j) > 0 Then
                        myPen1.Color = System.Drawing.Color.Black
                    End If
                    If GoBanStone(i, j) < 0 Then
                        myPen1.Color = System.Drawing.Color.White
                    End If
                    myPen1.Width = bDy / 8
                    Pic2g.DrawRectangle(myPen1, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                    PictureBox2.Refresh()
                End If
            Next
        Next

        myPen1.Dispose()

        Label5.Visible = True
        Label6.Visible = True

        PictureBox2.Focus()

    End Sub

    ''' <summary>
    ''' Clears everything drawn and reads the board again; it does nothing while unfixed, as no
    ''' geometry has been taken then.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' CLEAR ボタン
        If CheckBox1.Checked Then
            Call Pic2reset()

            ' The cleared overlay is shown before the screen is captured, so the capture is not
            ' taken of the old drawings.
            PictureBox2.Refresh()
            Call banmenget()

            Call CounterRefresh()
        End If

        PictureBox2.Focus()
    End Sub

    ''' <summary>
    ''' Adds up the count-mode marks: positive cells go to black and negative to white, so a dead
    ''' stone adds 2.
    ''' </summary>
    Private Sub CounterRefresh()

        Bcount = 0
        Wcount = 0
        For i As Integer = 1 To 19
            For j As Integer = 1 To 19
                If GoBanKeisei(i, j) > 0 Then
                    Bcount = Bcount + GoBanKeisei(i, j)
                End If
                If GoBanKeisei(i, j) < 0 Then
                    Wcount = Wcount + Math.Abs(GoBanKeisei(i, j))
                End If
            Next
        Next

        ' The +1 and +2 keep the division defined with no marks, giving half the width; with 30 to
        ' 10 on a 400-wide form, 31 / 42 × 400 is about 295.
        Label5.Width = CInt((Bcount + 1) / (Bcount + Wcount + 2) * Me.Width)

        ToolTip1.SetToolTip(Label5, Bcount & ":" & Wcount)
        ToolTip1.SetToolTip(Label6, Bcount & ":" & Wcount)

    End Sub

    Private Sub PictureBox5_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox5.DoubleClick

    End Sub

    ''' <summary>
    ''' Captures the primary screen, crops the area under the grid with half a cell of margin, and
    ''' classifies each intersection from two sample pixels.
    ''' </summary>
    Private Sub banmenget()
#Region "石取得"

        ' The capture is of the primary screen from (0, 0), and the crop below uses the window
        ' position as screen coordinates.
        Dim Bmp1 As New Bitmap(Windows.Forms.Screen.PrimaryScreen.Bounds.Width, Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
        Dim gScreen As Graphics = Graphics.FromImage(Bmp1)
        gScreen.CopyFromScreen(New Point(0, 0), New Point(0, 0), Bmp1.Size)
        gScreen.Dispose()

        Dim Bmp2 As New Bitmap(Me.Width, Me.Height)
        Dim gBoard As Graphics = Graphics.FromImage(Bmp2)
        ' Starting half a cell before the first line puts intersection i at i × bDx - bDx / 2 in
        ' the crop, which is the point computed in the loop below.
        Dim recta_Sour As New Rectangle(Me.Left + PictureBox5.Left - bDx / 2, Me.Top + PictureBox5.Top - bDy / 2, PictureBox5.Width + bDx, PictureBox5.Height + bDy)
        Dim recta_Dest As New Rectangle(0, 0, PictureBox5.Width + bDx, PictureBox5.Height + bDy)

        gBoard.DrawImage(Bmp1, recta_Dest, recta_Sour, GraphicsUnit.Pixel)
        gBoard.Dispose()
        Bmp1.Dispose()

        Dim Ptmp1 As Color
        Dim Ptmp2 As Color
        Dim cbmpX As Integer
        Dim cbmpY As Integer
        For i As Integer = 1 To 19
            For j As Integer = 1 To 19
                cbmpX = i * bDx - bDx / 2
                cbmpY = j * bDy - bDy / 2
                ' One sample sits a quarter cell left and a sixth lower, the other a quarter right
                ' and a sixth higher; both must agree, which lowers the chance that a grid line or
                ' a number decides the result.
                Ptmp1 = Bmp2.GetPixel(cbmpX - bDx / 4, cbmpY + bDy / 6)
                Ptmp2 = Bmp2.GetPixel(cbmpX + bDx / 4, cbmpY - bDy / 6)
                Dim R1 As Integer = Ptmp1.R
                Dim G1 As Integer = Ptmp1.G
                Dim B1 As Integer = Ptmp1.B
                Dim R2 As Integer = Ptmp2.R
                Dim G2 As Integer = Ptmp2.G
                Dim B2 As Integer = Ptmp2.B

                ' A red value more than 55 above blue on both samples counts as bare board. The
                ' tests run in order, and a point that fits none of them keeps its earlier value,
                ' 0 after Pic2reset.
                If (R1 - B1 > 55) And (R2 - B2 > 55) Then
                    GoBanStone(i, j) = 0
                ElseIf (R1 < 155 And G1 < 155) And (R2 < 155 And G2 < 155) Then      ' 黒か?
                    GoBanStone(i, j) = 1
                ElseIf (B1 > 154 And G1 > 154) And (B2 > 154 And G2 > 154) Then      ' 白か?
                    GoBanStone(i, j) = -1

                End If
            Next
        Next
        Bmp2.Dispose()
#End Region
    End Sub

    ''' <summary>
    ''' Next move number is Count_Kento + 1; it only increases during placement and is reset by
    ''' Pic2reset.
    ''' </summary>
    Dim Count_Kento As Integer = 0
    Dim eraseFlag As Integer = 0
    ''' <summary>
    ''' Mark mode only: a left click places a numbered stone at the nearest intersection and
    ''' switches to the other colour; a right click paints that point blue again and clears its
    ''' number.
    ''' </summary>
    Private Sub PictureBox2_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox2.MouseClick


        If ModeSelect = "mark" Then

            ' Uses the press point saved by MouseDown, rounded to the nearest line as in the move
            ' handler.
            BBX = Fix((FreeX - PictureBox5.Left + bDx / 2) / bDx) + 1
            BBY = Fix((FreeY - PictureBox5.Top + bDy / 2) / bDy) + 1

            If ((BBX > 0) And (BBX < 20)) And ((BBY > 0) And (BBY < 20)) Then
                ' A left click on the point numbered last is ignored, so one point is not
                ' numbered twice in a row.
                If (BBX = BBXk) And (BBY = BBYk) And (e.Button = System.Windows.Forms.MouseButtons.Left) Then
                    Exit Sub
                End If

                FreeX = PictureBox5.Left + (BBX - 1) * bDx
                FreeY = PictureBox5.Top + (BBY - 1) * bDy

                Dim myPen1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
                Dim myBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Blue)
                If (e.Button = System.Windows.Forms.MouseButtons.Left) And RadioButton1.Checked Then
                    myPen1.Color = System.Drawing.Color.Black
                    myBrush.Color = System.Drawing.Color.Black
                End If
                If (e.Button = System.Windows.Forms.MouseButtons.Left) And RadioButton2.Checked Then
                    myPen1.Color = System.Drawing.Color.White
                    myBrush.Color = System.Drawing.Color.White
                End If

                ' The stone diameter is one cell minus 2 pixels, so adjacent stones do not touch.
                myPen1.Width = bDy - 2

                Pic2g.FillEllipse(myBrush, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)

                If e.Button = System.Windows.Forms.MouseButtons.Left Then
                    Count_Kento = Count_Kento + 1

                    Dim myBrush2 As New System.Drawing.SolidBrush(System.Drawing.Color.White)
                    Dim FtS As Double
                    ' The font shrinks with the digit count and the text is nudged to stay
                    ' centred; with a 20-pixel cell the diameter is 18, so one digit gets 12.6,
                    ' two 9.72 and three 7.38.
                    If Count_Kento > 99 Then
                        FtS = 0.41
                        FreeY = FreeY + 3
                        FreeX = FreeX - 1
                    ElseIf Count_Kento > 9 Then
                        FtS = 0.54
                        FreeY = FreeY + 2
                    Else
                        FtS = 0.7
                        FreeX = FreeX + 2
                    End If
                    Dim fon As New Font("Arial", CSng(myPen1.Width * FtS))
                    ' Numbers are white on black stones and black on white stones.
                    If RadioButton2.Checked Then
                        myBrush2.Color = System.Drawing.Color.Black
                    End If
                    Pic2g.DrawString(Count_Kento, fon, myBrush2, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2))
                    myBrush2.Dispose()
                    fon.Dispose()

                    GoBanKento(BBX, BBY) = Count_Kento
                    BBXk = BBX
                    BBYk = BBY

                    ' Placement alternates colour automatically, the same toggle as Ctrl or the
                    ' wheel.
                    If RadioButton1.Checked Then
                        RadioButton2.Checked = True
                    Else
                        RadioButton1.Checked = True
                    End If
                Else
                    ' An erased point holds no move number and may be numbered again.
                    GoBanKento(BBX, BBY) = 0
                    BBXk = 0
                End If

                PictureBox2.Refresh()
                myPen1.Dispose()
                myBrush.Dispose()

                FreeX = e.X
                FreeY = e.Y
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps Ctrl, arrows and Tab on the picture box. In mark mode, two different arrow keys extend
    ''' a ladder from the last picked point.
    ''' </summary>
    Private Sub PictureBox2_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles PictureBox2.PreviewKeyDown
        Dim savSicho As sichoStart

        Select Case e.KeyCode
            Case Keys.ControlKey
                If RadioButton1.Checked Then
                    RadioButton2.Checked = True
                Else
                    RadioButton1.Checked = True
                End If
            ' Marking the arrows as input keys keeps them from moving focus to another control.
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                ' シチョウ逃走方向
                e.IsInputKey = True
                If ModeSelect = "mark" Then
                    ' Repeating the first arrow is ignored, so only a different second key
                    ' completes the pair.
                    If e.KeyCode = sichoMuki1 Then
                        GoTo MNext
                    End If
                    ' First arrow: store it and turn the indicator red until the second arrow
                    ' arrives.
                    If sichoCount = 0 Then
                        sichoMuki1 = e.KeyCode
                        sichoCount = 1
                        PictureBox3.BackColor = Color.Red
                    Else
                        sichoMuki2 = e.KeyCode
                        ' The product of the two key codes names the pair regardless of order:
                        ' Left 37, Up 38, Right 39 and Down 40 give 1406, 1482, 1560 and 1480, and
                        ' opposite pairs give other values.
                        Select Case sichoMuki1 * sichoMuki2
                            ' Example: Left then Up gives first step (-1, 0) and second step (0,
                            ' -1), a staircase toward the upper left.
                            Case Keys.Left * Keys.Up
                                If sichoMuki1 = Keys.Left Then
                                    savSicho.dX1 = -1
                                    savSicho.dY1 = 0
                                    savSicho.dX2 = 0
                                    savSicho.dY2 = -1
                                End If
                                If sichoMuki1 = Keys.Up Then
                                    savSicho.dX1 = 0
                                    savSicho.dY1 = -1
                                    savSicho.dX2 = -1
                                    savSicho.dY2 = 0
                                End If
                            Case Keys.Up * Keys.Right
                                If sichoMuki1 = Keys.Right Then
                                    savSicho.dX1 = 1
                                    savSicho.dY1 = 0
                                    savSicho.dX2 = 0
                                    savSicho.dY2 = -1
                                End If
                                If sichoMuki1 = Keys.Up Then
                                    savSicho.dX1 = 0
                                    savSicho.dY1 = -1
                                    savSicho.dX2 = 1
                                    savSicho.dY2 = 0
                                End If
                            Case Keys.Right * Keys.Down
                                If sichoMuki1 = Keys.Right Then
                                    savSicho.dX1 = 1
                                    savSicho.dY1 = 0
                                    savSicho.dX2 = 0
                                    savSicho.dY2 = 1
                                End If
                                If sichoMuki1 = Keys.Down Then
                                    savSicho.dX1 = 0
                                    savSicho.dY1 = 1
                                    savSicho.dX2 = 1
                                    savSicho.dY2 = 0
                                End If
                            Case Keys.Left * Keys.Down
                                If sichoMuki1 = Keys.Left Then
                                    savSicho.dX1 = -1
                                    savSicho.dY1 = 0
                                    savSicho.dX2 = 0
                                    savSicho.dY2 = 1
                                End If
                                If sichoMuki1 = Keys.Down Then
                                    savSicho.dX1 = 0
                                    savSicho.dY1 = 1
                                    savSicho.dX2 = -1
                                    savSicho.dY2 = 0
                                End If
                            ' Opposite arrows make no ladder; the input state is cleared and
                            ' nothing is drawn.
                            Case Else
                                sichoCount = 0
                                sichoMuki1 = 0
                                sichoMuki2 = 0
                                PictureBox3.BackColor = Color.Cyan
                                PictureBox2.Focus()
                                Exit Sub
                        End Select

                        ' Without a valid start point, such as BBX still -1, the pending input is
                        ' dropped.
                        If BBX < 1 Or BBX > 19 Or BBY < 1 Or BBY > 19 Then
                            sichoCount = 0
                            sichoMuki1 = 0
                            sichoMuki2 = 0
                            PictureBox3.BackColor = Color.Cyan
                            PictureBox2.Focus()
                            Exit Sub
                        End If

                        'ピクチャーボックス的にはシチョウ中
                        sichoFlag = True

                        Dim myPen1 As Pen = New Pen(Color.Black)
                        Dim sichoBlack As New SolidBrush(Color.DarkSlateGray)
                        Dim sichoWhite As New SolidBrush(Color.LightGray)

                        Dim X1, Y1 As Integer
                        ' The walk moves BBX/BBY, so the start is kept for the next ladder.
                        Dim BBXs As Integer = BBX
                        Dim BBYs As Integer = BBY

                        ' Ladder stones are drawn half a cell wide in grey tones so they stand
                        ' apart from numbered stones; they are painted only, not stored in any
                        ' array.
                        myPen1.Width = bDy / 2

                        FreeX = PictureBox5.Left + (BBX - 1) * bDx
                        FreeY = PictureBox5.Top + (BBY - 1) * bDy

                        ' When the point in the second direction is already taken, the opening
                        ' stone is skipped and the walk starts at once.
                        If GoBanStone(BBX + savSicho.dX2, BBY + savSicho.dY2) Then
                            GoTo SichoOUT
                        End If

                        If RadioButton1.Checked Then
                            Pic2g.FillEllipse(sichoBlack, FreeX + (savSicho.dX2 * bDx) - (myPen1.Width / 2), FreeY + (savSicho.dY2 * bDy) - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                        End If

                        If RadioButton2.Checked Then
                            Pic2g.FillEllipse(sichoWhite, FreeX + (savSicho.dX2 * bDx) - (myPen1.Width / 2), FreeY + (savSicho.dY2 * bDy) - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                        End If

SichoOUT:
                        ' sichoCount starts at 1, so steps take the first, second, first direction
                        ' and so on, tracing the staircase.
                        While sichoFlag
                            If sichoCount = 1 Then
                                X1 = savSicho.dX1
                                Y1 = savSicho.dY1
                                sichoCount = 0
                            Else
                                X1 = savSicho.dX2
                                Y1 = savSicho.dY2
                                sichoCount = 1
                            End If

                            BBX = BBX + X1
                            BBY = BBY + Y1
                            ' Leaving the board ends the walk; the array has room for one step
                            ' past the edge, and this test stops before a second.
                            If Not ((BBX > 0) And (BBX < 20)) Or Not ((BBY > 0) And (BBY < 20)) Then
                                sichoFlag = False
                                Exit While
                            End If
                            ' A stone read from the screen or a numbered stone on the path ends
                            ' the ladder there.
                            If GoBanStone(BBX, BBY) Then
                                Exit While
                            End If
                            If GoBanKento(BBX, BBY) Then
                                Exit While
                            End If

                            FreeX = PictureBox5.Left + (BBX - 1) * bDx
                            FreeY = PictureBox5.Top + (BBY - 1) * bDy

                            ' The opposite colour is drawn on the path point and the chosen colour
                            ' on the next point in the same direction, unless that point is taken;
                            ' with the white choice the colours swap.
                            If RadioButton1.Checked Then
                                Pic2g.FillEllipse(sichoWhite, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                                If GoBanStone(BBX + X1, BBY + Y1) Then
                                    Exit While
                                End If
                                If GoBanKento(BBX + X1, BBY + Y1) Then
                                    Exit While
                                End If
                                Pic2g.FillEllipse(sichoBlack, FreeX + (X1 * bDx) - (myPen1.Width / 2), FreeY + (Y1 * bDy) - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                            End If

                            If RadioButton2.Checked Then
                                Pic2g.FillEllipse(sichoBlack, FreeX - (myPen1.Width / 2), FreeY - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                                If GoBanStone(BBX + X1, BBY + Y1) Then
                                    Exit While
                                End If
                                If GoBanKento(BBX + X1, BBY + Y1) Then
                                    Exit While
                                End If
                                Pic2g.FillEllipse(sichoWhite, FreeX + (X1 * bDx) - (myPen1.Width / 2), FreeY + (Y1 * bDy) - (myPen1.Width / 2), myPen1.Width, myPen1.Width)
                            End If
                        End While
                        ' The start point is restored, so another pair of arrows repeats the
                        ' ladder from the same stone.
                        BBX = BBXs
                        BBY = BBYs

                        PictureBox2.Refresh()
                        myPen1.Dispose()
                        sichoBlack.Dispose()
                        sichoWhite.Dispose()

                        ' Clears the pending arrows and sets the indicator back to idle.
                        sichoCount = 0
                        sichoMuki1 = 0
                        sichoMuki2 = 0
                        PictureBox3.BackColor = Color.Cyan
                        PictureBox2.Focus()
                    End If
                End If

MNext:
            ' Keeping Tab as input stops it from taking focus away from the picture box.
            Case Keys.Tab
                e.IsInputKey = True
        End Select
    End Sub

    ''' <summary>
    ''' This handler and the two below move focus back to PictureBox2, so its key handling stays
    ''' active after resizing or choosing a colour.
    ''' </summary>
    Private Sub Form1_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        PictureBox2.Focus()

    End Sub

    Private Sub RadioButton1_ClientSizeChanged(sender As Object, e As EventArgs) Handles RadioButton1.ClientSizeChanged

        PictureBox2.Focus()

    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged

        PictureBox2.Focus()

    End Sub

    ''' <summary>
    ''' Each wheel event switches between the two colour choices, whatever the direction.
    ''' </summary>
    Private Sub PictureBox2_MouseWheel(sender As Object, e As MouseEventArgs) Handles PictureBox2.MouseWheel

        If RadioButton1.Checked Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Shows the usage guide: how to align the grid over a board, fix it, and use the three modes,
    ''' the ladder keys and clearing.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' ヘルプ

        MessageBox.Show("１．まず検討したい囲碁の対局を画面に映してください。" & vbCrLf &
"囲碁放送の動画、静止画、など碁盤が映っていれば何でもかまいませんが、" & vbCrLf &
"色だけは（ 白っぽい石、黒っぽい石、黄色っぽい碁盤 ）でないとこのソフトは盤面を認識できません。" & vbCrLf & vbCrLf &
"２．実行すると、線だけの透明な碁盤があるハム透明ボードが現れます。" & vbCrLf &
"このボードはマウスドラッグで移動、辺や隅でサイズ変更ができます。" & vbCrLf &
"（四隅に黄色いサイズ調整用□があります）" & vbCrLf & vbCrLf &
"３．検討したい画面上の碁盤に、ハム透明ボードの透明碁盤がピッタリ重なるように置いて、" & vbCrLf &
"ハム透明ボード上辺のハム(ｱｲｺﾝ)固定チェックボックスにチェックを入れてください。" & vbCrLf &
"碁盤の線が消えてハム透明ボードは固定されます。（四隅の黄色いサイズ調整の□が小さくなる）" & vbCrLf & vbCrLf &
"４．あとはハム透明ボード右側のコマンドボタンで、線を描いたり、石を置いたり、地合いを数えたり、してください。" & vbCrLf &
" コマンドボタンは下記４つ" & vbCrLf &
" ①［ 〆 ］ボタン ･････ マウスでフリーハンド描画ができます。ボタン下の2色から色選択できます。" & vbCrLf &
vbTab & vbTab & vbTab & "マウス左：線を描く　、マウス右：消しゴム" & vbCrLf &
vbTab & vbTab & vbTab & "※色の選択は、マウスホイール回転、又は Ctrlキー押下 でもできます。" & vbCrLf & vbCrLf &
" ②［●○］ボタン ･････ 黒白交互に石を置いて検討できます。ボタン下から黒白選択できます。" & vbCrLf &
vbTab & vbTab & vbTab & "マウス左：石を置く　、マウス右：石を消す" & vbCrLf &
vbTab & vbTab & vbTab & "※色の選択は、マウスホイール回転、又は Ctrlキー押下 でもできます。" & vbCrLf &
vbTab & "【シチョウ延長機能】最後に置いた石から(逃げ出し方向)と(曲がり方向)を" & vbCrLf &
vbTab & vbTab & vbTab & "　矢印キー（↑→↓←）で2方向を指定して下さい。" & vbCrLf &
vbTab & vbTab & vbTab & "例）左上にシチョウを延ばしたいとき  (←)(↑) とキーを押す。" & vbCrLf &
" " & vbTab & vbTab & vbTab & "　" & vbCrLf &
" ③［■□］ボタン ･････ マウスドラッグで陣地をマークします。自陣の死に石もマークしてください。" & vbCrLf &
vbTab & vbTab & vbTab & "　一目１カウント、死に石１個は２カウントで数えます。" & vbCrLf &
vbTab & vbTab & vbTab & "黒地マーク：赤■　、白地マーク：緑■ ボタン下で選択できます。" & vbCrLf &
vbTab & vbTab & vbTab & "マウス左：陣地＆死に石をマークする　、マウス右：マークを消す" & vbCrLf &
vbTab & vbTab & vbTab & "※色の選択は、マウスホイール回転、又は Ctrlキー押下 でもできます。" & vbCrLf & vbCrLf &
" ④［ ｸﾘｱ ］ボタン ･････ ①②③で描画した線やマークを全て消去します。", "ハム透明ボード(囲碁専用)の使い方")

        PictureBox2.Focus()
    End Sub
End Class
