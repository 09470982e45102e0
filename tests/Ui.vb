' Drives Form1 on the Xvfb screen as a user would, pumping the message loop of the test's thread.
Public MustInherit Class Ui
    Implements IDisposable

    Protected CapturedDir As String
    Private ReadOnly answers As New List(Of Timer)

    ' Form1 takes its folder from ApplicationData ($XDG_CONFIG_HOME) when it is made: a new one a test.
    Protected Function StartForm() As Form1
        Dim config = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "config")
        Directory.CreateDirectory(config)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", config)
        CapturedDir = Path.Combine(config, "Mitadex80", "Captured")
        Dim form As New Form1
        form.Show()
        Pump(0.5)
        Return form
    End Function

    Protected Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls(name), T)
    End Function

    Protected Shared Function Shown(name As String) As Boolean
        Return Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = name AndAlso f.Visible)
    End Function

    Protected Shared Sub Pump(seconds As Double)
        Dim until = Date.Now.AddSeconds(seconds)
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Protected Shared Sub WaitFor(done As Func(Of Boolean), Optional seconds As Double = 60)
        Dim until = Date.Now.AddSeconds(seconds)
        Do Until done()
            Assert.True(Date.Now < until, "timed out")
            Pump(0.01)
        Loop
    End Sub

    ' Stop, then wait until the merge into <date>.mp4 has run and no ffmpeg is left.
    Protected Sub StopAndWait(form As Form1)
        Find(Of Button)(form, "StopRec").PerformClick()
        WaitFor(Function() Directory.GetFiles(CapturedDir, "*.mp4").Length = 2 AndAlso
                    Process.GetProcessesByName("ffmpeg").Length = 0 AndAlso form.Controls("Label4").Text = "Pronto")
    End Sub

    ' The clip that the merge wrote beside Temp.mp4.
    Protected Function Merged() As String
        Return Directory.GetFiles(CapturedDir, "*.mp4").Single(Function(f) Not f.EndsWith("Temp.mp4"))
    End Function

    Protected Sub RecordClip(form As Form1, Optional seconds As Double = 1)
        Find(Of Button)(form, "Record").PerformClick()
        Pump(seconds)
        StopAndWait(form)
    End Sub

    ' ShowDialog runs a loop of its own, so the next dialog is answered from a timer on this thread.
    Protected Sub Answer(act As Action(Of Form))
        Dim known = Application.OpenForms.Cast(Of Form).ToList()
        Dim timer As New Timer With {.Interval = 200}
        answers.Add(timer)
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso Not known.Contains(f))
                                   If dialog IsNot Nothing Then
                                       timer.Stop()
                                       act(dialog)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    Protected Sub Reply(result As DialogResult)
        Answer(Sub(dialog) dialog.DialogResult = result)
    End Sub

    ' A plain window of one colour, for the frames to show.
    Protected Shared Sub ShowPatch(color As Color, bounds As Rectangle)
        Dim patch As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual, .BackColor = color, .ShowInTaskbar = False}
        patch.Show()
        patch.Bounds = bounds
        Pump(0.3)
    End Sub

    Protected Shared Function Run(file As String, args As String) As String
        Dim info As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(info)
            Do Until p.WaitForExit(10)
                Application.DoEvents()
            Loop
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    Protected Shared Function Streams(video As String) As String
        Return Run("/usr/bin/ffprobe", "-v error -show_entries stream=codec_name,width,height,r_frame_rate -of compact=p=0 """ & video & """")
    End Function

    ' One frame of a video, at a time from its start (or from its end, when negative).
    Protected Shared Function Frame(video As String, at As Double) As Bitmap
        Dim png = Path.GetTempFileName() & ".png"
        Run("/usr/bin/ffmpeg", String.Format(Globalization.CultureInfo.InvariantCulture, "-v error -y {0} {1} -i ""{2}"" -frames:v 1 ""{3}""", If(at < 0, "-sseof", "-ss"), at, video, png))
        Using picture = Image.FromFile(png)
            Return New Bitmap(picture)
        End Using
    End Function

    Protected Shared Function Near(actual As Color, expected As Color) As Boolean
        Return Math.Abs(CInt(actual.R) - expected.R) < 40 AndAlso Math.Abs(CInt(actual.G) - expected.G) < 40 AndAlso Math.Abs(CInt(actual.B) - expected.B) < 40
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        answers.ForEach(Sub(t) t.Dispose())
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Pump(0.2)
    End Sub
End Class
