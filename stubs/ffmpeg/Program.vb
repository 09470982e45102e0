' Stand-in for the Windows build of ffmpeg.exe that HGravaTela bundles in My.Resources.ffmpeg.
' It is a managed .exe, so that Mono starts it from Captured\ffmpeg.exe without a run bit, and
' hands each run on to Debian's ffmpeg with the same arguments, except that Windows paths get
' slashes and the DirectShow sound device becomes a silent source read in real time.
Module Program

    Function Main(ByVal args As String()) As Integer
        Dim parts As New List(Of String)
        Dim i As Integer = 0
        Do While i < args.Length
            If args(i) = "-f" AndAlso i + 3 < args.Length AndAlso args(i + 1) = "dshow" AndAlso args(i + 2) = "-i" AndAlso args(i + 3).StartsWith("audio=") Then
                parts.AddRange({"-re", "-f", "lavfi", "-i", "anullsrc=r=44100:cl=stereo"})
                i += 4
            Else
                parts.Add(args(i).Replace("\", "/"))
                i += 1
            End If
        Loop

        Dim info As New ProcessStartInfo("/usr/bin/ffmpeg")
        info.UseShellExecute = False
        info.Arguments = String.Join(" ", parts.Select(Function(p) """" & p.Replace("""", "\""") & """"))
        Using run As Process = Process.Start(info)
            run.WaitForExit()
            Return run.ExitCode
        End Using
    End Function
End Module
