Imports DLLTOOLS.ClassIO
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form



#Region " Windows Form Designer generated code "


#End Region

    'odstraneni radku ulohy ze souboru
    Public Function ulohaRemove(soubor, uloha, hlavniuloha, tabulka) As String
        Dim a As Object, b As Object, c As Object
        Dim hlavicka As Object
        Dim radky() As Object, radek As Object, radky2() As Object, cislo As Object
        Dim obsah As Object, zapsat As Object, i As Object

        'nacteni prvniho radku
        hlavicka = nacistHlavicku(soubor)
        'rozdeleni hlavicky na pole
        radky = Split(hlavicka, odd)
        ' Builds a row with as many fields as the header, each set to "C".
        For b = 0 To UBound(radky)
            radky(b) = "C"
        Next b
        'vytvoreni noveho radku
        radek = Join(radky, odd)
        'nacteni obsahu souboru, krome uvodni radky a ulozeni do pole
        obsah = nacistSoubor(soubor, hlavicka, radek, odd, -1, LblUkN)
        'validace zda je neco nacteno
        If UBound(obsah) = -1 Then
            ' Returns before the header is rewritten, so the file stays unchanged.
            Return "ERR"
        End If
        'ziskani zaskrtnutych policek tabulky (8. policko) do pole radky2
        For a = 0 To UBound(ulohasoubory, 2)
            ' The loop does not exit on a match, so the last matching table supplies the flags.
            If ulohasoubory(6, a) = tabulka Then
                radky2 = Split(ulohasoubory(8, a), ";")
            End If
        Next a
        'pole se zkrati o 2 policka, porovnava se az od sloupce 2
        ReDim Preserve radky2(UBound(obsah) - 2)
        'zapsani hlavicky do souboru
        zapsatHlavicku(soubor, odd, hlavicka)

        ' The contents are already held in obsah, so kept rows are appended after the header in
        ' their original order.
        cislo = FreeFile()
        'otevreni souboru pro pripisovani na konec
        FileOpen(cislo, soubor, OpenMode.Append)
        For b = 0 To UBound(obsah, 2)
            zapsat = False
            'kontrola zda radek patri k mazane uloze
            If tabulka = vbNullString Then
                If obsah(0, b) <> uloha Then zapsat = True
            ElseIf obsah(0, b) <> uloha And obsah(0, b) <> hlavniuloha Then
                zapsat = True
            ElseIf obsah(0, b) = hlavniuloha Then
                ' A main-task row is kept only if some row of a third task equals it in every
                ' column flagged "Y". The first mismatch jumps to L1 and tries the next candidate
                ' row.
                For c = 0 To UBound(obsah, 2)
                    If obsah(0, c) <> hlavniuloha And obsah(0, c) <> uloha Then
                        ' The first index of obsah is the column and the second is the row. Column
                        ' 0 holds the task, and flag a-2 belongs to column a, so flag 0 covers
                        ' column 2.
                        For a = 2 To UBound(obsah)
                            If radky2(a - 2) = "Y" Then
                                If obsah(a, c) <> obsah(a, b) Then GoTo L1
                            End If
                        Next a
                        zapsat = True
                        Exit For
                    End If
L1:
                Next c
            End If
            If zapsat = True Then
                i = obsah(0, b)
                'spojeni vsech sloupcu radku
                For c = 1 To UBound(obsah)
                    i = i & odd & obsah(c, b)
                Next c
                'ulozeni noveho retezce na konec souboru
                PrintLine(cislo, i)
            End If
        Next b
        FileClose(cislo)
        Return "OK"
    End Function

    Private Sub LblUk_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUk.TextChanged
        ' Lets the label's new text paint while a long loop is running.
        System.Windows.Forms.Application.DoEvents()
        Refresh()
    End Sub
    Private Sub LblUkN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblUkN.TextChanged
        System.Windows.Forms.Application.DoEvents()
        Refresh()
    End Sub

    Private Sub LblMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblMin.Click
        WindowState = System.Windows.Forms.FormWindowState.Minimized
    End Sub
    Private Sub LblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblClose.Click
        Close()
    End Sub
    Private Sub LblHead_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True                                                 'Sets drag to true
        ' Stores the cursor's offset inside the form, so the form keeps that offset while it is
        ' dragged.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left 'Sets mousex to the current position of the mouse pointer minus the left of the form
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top   'Sets mousey to the current position of the mouse pointer minus the top of the form
    End Sub
    Private Sub LblHead_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then                                          'If the mouse is the drag variable (if it is being held down) then run this code
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey 'Sets the form's top to the current mouse pointer position minus the number we retrieved earlier
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub LblHead_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False                                                'Sets drag to false so the form does not move with the mouse
    End Sub
    Private Sub FrmMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        LblHead.Text = Text
    End Sub
End Class
