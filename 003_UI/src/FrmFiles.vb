' Shows a checked list of files and a list of text items, reports which close label was used
' through Tag, and lets the user move and resize the form by dragging labels. Moving and resizing
' share mousex and mousey: mouse-down stores a cursor offset, and mouse-move applies it while the
' matching flag is set. The size summary is rebuilt on load and on each selection change, using
' the folder path kept in the file list's Tag.
Imports System.IO
Public Class FrmFiles
    Dim drag As Boolean
    Dim rs As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    Private Sub LblCloseCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LblCloseCancel.Click
        ' Tag records how the form was closed: "CANCEL" here, "OK" for the other label.
        Tag = "CANCEL"
        Me.Close()
    End Sub
    Private Sub LblCloseOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LblCloseOk.Click
        Tag = "OK"
        Me.Close()
    End Sub

    Private Sub LblHead_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseDown
        drag = True
        ' Offset from the form's corner keeps the grab point under the cursor: cursor X 500 with
        ' Left 400 gives 100, so cursor 550 moves Left to 450.
        mousex = Cursor.Position.X - Me.Left
        mousey = Cursor.Position.Y - Me.Top
    End Sub
    Private Sub LblHead_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseMove
        If drag Then
            Me.Top = Cursor.Position.Y - mousey
            Me.Left = Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub LblHead_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblHead.MouseUp
        drag = False
    End Sub

    Private Sub LblResize_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseDown
        rs = True
        ' Here the offset is cursor minus size: cursor X 800 with Width 600 gives 200, so cursor
        ' 850 makes Width 650.
        mousex = Cursor.Position.X - Me.Width
        mousey = Cursor.Position.Y - Me.Height
    End Sub
    Private Sub LblResize_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseMove
        If rs Then
            Me.Height = Cursor.Position.Y - mousey
            Me.Width = Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub LblResize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblResize.MouseUp
        rs = False
    End Sub

    Private Sub FrmFiles_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
        ' The header label mirrors the caption.
        Me.LblHead.Text = Me.Text
    End Sub

    Private Sub ChkLstBoxFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkLstBoxFiles.SelectedIndexChanged
        souboryInfo()
    End Sub

    ''' <summary>
    ''' Builds each path as the Tag path, "\" and the item text, then sums the file lengths for all
    ''' items and for the checked ones; FileInfo.Length throws when no file exists at that path.
    ''' </summary>
    Private Sub souboryInfo()
        Dim i
        Dim Dirpath As Object = ChkLstBoxFiles.Tag
        Dim count As Object = ChkLstBoxFiles.Items.Count
        Dim Ccount As Object = ChkLstBoxFiles.CheckedItems.Count
        Dim AllSize As Object = 0
        Dim CheckSize As Object = 0
        Dim file As IO.FileInfo
        Dim sfile As IO.FileInfo
        For i = 0 To count - 1
            file = New IO.FileInfo(Dirpath & "\" & ChkLstBoxFiles.Items(i))
            AllSize = AllSize + file.Length
        Next i
        For i = 0 To Ccount - 1
            sfile = New IO.FileInfo(Dirpath & "\" & ChkLstBoxFiles.CheckedItems(i))
            CheckSize = CheckSize + sfile.Length
        Next i
        ' Dividing by 1024 twice turns bytes into MB: 3,145,728 bytes gives 3.
        AllSize = AllSize / 1024 / 1024
        CheckSize = CheckSize / 1024 / 1024
        LblFilesInfo.Text = "Vybráno " & Ccount & " souborů (" & Format(CheckSize, "# ##0.0") & " MB) z celkem " & count & " (" & Format(AllSize, "# ##0.0") & " MB)"
    End Sub

    Private Sub FrmFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        souboryInfo()
    End Sub

    Private Sub LstBoxText_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LstBoxText.DoubleClick
        Dim pozice As Object

        ' With no selected item, nothing is edited.
        If LstBoxText.SelectedIndex < 0 Then Exit Sub

        ' From here on, a runtime error skips to the next statement.
        On Error Resume Next

        ' For "[12] Hello", NUmber is "[12]" and ItemText is "Hello"; with no "]", NUmber is empty
        ' and ItemText is the whole item.
        Dim NUmber As Object = Mid(CStr(LstBoxText.SelectedItem), 1, InStr(CStr(LstBoxText.SelectedItem), "]"))
        Dim ItemText As Object = Trim(Mid(CStr(LstBoxText.SelectedItem), InStr(CStr(LstBoxText.SelectedItem), "]") + 1))

        Dim Vysledek As Object = InputBox("Položka: " & NUmber & vbNewLine & vbNewLine & "První znak určuje způsob načtení:" & vbNewLine & "+ ... text bude přidán" & vbNewLine & "@ ... text bude nahrazen", "Editace textu položky", CStr(ItemText))
        ' An empty answer, as from Cancel, leaves the item unchanged.
        If Vysledek <> "" Then
            If Mid(CStr(Vysledek), 1, 1) <> "+" And Mid(CStr(Vysledek), 1, 1) <> "@" Then
                ' Answers without a leading "+" or "@" get "+", so "abc" is stored as "[12] +abc".
                Vysledek = "+" & Vysledek
            End If
            pozice = LstBoxText.SelectedIndex
            ' Removing and then inserting at the same index replaces the item and keeps the list
            ' order.
            LstBoxText.Items.RemoveAt(CInt(pozice))
            LstBoxText.Items.Insert(CInt(pozice), NUmber & " " & Vysledek)
        End If
    End Sub
End Class
