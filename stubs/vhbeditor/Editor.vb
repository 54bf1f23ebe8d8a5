' STAND-IN: replaces vhbeditor.exe, the outside editor of a task's data that the UI starts from an
' EDIT entry of prg.cfg (ModulePublic.editor, through spustitAplikaci, which waits for it to end).
' The editor itself is not rebuilt: this plain window shows the arguments it was given and the files
' of the task folder (the first argument). Closing the window ends the editor. It writes nothing, so
' an entry with "mode=check" finds no check protocol.
Imports System.IO

Module Editor
    Sub Main(ByVal args() As String)
        Dim okno As New Form With {.Text = "vhbeditor", .Width = 520, .Height = 360, .StartPosition = FormStartPosition.CenterScreen}
        Dim text As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
        text.Text = "Parametry: " & String.Join(" ", args)
        If args.Length > 0 AndAlso Directory.Exists(args(0)) Then
            text.AppendText(vbCrLf & "Úloha: " & args(0) & vbCrLf & String.Join(vbCrLf, Directory.GetFiles(args(0)).Select(Function(f) Path.GetFileName(f))))
        End If
        okno.Controls.Add(text)
        Application.Run(okno)
    End Sub
End Module
