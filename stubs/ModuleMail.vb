' STAND-IN: replaces the UI's mail class ModuleMail.mapiMail, which hands a message to the Windows
' mail client through MAPI. There is no MAPI here. This plain stand-in for the mail client writes
' the message with its attachments as an unsent .eml file into the folder named by the environment
' variable VSTOOLS_MAILDIR, for a mail program to open and send. Without that setting there is no
' mail client, and sendMail returns "ERR" as MAPI does.
Imports System.IO
Imports System.Text

Public Module ModuleMail

    Public Class mapiMail
        Private ReadOnly attachments As New List(Of String)

        Public Sub addAttachment(ByVal path As String)
            attachments.Add(path)
        End Sub

        ''' <summary>Writes subject, body and attachments as one .eml file; "OK", or "ERR" on failure.</summary>
        Public Function sendMail(ByVal subject As String, ByVal body As String) As String
            Try
                Dim folder = Environment.GetEnvironmentVariable("VSTOOLS_MAILDIR")
                If String.IsNullOrEmpty(folder) Then Return "ERR"
                Directory.CreateDirectory(folder)
                Dim boundary = "----=_" & Guid.NewGuid().ToString("N")
                Dim eml As New StringBuilder()
                eml.Append("X-Unsent: 1" & vbCrLf & "Subject: " & encodeWord(subject) & vbCrLf & "MIME-Version: 1.0" & vbCrLf)
                eml.Append("Content-Type: multipart/mixed; boundary=""" & boundary & """" & vbCrLf & vbCrLf)
                eml.Append("--" & boundary & vbCrLf & "Content-Type: text/plain; charset=utf-8" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf)
                eml.Append(Convert.ToBase64String(Encoding.UTF8.GetBytes(body), Base64FormattingOptions.InsertLineBreaks) & vbCrLf)
                For Each a In attachments
                    Dim name = Path.GetFileName(a)
                    eml.Append("--" & boundary & vbCrLf & "Content-Type: application/octet-stream; name=""" & encodeWord(name) & """" & vbCrLf)
                    eml.Append("Content-Transfer-Encoding: base64" & vbCrLf & "Content-Disposition: attachment; filename*=utf-8''" & Uri.EscapeDataString(name) & vbCrLf & vbCrLf)
                    eml.Append(Convert.ToBase64String(File.ReadAllBytes(a), Base64FormattingOptions.InsertLineBreaks) & vbCrLf)
                Next
                eml.Append("--" & boundary & "--" & vbCrLf)
                File.WriteAllText(Path.Combine(folder, "vstools-" & Format(Now, "yyyyMMdd-HHmmss-fff") & ".eml"), eml.ToString(), New UTF8Encoding(False))
                Return "OK"
            Catch ex As Exception
                Return "ERR"
            End Try
        End Function

        Private Shared Function encodeWord(ByVal text As String) As String
            Return "=?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(text)) & "?="
        End Function
    End Class

End Module
