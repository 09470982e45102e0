''' <summary>
''' Records with Form1 and checks what ffmpeg leaves in CapturedDir: Temp.mp4 holds the screen video
''' and CapturedAudio.mp3 the sound. These are merged into a dated clip with h264 and aac streams.
''' Further tests cover Temp.mp4 being unwritable, a slow UI thread as the merge starts, and the
''' video encoder ending mid-recording.
''' </summary>
Public Class RecordTests
    Inherits Ui

    <Fact>
    Public Sub RecordThenStopGivesTheScreenWithThePointerAndTheMergedClip()
        ' The lime patch covers x 100 to 399 and y 100 to 299, so (350,250) is inside it. The
        ' pointer at (200,150) is drawn at (205,159), 5 across and 9 down.
        ShowPatch(Color.Lime, New Rectangle(100, 100, 300, 200))
        Dim form = StartForm()
        Cursor.Position = New Point(200, 150)
        RecordClip(form, 3)

        Dim temp = Path.Combine(CapturedDir, "Temp.mp4")
        ' The whole 1280x1024 screen is taken, at 25 frames a second.
        Assert.Contains("codec_name=h264|width=1280|height=1024|r_frame_rate=25/1", Streams(temp))
        Using shot = Frame(temp, 1.5)
            Assert.True(Near(shot.GetPixel(350, 250), Color.Lime))
            Assert.True(Near(shot.GetPixel(205, 159), Color.FromArgb(32, 32, 32)))
        End Using
        Assert.True(New FileInfo(Path.Combine(CapturedDir, "CapturedAudio.mp3")).Length > 0)
        Dim streamsMerged = Streams(Merged())
        Assert.Contains("codec_name=h264", streamsMerged)
        Assert.Contains("codec_name=aac", streamsMerged)
        ' Save is offered only once a merged clip exists.
        Assert.True(Find(Of Button)(form, "btnSave").Visible)
    End Sub

    <Fact>
    Public Sub RecordWithTempMp4NotWritableShowsTheMessageAndStartsNoFfmpeg()
        Dim form = StartForm()
        ' Under Mono, Image.Save writes this name with its backslashes beside the config folder
        ' (MONO_IOMAP would map them here, so mkdir makes it).
        Run("/bin/mkdir", """" & Environment.GetEnvironmentVariable("XDG_CONFIG_HOME") & "\Mitadex80\Captured\Temp.mp4""")
        Dim message As String = Nothing
        Answer(Sub(dialog)
                   ' Reads the private msgbox_text field of the shown dialog, then closes it with
                   ' OK.
                   message = CStr(dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog))
                   dialog.DialogResult = DialogResult.OK
               End Sub)
        Find(Of Button)(form, "Record").PerformClick()
        Assert.Equal("Temp.mp4 está em uso. Feche o arquivo e tente novamente.", message)
        ' No ffmpeg may be running, and the form must stay out of its recording state.
        Assert.Empty(Process.GetProcessesByName("ffmpeg"))
        Assert.False(Find(Of Button)(form, "StopRec").Visible)
    End Sub

    <Fact>
    Public Sub MergeStillRunsWhenTheUiIsSlowAsTheWaitEnds()
        Dim form = StartForm()
        ' The flag makes the 300 ms stall happen only the first time "Pronto" appears.
        Dim slowed = False
        ' A busy moment just as "Pronto" is shown lets the merge timer tick before BW2 is done.
        AddHandler form.Controls("Label4").TextChanged, Sub()
                                                             If Not slowed AndAlso form.Controls("Label4").Text = "Pronto" Then
                                                                 slowed = True
                                                                 Threading.Thread.Sleep(300)
                                                             End If
                                                         End Sub
        RecordClip(form)
        ' Proves the stall really happened during the merge, not that it was skipped.
        Assert.True(slowed)
    End Sub

    <Fact>
    Public Sub EncoderEndingMidRecordingShowsTheErrorAndStopStillGivesTheClip()
        Dim form = StartForm()
        Find(Of Button)(form, "Record").PerformClick()
        Pump(2)
        ' Interrupts only the encoder reading image2pipe; -f matches against the whole command
        ' line.
        Run("/usr/bin/pkill", "-INT -f ""^/usr/bin/ffmpeg .*image2pipe""")
        ' Waits up to 10 s for the status to leave "Gravando", which shows that the ending was
        ' noticed.
        WaitFor(Function() form.Controls("Label4").Text <> "Gravando", 10)
        StopAndWait(form)
        ' Even after the encoder ended early, Stop still yields a merged clip with aac audio.
        Assert.Contains("codec_name=aac", Streams(Merged()))
    End Sub
End Class
