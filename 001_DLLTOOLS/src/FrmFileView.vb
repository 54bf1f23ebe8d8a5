' Shows a file in a borderless window that has its own title bar, close, minimize and resize
' labels, either in a PDF control or as plain text. Callers use the shared fileView method, which
' builds the form, sizes it, fills it, and shows it either modally or modelessly. The drag and
' resize handlers share the mouse offset fields, and each flag holds only between its label's
' MouseDown and MouseUp.
Imports System.IO

Public Class FrmFileView

    Private drag As Boolean
    Private rs As Boolean
    Private mousex As Integer
    Private mousey As Integer

    'minimize
    Private Sub LblMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    'zaverak
    Private Sub LblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblClose.Click
        Me.Close()
    End Sub

    'drag
    Private Sub LblHead_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Keeps the cursor's offset from the form's top-left corner, so moving the mouse moves the
        ' window without jumping.
        mousex = Cursor.Position.X - Left
        mousey = Cursor.Position.Y - Top
    End Sub

    Private Sub LblHead_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Top = Cursor.Position.Y - mousey
            Left = Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblHead_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub

    Private Sub LblResize_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseDown
        rs = True
        ' The offset is taken from width and height instead, so the bottom-right corner follows
        ' the cursor while resizing.
        mousex = Cursor.Position.X - Width
        mousey = Cursor.Position.Y - Height
    End Sub

    Private Sub LblResize_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseMove
        If rs Then
            Height = Cursor.Position.Y - mousey
            Width = Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub LblResize_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseUp
        rs = False
    End Sub

    'zmena nazvu formu
    Private Sub FrmFileView_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        ' The header label stands in for the missing system caption, so it copies every title
        ' change.
        LblHead.Text = Text
    End Sub


    'Zobrazeni souboru
    Public Shared Sub fileView(ByVal nadpis As String, ByVal soubor As String, ByVal cekat As Boolean, ByVal parentform As System.Windows.Forms.Form)


        ' A missing file is reported through FrmMsgBox.zprava and no window is created.
        If Not File.Exists(soubor) Then
            FrmMsgBox.zprava(nadpis, "Soubor " & soubor & " nebyl nalezen !", False, False, "CRITICAL")
        Else
            Try
                Dim vyx As New FrmFileView
                vyx.Text = nadpis

                'pdf
                If String.Equals(Path.GetExtension(soubor), ".pdf", StringComparison.OrdinalIgnoreCase) Then
                    vyx.TextView.Visible = False
                    vyx.PdfView.Visible = True
                    vyx.PdfView.Dock = DockStyle.Fill

                    'rozmery formu
                    'ladeni vysky a sirka formu podle PDF view]
                    'a4 jako default
                    vyx.Height = Screen.FromControl(parentform).WorkingArea.Height
                    ' Keeps an A4 aspect ratio (210 by 297) for the viewer, then adds the form's
                    ' own border width. For example, a viewer 990 pixels high gives 990*210/297 =
                    ' 700, plus the border.
                    vyx.Width = ((vyx.PdfView.Height * 210) / 297) + (vyx.Width - vyx.PdfView.Width)

                    ' Places the window flush against the right edge of the parent's screen.
                    vyx.Left = Screen.FromControl(parentform).WorkingArea.Left + Screen.FromControl(parentform).WorkingArea.Width - vyx.Width
                    vyx.Top = Screen.FromControl(parentform).WorkingArea.Top
                    vyx.StartPosition = FormStartPosition.Manual

                    vyx.PdfView.LoadFile(soubor)

                    'klasika
                Else
                    vyx.PdfView.Visible = False
                    vyx.TextView.Visible = True
                    vyx.TextView.Dock = DockStyle.Fill
                    'rozmery formu
                    vyx.Width = Screen.FromControl(parentform).WorkingArea.Width * 0.5
                    vyx.Height = Screen.FromControl(parentform).WorkingArea.Height * 0.5
                    vyx.StartPosition = FormStartPosition.CenterScreen

                    ' Turning every CRLF into LF first and then every LF into CRLF makes lone LFs
                    ' into CRLFs without doubling the existing ones. For example, "a CRLF b LF"
                    ' becomes "a CRLF b CRLF".
                    vyx.TextView.Text = Replace(Replace(My.Computer.FileSystem.ReadAllText(soubor, System.Text.Encoding.Default), vbCrLf, vbLf), vbLf, vbCrLf)
                    vyx.TextView.SelectionStart = 0
                    vyx.TextView.SelectionLength = 0
                End If

                ' Only a modal view is disposed here, once it closes. A modeless view stays open
                ' after this method returns.
                If cekat Then
                    vyx.ShowInTaskbar = False
                    vyx.ShowDialog()
                    vyx.Dispose()
                Else
                    vyx.ShowInTaskbar = True
                    vyx.Show()
                End If

            Catch ex As Exception
                ' If building, loading or showing fails, the file is passed to Process.Start with
                ' the argument "1". The wait only happens when cekat is set and a process object
                ' was returned.
                Dim proces As System.Diagnostics.Process = System.Diagnostics.Process.Start(soubor, CStr(1))
                If cekat AndAlso proces IsNot Nothing Then
                    proces.WaitForExit()
                End If
            End Try
        End If
    End Sub

End Class
