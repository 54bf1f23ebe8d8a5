Imports System.IO
Imports Xunit

' Runs a suite program as the UI does: its exe in a folder with its own prg.cfg, in N mode.
Public Module Prg
    Public ReadOnly RepoBin As String = FindBin()

    Private Function FindBin() As String
        Dim d = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        While Not File.Exists(Path.Combine(d, "Directory.Build.props"))
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return Path.Combine(d, "bin")
    End Function

    ''' <summary>A fresh folder holding the suite's exes and dlls and the given prg.cfg.</summary>
    Public Function AppFolder(ByVal cfg As String) As String
        Dim dir = NewFolder()
        For Each f In Directory.GetFiles(RepoBin)
            If f.EndsWith(".exe") Or f.EndsWith(".dll") Or f.EndsWith(".config") Then File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        File.WriteAllText(Path.Combine(dir, "prg.cfg"), cfg)
        Return dir
    End Function

    Public Function NewFolder() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "vstools-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>Starts exe with the arguments, without waiting.</summary>
    Public Function Start(ByVal appDir As String, ByVal exe As String, ByVal ParamArray args() As String) As Process
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(appDir, exe) & """ " & String.Join(" ", args.Select(Function(a) """" & a & """")))
        psi.UseShellExecute = False
        psi.WorkingDirectory = appDir
        Return Process.Start(psi)
    End Function

    ''' <summary>Starts exe with the arguments and waits; returns the exit code.</summary>
    Public Function Run(ByVal appDir As String, ByVal exe As String, ByVal ParamArray args() As String) As Integer
        Using p = Start(appDir, exe, args)
            Assert.True(p.WaitForExit(120000), exe & " did not end")
            Return p.ExitCode
        End Using
    End Function
End Module
