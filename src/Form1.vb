' Records the screen and system audio into an MP4 from a small borderless window. Record_Click
' starts one ffmpeg run that records audio to an MP3 and another that encodes BMP frames read from
' its standard input. BW1 then copies the desktop with GDI, can draw a cursor image and pan a 16:9
' band, and writes each frame into that pipe at a fixed pace. StopRec_Click sets Label4 to
' "Salvando...", which BW1 checks to end both runs, and BW2 polls until no ffmpeg process remains
' and sets "Pronto". The MediaMerger timer reacts to that text by muxing video and audio into a
' file named by strDate, which BtnSave_Click copies; Label4's text is the state these threads and
' the timer share.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.IO
Public Class Form1

    Dim drag As Boolean
    Dim dragOffsetX As Integer
    Dim dragOffsetY As Integer

    ''' <summary>
    ''' Horizontal offset of the captured monitor: 0 for the primary, or the primary's width for the
    ''' second screen. It is subtracted from both the blit destination and the cursor X.
    ''' </summary>
    Dim xPosPrim As Integer = 0
    Dim yPosHPrim As Integer = Screen.PrimaryScreen.Bounds.Height
    ''' <summary>
    ''' Width and height of the captured area in pixels, and the size of each frame's GDI bitmap.
    ''' </summary>
    Dim MW As Integer = Screen.PrimaryScreen.Bounds.Width
    Dim MH As Integer = Screen.PrimaryScreen.Bounds.Height
    ''' <summary>
    ''' Height of a 16:9 band at the screen's width. For example, 1920 wide gives 1080, so on a
    ''' 1920×1200 screen the band is shorter than the screen and band mode is offered.
    ''' </summary>
    Dim AspectH As Integer = (Screen.PrimaryScreen.Bounds.Width / 1920 * 1080)
    Public ScreenSize As Size = New Size(MW, MH)

    ''' <summary>
    ''' Screen row where capture starts. In band mode it is the gap above the band, and the
    ''' cursor-follow logic keeps it between 0 and 304.
    ''' </summary>
    Dim bdr As Integer = 0
    Dim bdr2 As Integer
    Dim mousex As Integer
    Dim mousey As Integer
    Dim mousecursor As Bitmap
    ''' <summary>
    ''' Audio capture, video encoding and merge ffmpeg runs, in that order.
    ''' </summary>
    Dim proc As New Process
    Dim proc2 As New Process
    Dim proc3 As New Process
    Dim proc4 As New Process
    ''' <summary>
    ''' Saved over Temp.mp4 before recording only to test that the file can be written; ffmpeg later
    ''' overwrites it with -y.
    ''' </summary>
    Dim lockCheckBitmap As New Bitmap(1, 1)
    ''' <summary>
    ''' DirectShow device name passed to ffmpeg's audio= input; it must match an installed capture
    ''' device exactly.
    ''' </summary>
    Dim audiostr As String = "Stereo Mix (Realtek High Defini"
    Dim istr As System.IO.FileStream
    ''' <summary>
    ''' stopwatch1 paces frames and the short spins, and stopwatch2 accumulates total recording time
    ''' for Label6.
    ''' </summary>
    Dim stopwatch1 As New Stopwatch
    Dim stopwatch2 As New Stopwatch
    ''' <summary>
    ''' Frame number shown on Label2 through Frames as six digits; reset to 1 after each merge.
    ''' </summary>
    Dim fcounter As Integer = 1
    Dim Frames As String
    Dim rr As Integer
    Dim fps As Integer
    ''' <summary>
    ''' Minimum frame period in TimeSpan ticks of 100 ns: 333333 is about 33.3 ms (30 fps) and
    ''' 400000 is 40 ms (25 fps).
    ''' </summary>
    Dim CLoop As Integer
    Dim totalp As Integer
    Dim strDate As String
    Dim stopwatch3 As New Stopwatch

    Dim FMDINroTela As Short = 0
    ''' <summary>
    ''' Working folder under roaming application data; ffmpeg.exe, Temp.mp4, CapturedAudio.mp3 and
    ''' merged files live in its Captured subfolder.
    ''' </summary>
    Dim dirSource = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Mitadex80"

    ''' <summary>
    ''' GDI and user32 calls BW1 uses to copy the desktop into an off-screen bitmap for each frame.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="BitBlt")> Private Shared Function BitBlt(ByVal hdcDest As IntPtr, ByVal xDest As Integer, ByVal yDest As Integer, ByVal wDest As Integer, ByVal hDest As Integer, ByVal hdcSource As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal rop As CopyPixelOperation) As Boolean
    End Function
    <DllImport("user32.dll", EntryPoint:="ReleaseDC")> Private Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDc As IntPtr) As Boolean
    End Function
    <DllImport("gdi32.dll", EntryPoint:="DeleteDC")> Private Shared Function DeleteDC(ByVal hDc As IntPtr) As IntPtr
    End Function
    <DllImport("gdi32.dll", EntryPoint:="DeleteObject")> Private Shared Function DeleteObject(ByVal hDc As IntPtr) As IntPtr
    End Function
    <DllImport("gdi32.dll", EntryPoint:="CreateCompatibleBitmap")> Private Shared Function CreateCompatibleBitmap(ByVal hdc As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As IntPtr
    End Function
    <DllImport("gdi32.dll", EntryPoint:="CreateCompatibleDC")> Private Shared Function CreateCompatibleDC(ByVal hdc As IntPtr) As IntPtr
    End Function
    <DllImport("gdi32.dll", EntryPoint:="SelectObject")> Private Shared Function SelectObject(ByVal hdc As IntPtr, ByVal bmp As IntPtr) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="GetDesktopWindow")> Public Shared Function GetDesktopWindow() As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="GetWindowDC")> Public Shared Function GetWindowDC(ByVal ptr As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Places the window at the bottom right of the working area, prepares the working folder and
    ''' bundled ffmpeg, and picks the default rate.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim myProcess() As Process = System.Diagnostics.Process.GetProcessesByName("ffmpeg")
        Location = New Point(My.Computer.Screen.WorkingArea.Width - Me.Width - 10, My.Computer.Screen.WorkingArea.Height - Me.Height - 10)
        StopRec.Location = New Point(StopRec.Location.X, 39)
        btnSave.Location = New Point(StopRec.Location.X, StopRec.Location.Y)

        ' Every running ffmpeg is killed first, because BW2 detects the end of encoding only by
        ' the absence of any process named ffmpeg.
        For Each p As Process In myProcess
            p.Kill()
        Next

        ' The monitor picker appears only with two or more screens; index 0 is the primary.
        If fGetPosMonitor() = True Then
            cbMonitor.Items.Add("1")
            cbMonitor.Items.Add("2")
            cbMonitor.SelectedIndex = 0
            lblMonitor.Visible = True
            cbMonitor.Visible = True
        End If

        If Not My.Computer.FileSystem.DirectoryExists(dirSource & "\Captured") Then
            My.Computer.FileSystem.CreateDirectory(dirSource & "\Captured")
        End If

        ' Spins for 333040 ticks, about 33 ms, on the UI thread.
        stopwatch1.Start()
        Do Until stopwatch1.Elapsed.Ticks >= 333040
        Loop

        stopwatch1.Reset()
        stopwatch1.Stop()

        ' ffmpeg.exe is extracted from resources only when missing, so an existing copy is reused.
        If Not My.Computer.FileSystem.FileExists(dirSource & "\Captured\ffmpeg.exe") Then
            savefromresources(dirSource & "\Captured\ffmpeg.exe", My.Resources.ffmpeg)
        End If
        totalp = MW * MH

        ' 921600 is 1280×720. A 1920×1080 screen gives 2073600, above it, so it records at 25 fps
        ' with a 40 ms period.
        If totalp <= 921600 Then
            fps = 30
            CLoop = 333333
        Else
            fps = 25
            CLoop = 400000
        End If

        ' Band mode is offered only when the primary screen is taller than a 16:9 band at its
        ' width.
        If AspectH < Screen.PrimaryScreen.Bounds.Height Then
            CheckBox2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The object is converted to a byte array, so a resource that isn't bytes makes the assignment
    ''' throw. WriteAllBytes appends when the file exists, which Form1_Load avoids by checking
    ''' first.
    ''' </summary>
    Public Sub savefromresources(ByVal filepath As String, ByVal file As Object)
        Dim file1() As Byte
        file1 = file
        My.Computer.FileSystem.WriteAllBytes(filepath, file1, True)
    End Sub

    Private Sub Form1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        drag = True
        ' The form has no border, so dragging is done here. dragOffsetX and dragOffsetY keep the
        ' cursor's offset from the form's top-left so the form doesn't jump.
        dragOffsetX = Windows.Forms.Cursor.Position.X - Me.Left
        dragOffsetY = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub Form1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - dragOffsetY
            Me.Left = Windows.Forms.Cursor.Position.X - dragOffsetX
        End If

    End Sub
    Private Sub Form1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' Fixes capture geometry and rate, starts both ffmpeg runs, then hands the frame loop to BW1.
    ''' </summary>
    Private Sub Record_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Record.Click

        CheckBox2.Enabled = False
        CheckBox1.Enabled = False

        ' Without band mode on a screen above 1280×720, the whole chosen monitor is captured at 25
        ' fps with no vertical offset. Otherwise 30 fps is used and bdr centres the band; for
        ' example, 1920×1200 gives (1200−1080)/2 = 60.
        If (CheckBox2.Checked = False) And (totalp > 921600) Then
            fps = 25
            CLoop = 400000
            If cbMonitor.SelectedIndex <= 0 Then
                MW = Screen.PrimaryScreen.Bounds.Width
                MH = Screen.PrimaryScreen.Bounds.Height
                xPosPrim = 0
                yPosHPrim = 0
            Else
                MW = Screen.AllScreens(1).Bounds.Width
                MH = Screen.AllScreens(1).Bounds.Height
                xPosPrim = Screen.PrimaryScreen.Bounds.Width
                yPosHPrim = Screen.PrimaryScreen.Bounds.Height
            End If
            bdr = 0

        Else
            fps = 30
            CLoop = 333040
            If cbMonitor.SelectedIndex <= 0 Then
                bdr = (Screen.PrimaryScreen.Bounds.Height - AspectH) / 2
            Else
                bdr = (Screen.AllScreens(1).Bounds.Height - AspectH) / 2
            End If
        End If

        WindowState = FormWindowState.Minimized

        ' Saving the 1×1 bitmap fails if another program holds Temp.mp4, so the start is abandoned
        ' before any ffmpeg is launched.
        Try
            lockCheckBitmap.Save(dirSource & "\Captured\Temp.mp4")
        Catch ex As Exception
            BottomBar.Size = New Size(1280, BottomBar.Height - 30)
            MsgBox("Temp.mp4 está em uso. Feche o arquivo e tente novamente.")
            Exit Sub
        End Try

        ' Another spin of about 33 ms after minimizing, before ffmpeg starts.
        stopwatch1.Start()

        Do Until stopwatch1.Elapsed.Ticks >= 333040

        Loop

        stopwatch1.Reset()
        stopwatch1.Stop()

        StopRec.Enabled = True
        StopRec.Visible = True
        Play.Enabled = False
        ' Reset so Label6 counts this recording from zero.
        stopwatch2.Reset()
        proc.StartInfo.FileName = dirSource & "\Captured\ffmpeg.exe"
        ' Records the device to an MP3 at 128 kbit/s, overwriting the old file; stdin is
        ' redirected so "q" can later stop it.
        proc.StartInfo.Arguments = String.Format("-f dshow -i audio=""" & audiostr & """ -acodec libmp3lame -b:a 128k -y """ & dirSource & "\Captured\CapturedAudio.mp3""")
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        proc.StartInfo.RedirectStandardInput = True
        proc.StartInfo.RedirectStandardOutput = True
        proc.StartInfo.CreateNoWindow = True
        proc.Start()

        proc2.StartInfo.FileName = dirSource & "\Captured\ffmpeg.exe"
        ' Reads a stream of BMP images from stdin at fps and writes H.264 to Temp.mp4, making
        ' every frame a keyframe (-g 1). Closing its stdin ends the input and lets it finish the
        ' file.
        proc2.StartInfo.Arguments = String.Format("-f image2pipe -r " & fps & " -i pipe:.bmp -pix_fmt yuv420p -c:v libx264 -crf 18 -g 1 -y -r " & fps & " """ & dirSource & "\Captured\Temp.mp4""")
        proc2.StartInfo.UseShellExecute = False
        proc2.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        proc2.StartInfo.RedirectStandardInput = True
        proc2.StartInfo.RedirectStandardOutput = True
        proc2.StartInfo.CreateNoWindow = True
        proc2.Start()

        ' The bars mark what lies outside the 16:9 band; BW1_ProgressChanged moves them with bdr.
        If CheckBox2.Checked = True Then
            TopBar.Top = bdr - 304
            BottomBar.Top = bdr + 720
            TopBar.Show()
            BottomBar.Show()
        End If

        Label4.Text = "Gravando"
        ' BW1 must start after proc2, because its first step wraps proc2's stdin.
        BW1.RunWorkerAsync()

        Record.Enabled = False
        Record.Visible = False
        Me.Opacity = 0.8
    End Sub

    ''' <summary>
    ''' Stop is signalled only by Label4's text, which BW1 checks after each frame; BW2 and the
    ''' MediaMerger timer then wait for ffmpeg to exit and merge.
    ''' </summary>
    Private Sub StopRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopRec.Click
        CheckBox2.Enabled = True
        CheckBox1.Enabled = True
        ' Taken once here so the merged file's name and the file BtnSave_Click copies match.
        strDate = Date.Now.ToString("ddMMMyyyy_HHmmss")
        Label4.Text = "Salvando..."
        TopBar.Hide()
        BottomBar.Hide()
        MediaMerger.Enabled = True
        BW2.RunWorkerAsync()
        Me.Opacity = 100
    End Sub

    Private Sub Play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Play.Click

    End Sub

    ''' <summary>
    ''' Confirmation is asked only while a finished recording waits to be saved or discarded.
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click
        If (btnSave.Visible = True) Then
            If MessageBox.Show("A gravação atual será perdida! Deseja continuar?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

    Public Delegate Sub SetLabelTextInvoker(ByVal [label] As Label, ByVal Text As String)
    ''' <summary>
    ''' Uses Invoke to reach the UI thread when called from a worker. The Label argument is only
    ''' passed along; the text always goes to Label4.
    ''' </summary>
    Public Sub SetLabelText(ByVal [Label] As Label, ByVal [Text] As String)

        If Me.Label4.InvokeRequired Then
            Me.Label4.Invoke(New SetLabelTextInvoker(AddressOf SetLabelText), [label], [Text])
        Else
            Me.Label4.Text = [Text]
        End If
    End Sub
    Public Delegate Sub SetLabelTextInvoker2(ByVal [label] As Label, ByVal Text As String)
    ''' <summary>
    ''' Same pattern for Label6, which shows elapsed time.
    ''' </summary>
    Public Sub SetLabelText2(ByVal [Label] As Label, ByVal [Text] As String)

        If Me.Label6.InvokeRequired Then
            Me.Label6.Invoke(New SetLabelTextInvoker2(AddressOf SetLabelText2), [label], [Text])
        Else
            Me.Label6.Text = [Text]
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. Each pass captures a frame, writes it as a BMP to proc2, then spins
    ''' until CLoop ticks have passed since the pass began.
    ''' </summary>
    Private Sub BW1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW1.DoWork
        Try
            Dim wrr As Integer

            ' Only BaseStream is used, and closing the writer closes proc2's stdin, which ends
            ' ffmpeg's input.
            Dim bw As New IO.BinaryWriter(proc2.StandardInput.BaseStream)

            ' wrr is also incremented at the end of each pass, so the loop allows at most 500001
            ' frames.
            For wrr = 0 To 1000000

                ' stopwatch1 is reset at the end of every pass, so it times one frame; stopwatch2
                ' is never reset here and keeps accumulating.
                stopwatch1.Start()
                stopwatch2.Start()

                Frames = Format(fcounter, "000000")

                Dim desktopWindow = GetDesktopWindow()
                Dim desktopDC = GetWindowDC(desktopWindow)
                Dim memoryDC = CreateCompatibleDC(desktopDC)
                Dim bitM = CreateCompatibleBitmap(desktopDC, MW, MH)
                Dim OldBitM = SelectObject(memoryDC, bitM)
                ' Copies MW+xPosPrim by MH pixels from desktop row bdr into a destination shifted
                ' left by xPosPrim, so desktop x = xPosPrim lands at frame x 0. With a 1920-wide
                ' primary, the second screen's left edge becomes the frame's left edge; CaptureBlt
                ' also includes layered windows.
                BitBlt(memoryDC, (0 - xPosPrim), 0, MW + xPosPrim, MH, desktopDC, 0, bdr, CopyPixelOperation.SourceCopy Or CopyPixelOperation.CaptureBlt)
                ' FromHbitmap makes a GDI+ copy, so the GDI handles can be released right after.
                Dim frameBitmap = Image.FromHbitmap(bitM)

                ' The old bitmap is put back before DeleteObject, since a bitmap still selected
                ' into a DC isn't freed; then the memory DC is deleted and the window DC released.
                SelectObject(memoryDC, OldBitM)
                DeleteObject(bitM)
                DeleteDC(memoryDC)
                ReleaseDC(desktopWindow, desktopDC)

                'Mouse
                If CheckBox1.Checked = True Then
                    ' Cursor position in frame coordinates, with the monitor offset and band
                    ' offset removed.
                    mousex = Windows.Forms.Cursor.Position.X - xPosPrim
                    mousey = Windows.Forms.Cursor.Position.Y - bdr
                    mousecursor = New Bitmap(My.Resources.mouse)
                    Dim frameGraphics As Graphics = Graphics.FromImage(frameBitmap)
                    frameGraphics.DrawImage(mousecursor, mousex, mousey)
                    frameGraphics.Dispose()
                    mousecursor.Dispose()
                    ' Band follow. When mousey is at most bdr+30, the band moves to 30 px above
                    ' the cursor, clamped at 0: bdr 60 and cursor y 100 give mousey 40, so bdr
                    ' becomes 10. At frame row 690 or lower, it moves down 30 px per frame,
                    ' clamped at 304.
                    If (AspectH < Screen.PrimaryScreen.Bounds.Height) And (CheckBox2.Checked = True) Then
                        If (mousey <= (bdr + 30)) Then
                            bdr = mousey - 30
                            If bdr < 0 Then
                                bdr = 0
                            End If
                        ElseIf (mousey >= 690) Then
                            bdr = bdr + 30
                            If bdr >= 304 Then
                                bdr = 304
                            End If
                        End If
                    End If
                End If

                ' The frame is written before the stop check, so the frame from the pass that sees
                ' the stop is still encoded.
                frameBitmap.Save(bw.BaseStream, Imaging.ImageFormat.Bmp)
                ' On seeing the text set by StopRec_Click, the pipe to proc2 is closed and "q" is
                ' sent to the audio run so both ffmpeg runs finish their files.
                If Label4.Text = "Salvando..." Then


                    frameBitmap.Dispose()
                    GC.Collect()
                    bw.Close()

                    stopwatch1.Stop()
                    stopwatch2.Stop()

                    proc.StandardInput.WriteLine("q")
                    BW1.CancelAsync()
                    Exit For

                Else
                    ' Lets BW1_ProgressChanged refresh the frame label and move the bars on the UI
                    ' thread.
                    BW1.ReportProgress(wrr)
                End If
                fcounter = fcounter + 1
                wrr = wrr + 1

                frameBitmap.Dispose()
                GC.Collect()

                SetLabelText2(Me.Label6, stopwatch2.Elapsed.ToString("hh\:mm\:ss\.fff"))

                ' Busy-waits instead of sleeping, so each pass lasts at least CLoop ticks from its
                ' start whatever the capture took.
                Do Until stopwatch1.Elapsed.Ticks >= CLoop
                Loop

                stopwatch1.Reset()
            Next
        Catch ex As Exception
            ' Capture or the encoder pipe failed: show why, and end both ffmpeg runs as a stop
            ' does, so that BW2's wait and the merge still finish with what was recorded.
            SetLabelText(Me.Label4, ex.Message)
            proc.StandardInput.WriteLine("q")
            proc2.StandardInput.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. When the cursor is drawn, it places the bars from bdr: TopBar at
    ''' bdr−304 and BottomBar at bdr+720, so bdr 60 gives −244 and 780; at bdr 304 the bottom bar
    ''' sits at 1025.
    ''' </summary>
    Private Sub BW1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BW1.ProgressChanged
        Label2.Text = Frames

        If CheckBox1.Checked = True Then
            BottomBar.Size = New Size(1280, 304)

            ' This handler's lower threshold is 512 rather than the worker's 690, so the bars are
            ' also repositioned while the cursor is between those rows.
            If (mousey <= (bdr + 30)) Then
                If bdr <= 0 Then
                    TopBar.Top = bdr - 304
                Else
                    TopBar.Top = bdr - 304
                    BottomBar.Top = bdr + 720
                End If
            ElseIf (mousey >= 512) Then
                If bdr >= 304 Then
                    BottomBar.Top = 1025
                Else
                    TopBar.Top = bdr - 304
                    BottomBar.Top = bdr + 720
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Polls the process list without pausing until no process named ffmpeg exists, then sets
    ''' "Pronto". It runs once after a stop and again when MediaMerger starts the merge.
    ''' </summary>
    Private Sub BW2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW2.DoWork
        For i As Integer = 0 To 1000000
            BW2.ReportProgress(i)
            Dim myProcess() As Process = System.Diagnostics.Process.GetProcessesByName("ffmpeg")
            If myProcess.Length <= 0 Then
                SetLabelText(Me.Label4, "Pronto")
                BW2.ReportProgress(i)
                BW2.CancelAsync()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Once Label4 reads "Pronto", Save and Discard appear and Record is enabled but stays hidden
    ''' until one of them is used.
    ''' </summary>
    Private Sub BW2_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BW2.ProgressChanged

        If Label4.Text = "Pronto" Then
            Play.Enabled = True
            Record.Enabled = True
            Record.Visible = False
            StopRec.Visible = False
            btnSave.Visible = True
            btnDiscard.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Enabled by StopRec_Click. Acts on the first tick that sees "Pronto", meaning both capture
    ''' runs have exited.
    ''' </summary>
    Private Sub MediaMerger_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediaMerger.Tick
        If Label4.Text = "Pronto" Then
            ' Changing the text first keeps further ticks, which the DoEvents loop below can
            ' process, from entering this block again.
            Label4.Text = "Compilando"

            stopwatch1.Start()
            ' At least 100 ms, and until BW2 is no longer busy: RunWorkerAsync throws while it is,
            ' and the first BW2 run, which sets "Pronto" just before it returns, is marked done by a
            ' message on this thread, so the wait lets messages through.
            Do Until stopwatch1.Elapsed.Ticks >= 999999 And Not BW2.IsBusy
                Application.DoEvents()
            Loop
            stopwatch1.Reset()

            BW2.RunWorkerAsync()

            proc3.StartInfo.FileName = dirSource & "\Captured\ffmpeg.exe"
            ' Copies the video stream as is, encodes the audio to AAC, maps both inputs, and
            ' writes the strDate file in the Captured folder, overwriting any file of that name.
            proc3.StartInfo.Arguments = String.Format("-r " & fps & " -i """ & dirSource & "\Captured\Temp.mp4"" -i """ & dirSource & "\Captured\CapturedAudio.mp3"" -r " & fps & " -c:v copy -c:a aac -async " & fps & " -strict experimental -map 0 -map 1 -y """ & dirSource & "\Captured\" & strDate & ".mp4""")
            proc3.StartInfo.UseShellExecute = False
            proc3.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proc3.StartInfo.RedirectStandardInput = True
            proc3.StartInfo.RedirectStandardOutput = True
            proc3.StartInfo.CreateNoWindow = True
            proc3.Start()

            StopRec.Enabled = False
            StopRec.Visible = False

            ' Frame numbering restarts for the next recording, and the timer stops so the merge
            ' runs once per stop.
            fcounter = 1
            MediaMerger.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets 30 fps whatever the new state; Record_Click chooses the final rate and period when
    ''' recording starts.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        fps = 30
        CLoop = 333040
    End Sub

    ''' <summary>
    ''' The title picture gets the same drag handling as the form, since mouse events over it reach
    ''' the picture rather than the form.
    ''' </summary>
    Private Sub PicTitulo_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picTitulo.MouseDown
        drag = True
        dragOffsetX = Windows.Forms.Cursor.Position.X - Me.Left
        dragOffsetY = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub PicTitulo_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picTitulo.MouseMove

        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - dragOffsetY
            Me.Left = Windows.Forms.Cursor.Position.X - dragOffsetX
        End If

    End Sub
    Private Sub PicTitulo_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picTitulo.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' Only Temp.mp4 is deleted; the merged file and CapturedAudio.mp3 stay in the Captured folder.
    ''' </summary>
    Private Sub BtnDiscard_Click(sender As Object, e As System.EventArgs) Handles btnDiscard.Click
        If MessageBox.Show("A gravação atual será perdida! Deseja continuar?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If System.IO.File.Exists(dirSource & "\Captured\Temp.mp4") Then
                Kill(dirSource & "\Captured\Temp.mp4")
            End If
            Label6.Text = "00:00:00.000"
            Label4.Text = "-------------------"
            btnSave.Visible = False
            btnDiscard.Visible = False
            Record.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the merged file to a path the user picks, overwriting any file there. The suggested
    ''' name uses the time of the click, not strDate.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click

        Dim outputFile As String = Environment.GetFolderPath(Environment.SpecialFolder.MyVideos)
        Dim mResult As New DialogResult()
        Dim strFilename As String = Date.Now.ToString("ddMMMyyyy_HHmmss") & ".mp4"
        Dim initDir As String = Environment.GetFolderPath(Environment.SpecialFolder.MyVideos)

        With SaveFileDialog1
            .Title = "Salvar vídeo como..."
            .InitialDirectory = initDir
            .FileName = strFilename
            .Filter = ".mp4|*.mp4"
            .FilterIndex = 0
        End With

        mResult = SaveFileDialog1.ShowDialog()

        If mResult = Windows.Forms.DialogResult.OK Or mResult = Windows.Forms.DialogResult.Yes Then
            outputFile = SaveFileDialog1.FileName
            ' The merge into strDate's file may still be running when Save is clicked.
            proc3.WaitForExit()
            System.IO.File.Copy(dirSource & "\Captured\" & strDate & ".mp4", outputFile, True)
            Label6.Text = "00:00:00.000"
            Label4.Text = "-------------------"
            Record.Visible = True
            StopRec.Visible = False
            btnSave.Visible = False
            btnDiscard.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The title label gets the same drag handling as the form and the title picture.
    ''' </summary>
    Private Sub LblTitulo_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo.MouseDown
        drag = True
        dragOffsetX = Windows.Forms.Cursor.Position.X - Me.Left
        dragOffsetY = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub LblTitulo_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo.MouseMove

        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - dragOffsetY
            Me.Left = Windows.Forms.Cursor.Position.X - dragOffsetX
        End If

    End Sub
    Private Sub LblTitulo_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo.MouseUp
        drag = False
    End Sub

    Private Sub BtnMinimize_Click(sender As Object, e As System.EventArgs) Handles btnMinimize.Click
        WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' True when at least two screens exist. FMDINroTela becomes 1 when the window's centre X lies
    ''' past the first screen's width: first width 1920, left 2000 and width 300 give 2150, so 1.
    ''' </summary>
    Private Function fGetPosMonitor() As Boolean
        If Screen.AllScreens.Count >= 2 Then
            If (Location.X + (Size.Width \ 2)) > Screen.AllScreens(0).Bounds.Width Then
                FMDINroTela = 1
            Else
                FMDINroTela = 0
            End If
            Return True
        End If

        FMDINroTela = 0
        Return False
    End Function

    ''' <summary>
    ''' Recomputes capture size, offset, band height and rate for the chosen monitor. Index 1 uses
    ''' AllScreens(1), with the primary's width as its X offset; a 1920×1080 choice gives 2073600
    ''' pixels, above 921600, so 25 fps.
    ''' </summary>
    Private Sub CbMonitor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbMonitor.SelectedIndexChanged
        If cbMonitor.SelectedIndex <= 0 Then
            MW = Screen.PrimaryScreen.Bounds.Width
            MH = Screen.PrimaryScreen.Bounds.Height
            xPosPrim = 0
            yPosHPrim = 0
            AspectH = (Screen.PrimaryScreen.Bounds.Width / 1920 * 1080)
            ScreenSize = New Size(MW, MH)
        Else
            MW = Screen.AllScreens(1).Bounds.Width
            MH = Screen.AllScreens(1).Bounds.Height
            xPosPrim = Screen.PrimaryScreen.Bounds.Width
            yPosHPrim = Screen.PrimaryScreen.Bounds.Height
            AspectH = (Screen.AllScreens(1).Bounds.Width / 1920 * 1080)
            ScreenSize = New Size(MW, MH)
        End If
        totalp = MW * MH

        If totalp <= 921600 Then
            fps = 30
            CLoop = 333333
        Else
            fps = 25
            CLoop = 400000
        End If
    End Sub
End Class
