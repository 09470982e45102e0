''' <summary>
''' Drives Form1 through what happens after a clip exists: saving, discarding and closing, dragging
''' and minimizing the window, the band that follows the pointer, and picking a second monitor. Each
''' test gets a fresh form and folder from StartForm. Any dialog a click opens is modal, so its
''' answer is queued with Reply or Answer before the click. The result is then read from the visible
''' buttons, the label texts and the files in CapturedDir.
''' </summary>
Public Class JobTests
    Inherits Ui

    ''' <summary>
    ''' Yields every descendant of parent that is a T, depth first, each match before its own
    ''' children; parent itself is never included. Used to reach controls in a dialog whose names
    ''' are not known.
    ''' </summary>
    Private Shared Function All(Of T As Control)(parent As Control) As IEnumerable(Of T)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) If(TypeOf c Is T, {CType(c, T)}, {}).Concat(All(Of T)(c)))
    End Function

    <Fact>
    Public Sub SaveCopiesTheClipWhereTheDialogSaysAndCancelKeepsIt()
        Dim form = StartForm()
        RecordClip(form)
        ' The target is in the folder above CapturedDir, so Merged() still finds exactly one clip
        ' besides Temp.mp4 after the save.
        Dim target = Path.Combine(Path.GetDirectoryName(CapturedDir), "saved.mp4")

        ' Queued before the click, because the save dialog blocks inside PerformClick until the
        ' timer answers it.
        Reply(DialogResult.Cancel)
        Find(Of Button)(form, "btnSave").PerformClick()
        Assert.True(Find(Of Button)(form, "btnSave").Visible)
        Assert.False(File.Exists(target))

        Answer(Sub(dialog)
                   ' The file name box is taken to be the dialog's only editable combo box; Single
                   ' fails if there is none or more than one.
                   All(Of ComboBox)(dialog).Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = target
                   ' The ampersand is stripped because the button text may carry a mnemonic
                   ' marker.
                   All(Of Button)(dialog).Single(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
               End Sub)
        Find(Of Button)(form, "btnSave").PerformClick()
        Assert.Equal(File.ReadAllBytes(Merged()), File.ReadAllBytes(target))
        ' A successful save returns the form to its starting state: Record is shown, Save and
        ' Discard are hidden, and the time label is zeroed.
        Assert.True(Find(Of Button)(form, "Record").Visible)
        Assert.False(Find(Of Button)(form, "btnSave").Visible)
        Assert.False(Find(Of Button)(form, "btnDiscard").Visible)
        Assert.Equal("00:00:00.000", form.Controls("Label6").Text)
    End Sub

    <Fact>
    Public Sub DiscardAsksAndYesDeletesTheClipWhileNoKeepsIt()
        Dim form = StartForm()
        RecordClip(form)
        Dim temp = Path.Combine(CapturedDir, "Temp.mp4")

        ' No must leave Temp.mp4 and the Discard button untouched.
        Reply(DialogResult.No)
        Find(Of Button)(form, "btnDiscard").PerformClick()
        Assert.True(File.Exists(temp))
        Assert.True(Find(Of Button)(form, "btnDiscard").Visible)

        Reply(DialogResult.Yes)
        Find(Of Button)(form, "btnDiscard").PerformClick()
        Assert.False(File.Exists(temp))
        Assert.True(Find(Of Button)(form, "Record").Visible)
        Assert.False(Find(Of Button)(form, "btnSave").Visible)
        ' After a discard, the status label goes back to its dashes.
        Assert.Equal("-------------------", form.Controls("Label4").Text)
    End Sub

    <Fact>
    Public Sub CloseWithoutAClipClosesAtOnce()
        Dim form = StartForm()
        ' A No is queued, yet the form is disposed; since No keeps the window when a question is
        ' asked, this shows that no question came up.
        Reply(DialogResult.No)
        Find(Of Button)(form, "btnClose").PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub CloseWithAnUnsavedClipAsksAndNoKeepsTheWindow()
        Dim form = StartForm()
        RecordClip(form)
        Reply(DialogResult.No)
        Find(Of Button)(form, "btnClose").PerformClick()
        Assert.False(form.IsDisposed)
        Assert.True(form.Visible)
    End Sub

    <Fact>
    Public Sub DragByTheFormTheTitleBarOrTheTitleMovesTheWindowAndMinimizeMinimizes()
        Dim form = StartForm()
        ' Three grips are tried: the bare form at (3,60), the title bar at (450,5), and a point 20
        ' across and 5 down inside lblTitulo. Each drag of (-100,-50) must move the window by
        ' exactly that much.
        For Each grip In {New Point(3, 60), New Point(450, 5), form.Controls("lblTitulo").Location + New Size(20, 5)}
            Dim start = form.Location
            Dim at = form.PointToScreen(grip)
            ' Real X pointer events with pauses between them; Run keeps pumping messages while
            ' xdotool runs, so the form handles the drag as it happens.
            Run("/usr/bin/xdotool", String.Format("mousemove {0} {1} sleep 0.3 mousedown 1 sleep 0.3 mousemove {2} {3} sleep 0.3 mouseup 1 sleep 0.3", at.X, at.Y, at.X - 100, at.Y - 50))
            Pump(0.3)
            Assert.Equal(start + New Size(-100, -50), form.Location)
        Next
        ' Only a window manager minimizes a window on X.
        Dim manager = Process.Start("/usr/bin/openbox")
        Try
            ' Gives openbox time to start and take over the window before minimize is asked for.
            Pump(1)
            Find(Of Button)(form, "btnMinimize").PerformClick()
            WaitFor(Function() form.WindowState = FormWindowState.Minimized, 5)
        Finally
            ' Killed even when the wait fails, so later tests do not run under a window manager.
            manager.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub BandFollowsThePointerBetweenTheBarsWhileRecording()
        ShowPatch(Color.Blue, New Rectangle(0, 0, 1280, 60))
        ' The yellow strip starts at screen row 304, so it lies under frame row 20 once the band
        ' is at its lowest.
        ShowPatch(Color.Yellow, New Rectangle(0, 304, 1280, 60))
        Dim form = StartForm()
        Find(Of CheckBox)(form, "CheckBox2").Checked = True
        ' A pointer at row 40 is near the top, so the band should start against the blue strip.
        Cursor.Position = New Point(640, 40)
        Find(Of Button)(form, "Record").PerformClick()
        Pump(1.5)
        Assert.True(Shown("TopBar") AndAlso Shown("BottomBar"))
        ' Row 1010 is near the bottom of the 1024-row screen, so the band must follow the pointer
        ' down.
        Cursor.Position = New Point(100, 1010)
        Pump(1.5)
        StopAndWait(form)
        Assert.False(Shown("TopBar") OrElse Shown("BottomBar"))

        Dim temp = Path.Combine(CapturedDir, "Temp.mp4")
        ' Row 20 of a frame is screen row bdr + 20: 20 with the pointer near the top, 324 when low.
        Using high = Frame(temp, 1), low = Frame(temp, -0.2)
            ' The frame 1 s in shows the band with the pointer still high. The frame 0.2 s before
            ' the end shows it after the move.
            Assert.True(Near(high.GetPixel(100, 20), Color.Blue))
            Assert.True(Near(low.GetPixel(100, 20), Color.Yellow))
        End Using
    End Sub

    <Fact, Trait("Screens", "2")>
    Public Sub SecondMonitorIsOfferedAndRecordsItWithThePointer()
        ShowPatch(Color.Lime, New Rectangle(1280, 0, 1024, 768))
        Dim form = StartForm()
        Dim monitors = Find(Of ComboBox)(form, "cbMonitor")
        Assert.True(monitors.Visible AndAlso Find(Of Label)(form, "lblMonitor").Visible)
        ' Two screens give the items "1" and "2".
        Assert.Equal({"1", "2"}, monitors.Items.Cast(Of String)())
        monitors.SelectedIndex = 1
        Cursor.Position = New Point(1280 + 300, 400)
        RecordClip(form, 2)

        Dim temp = Path.Combine(CapturedDir, "Temp.mp4")
        Assert.Contains("width=1024|height=768", Streams(temp))
        ' A 1024x768 screen is taken from row bdr = (768 - 576) / 2 = 96 on.
        Using shot = Frame(temp, 1)
            Assert.True(Near(shot.GetPixel(600, 300), Color.Lime))
            ' The pointer at screen (1580,400) is at (300,400) on monitor 2. In the frame it sits
            ' at row 400 - 96 = 304, and the dark grey pointer pixel checked is 5 across and 9
            ' down from it: (305,313).
            Assert.True(Near(shot.GetPixel(305, 400 - 96 + 9), Color.FromArgb(32, 32, 32)))
        End Using
    End Sub
End Class
