' Reports errors to the user and keeps a daily text log. ExibeErro can show a message box. It then
' builds an entry from the application version, the event name, the innermost exception and the
' hour and minute, and passes it to RegistraLog with a file name made from the day, month and
' year. RegistraLog makes sure C:/DorleRel/Log exists and appends the text to that file.
Imports System.IO

Public Class Log

    Public Sub ExibeErro(evento As String, ex As Exception, Optional ShowMsg As Boolean = True)

        If (ShowMsg) Then
            MsgBox("Erro: " + ex.Message + vbNewLine & vbNewLine + "Entre em contato com o suporte técnico" + vbNewLine & vbNewLine + "Fone: " + vbNewLine, vbInformation + vbMsgBoxSetForeground, "Suporte Exemplo")
        End If

        ' Minutes are not padded, so 9:05 is written as 9:5, and all errors from one day go to the
        ' same file.
        RegistraLog("Versão do Sistema:" + My.Application.Info.Version.ToString + vbNewLine + "Evento : " + evento + " " + ex.GetBaseException().ToString + " ---------------------- " & Now.Hour & ":" & Now.Minute & vbNewLine, "(" & Now.Day & "-" & Now.Month & "-" & Now.Year & ").txt", "ErrosBratevio")

    End Sub

    Public Sub RegistraLog(msg As String, nomearquivo As String, pastaFTP As String)

        Dim txt As String = "c:/DorleRel/Log"

        ' Any exception while creating the folder or writing is caught and discarded, so a logging
        ' failure never reaches ExibeErro's caller.
        Try

            If Not Directory.Exists(txt) Then
                Directory.CreateDirectory(txt)
            End If

            txt = txt & "/" & nomearquivo

            Dim WriteLogs As StreamWriter
            ' AppendText keeps the earlier entries in that day's file, and CreateText starts a new
            ' file.
            If File.Exists(txt) Then
                WriteLogs = File.AppendText(txt)
            Else

                If Directory.Exists(Path.GetDirectoryName(txt)) Then
                    WriteLogs = File.CreateText(txt)
                Else
                    WriteLogs = File.AppendText(txt)
                End If

            End If

            WriteLogs.WriteLine(msg)
            WriteLogs.Flush()
            WriteLogs.Close()

        Catch ex As Exception

        End Try

    End Sub

End Class
