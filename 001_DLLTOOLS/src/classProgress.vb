' Positions a progress window on a screen's working area and refreshes its progress bar and two
' labels, optionally appending each message to a log file. The caller places the window with
' progressPositionX and progressPositionY, which read position codes against the screen object
' passed in. After that, zpracProgress is called repeatedly with a "phase/total" string and a
' percent within the current phase. It turns these into an overall percent and an elapsed-time
' text through formatovatCas.
Imports System.io
Public Class ClassProgress

    ''' <summary>
    ''' The first character picks the anchor: L for left, R for right, C for centre. If the rest is
    ''' numeric, it is taken as an absolute coordinate; otherwise the working area's edge is used.
    ''' For example, "R" with Left 0, Width 1920 and a window width of 300 gives 1620, and "R1000"
    ''' gives 700. A bare number "500" with width 300 gives 350. Any other non-numeric code keeps
    ''' the working area's Left.
    ''' </summary>
    Public Shared Function progressPositionX(ByVal pozicex, ByVal sirkaoknaukazatele, ByVal obrazovka)
        Dim levaHrana = obrazovka.WorkingArea.Left()
        Select Case Mid(pozicex, 1, 1)
            Case "L"
                If IsNumeric(Mid(pozicex, 2)) Then
                    'mid přesune okno relativně k levé hraně obrazovky, je třeba přičítat levou hranu obrazovky
                    levaHrana = CInt(Mid(pozicex, 2))
                Else
                    levaHrana = obrazovka.WorkingArea.Left()
                End If
            Case "R"
                If IsNumeric(Mid(pozicex, 2)) Then
                    'mid přesune okno relativně k levé hraně obrazovky, je třeba přičítat levou hranu obrazovky
                    levaHrana = CInt(Mid(pozicex, 2)) - sirkaoknaukazatele
                Else
                    levaHrana = obrazovka.WorkingArea.Left() + obrazovka.WorkingArea.Width - sirkaoknaukazatele
                End If

            ' With a number, "C800" and window width 200 give 800/2 + 100 = 500.
            Case "C"
                If IsNumeric(Mid(pozicex, 2)) Then
                    'mid přesune okno relativně k levé hraně obrazovky, je třeba přičítat levou hranu obrazovky
                    levaHrana = CInt(Mid(pozicex, 2)) / 2 + sirkaoknaukazatele / 2
                Else
                    levaHrana = obrazovka.WorkingArea.Left() + obrazovka.WorkingArea.Width / 2 - sirkaoknaukazatele / 2
                End If
            Case Else
                If IsNumeric(pozicex) Then
                    levaHrana = pozicex - (sirkaoknaukazatele / 2)
                End If
        End Select
        Return levaHrana
    End Function
    ''' <summary>
    ''' This mirrors progressPositionX with T, B and C. The start value is 1 rather than the working
    ''' area's Top, so an unrecognised non-numeric code yields 1. For example, "B" with Top 0,
    ''' Height 1040 and window height 100 gives 940.
    ''' </summary>
    Public Shared Function progressPositionY(ByVal pozicey, ByVal vyskaoknaukazatele, ByVal obrazovka)
        Dim horniHrana = 1
        Select Case Mid(pozicey, 1, 1)
            Case "T"
                If IsNumeric(Mid(pozicey, 2)) Then
                    'mid přesune okno relativně k levé hraně obrazovky, je třeba přičítat levou hranu obrazovky
                    horniHrana = CInt(Mid(pozicey, 2))
                Else
                    horniHrana = obrazovka.WorkingArea.Top()
                End If
            Case "B"
                If IsNumeric(Mid(pozicey, 2)) Then
                    'mid přesune okno relativně k levé hraně obrazovky, je třeba přičítat levou hranu obrazovky
                    horniHrana = CInt(Mid(pozicey, 2)) - vyskaoknaukazatele
                Else
                    horniHrana = obrazovka.WorkingArea.Top() + obrazovka.WorkingArea.Height - vyskaoknaukazatele
                End If

            Case "C"
                If IsNumeric(Mid(pozicey, 2)) Then
                    'mid přesune okno relativně k levé hraně obrazovky, je třeba přičítat levou hranu obrazovky
                    horniHrana = CInt(Mid(pozicey, 2)) / 2 + vyskaoknaukazatele / 2
                Else
                    horniHrana = obrazovka.WorkingArea.Top() + obrazovka.WorkingArea.Height / 2 - vyskaoknaukazatele / 2
                End If
            Case Else
                If IsNumeric(pozicey) Then
                    horniHrana = pozicey - (vyskaoknaukazatele / 2)
                End If
        End Select
        Return horniHrana
    End Function

    Public Shared Function zpracProgress(ByVal fazevypoctu As String, ByVal procenta As Double, ByVal text As String, _
        ByRef ukprogressbar As Object, ByRef uklabel As Object, ByRef uklabelt As Object, ByVal logfile As String, ByVal starttime As Date, ByVal prglognm As String) As String
        ' Any failure, such as a late-bound property missing on a passed object or the log file
        ' failing to open, skips to the next statement, so text is still returned.
        On Error Resume Next
        ' The phase is normalised to "k/n". A missing slash, a non-numeric part or a zero part
        ' becomes "1/1", and k greater than n is clamped to "n/n".
        If InStr(fazevypoctu, "/") = 0 Then fazevypoctu = "1/1"
        Dim aktualnifaze = Split(fazevypoctu, "/")
        If Not IsNumeric(aktualnifaze(0)) Or Not IsNumeric(aktualnifaze(1)) Then
            fazevypoctu = "1/1"
            aktualnifaze = Split(fazevypoctu, "/")
        ElseIf aktualnifaze(0) = 0 Or aktualnifaze(1) = 0 Then
            fazevypoctu = "1/1"
            aktualnifaze = Split(fazevypoctu, "/")
        ElseIf CDbl(aktualnifaze(0)) > CDbl(aktualnifaze(1)) Then
            fazevypoctu = aktualnifaze(1) & "/" & aktualnifaze(1)
            aktualnifaze = Split(fazevypoctu, "/")
        End If
        Dim z, uhelcelkemproslidy, celkemproslidy, procentohotovo, LOGF, timesec, readabletimeHMS, moznacasovyodhad
        ' Finished phases count as whole shares, and the current phase adds its share scaled by
        ' procenta. For example, "2/4" at 50 gives 25 + 12.5 = 37.5.
        uhelcelkemproslidy = (aktualnifaze(0) - 1) / aktualnifaze(1) * 100
        celkemproslidy = uhelcelkemproslidy + procenta * (1 / aktualnifaze(1))
        ukprogressbar.Value = celkemproslidy
        If text <> "" Then
            uklabel.Text = prglognm & " - probíhá: " & Mid(text, 1, 50) & "..."
        Else
            uklabel.Text = prglognm
        End If
        ' The log is opened, written and closed on every call, and line breaks in text are
        ' flattened to spaces so each entry stays on one line.
        If logfile <> "" Then
            LOGF = FreeFile()
            FileOpen(LOGF, logfile, OpenMode.Append)
            z = Replace(text, vbNewLine, " ")
            z = Replace(z, vbLf, " ")
            PrintLine(LOGF, Format(Now, "dd.MM.yyyy HH:mm:ss") & " " & prglognm & ": " & z)
            FileClose(LOGF)
        End If
        timesec = DateDiff(DateInterval.Second, starttime, Now)
        readabletimeHMS = formatovatCas(timesec)
        ' Remaining time is scaled from elapsed time by the percent left. For example, 30 s at
        ' 37.5 % gives 30 × 62.5 / 37.5 = 50 s.
        If celkemproslidy > 0 Then
            moznacasovyodhad = (timesec * (100 - celkemproslidy)) / celkemproslidy
            moznacasovyodhad = formatovatCas(moznacasovyodhad)
        Else
            moznacasovyodhad = "?"
        End If
        procentohotovo = Math.Round(celkemproslidy)
        ' An empty text clears the timing label instead of showing the phase.
        If text <> "" Then
            uklabelt.Text = "čas zpracování: " & readabletimeHMS & ", zpracováno: " & procentohotovo & " %, probíhá fáze výpočtu: " & fazevypoctu
        Else
            uklabelt.Text = ""
        End If
        Return text
    End Function

    ''' <summary>
    ''' Seconds are truncated to whole units. Under 60 gives seconds, under 3600 gives minutes, and
    ''' otherwise hours:minutes, so 3725 gives "1:02 hod".
    ''' </summary>
    Private Shared Function formatovatCas(ByVal timesec As Double) As String
        Dim readabletimeHMS
        If timesec < 60 Then
            readabletimeHMS = CStr(Int(timesec)) & " s"
        ElseIf timesec < 3600 Then
            readabletimeHMS = CStr(Int(timesec / 60)) & " min"
        Else
            readabletimeHMS = CStr(Int(timesec / 3600)) & ":" & Format(Int((timesec - Int(timesec / 3600) * 3600) / 60), "00") & " hod"
        End If
        Return readabletimeHMS
    End Function

End Class
