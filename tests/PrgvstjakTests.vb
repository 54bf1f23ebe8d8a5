Imports System.IO
Imports Xunit

''' <summary>
''' Runs PRGVSTJAK.exe in N mode with every option N, using PRGAGREG's configuration, and expects no
''' uloha.err and a log ending in its closing line.
''' </summary>
Public Class PrgvstjakTests
    <Fact>
    Public Sub NModeWithNoComputationEndsWithoutErr()
        Dim app = AppFolder(PrgagregTests.Cfg)
        Dim task = NewFolder()
        ' Distances N, input type N, the five checkboxes N.
        Run(app, "PRGVSTJAK.exe", task, "N", "N", "N", "N", "N", "N", "N", "N", "N")
        Assert.False(File.Exists(Path.Combine(task, "uloha.err")))
        Assert.EndsWith("PRGVSTJAK: konec zpracování", File.ReadAllLines(Path.Combine(task, "uloha.log")).Last())
    End Sub
End Class
