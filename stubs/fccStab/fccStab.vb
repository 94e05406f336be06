' Stand-in for fccStab.exe, another program of the system that fccWatcher starts from its own
' folder. It does none of that program's work: it only stays running while fccWatcher runs.
Module fccStab

    Public Sub Main()
        ' fccWatcher runs under Mono, so it is found by its command line.
        Do
            System.Threading.Thread.Sleep(1000)
        Loop While WatcherRunning()
    End Sub

    Private Function WatcherRunning() As Boolean
        For Each Proc As String In System.IO.Directory.GetDirectories("/proc")
            Try
                If System.IO.File.ReadAllText(Proc & "/cmdline").Contains("fccWatcher.exe") Then Return True
            Catch ex As Exception
                ' 終了したプロセス、プロセス以外のフォルダ
            End Try
        Next
        Return False
    End Function

End Module
