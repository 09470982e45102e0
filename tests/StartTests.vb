''' <summary>
''' On start, Form1 writes its bundled ffmpeg into CapturedDir byte for byte, and on one tall screen
''' it shows the band option.
''' </summary>
Public Class StartTests
    Inherits Ui

    <Fact>
    Public Sub ShownFormWritesTheBundledFfmpegAndOffersTheBandOnATallScreen()
        Dim form = StartForm()
        Dim bundled = New Resources.ResourceManager("HGravaTela.Resources", GetType(Form1).Assembly).GetObject("ffmpeg")
        Assert.Equal(CType(bundled, Byte()), File.ReadAllBytes(Path.Combine(CapturedDir, "ffmpeg.exe")))
        Assert.True(Find(Of CheckBox)(form, "CheckBox2").Visible)
        ' With one screen, both the monitor list and its label stay hidden.
        Assert.False(Find(Of ComboBox)(form, "cbMonitor").Visible)
        Assert.False(Find(Of Label)(form, "lblMonitor").Visible)
    End Sub
End Class
