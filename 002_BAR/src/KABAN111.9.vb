' Sends the current document by email. An empty address stops the click with a dialog. Otherwise
' the stored RTF goes into the rich text box, the conversion, path and PDF steps run, and the
' address, three paths and a project subject are passed to KASOUT.OUTMAIL. DollarStatus is read
' after that call, and a negative value picks a warning that names the missing file. Each dialog
' fills ASKText through PutItemID, clears DollarStatus to 0 and then calls ASK. Last, Outlook is
' started if no windowed process with "outlook" in its name is running.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports GL

Partial Friend Class KABAN111
    Inherits CYLARIA.ENTW.iBS.iBSForm

   Private Sub B_OUT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_OUT.Click

      ' Trim makes an address of only blanks count as empty. Exit Sub then ends the click before
      ' any file is produced or any mail is attempted.
      If iBSStr(MAIL.Value).Trim = "" Then
         ASKText = ""
         PutItemID(ASKText, "T0", "Sie haben keine Mailadresse eingegeben!")
         PutItemID(ASKText, "T1", "")
         PutItemID(ASKText, "T2", "")
         PutItemID(ASKText, "T3", "")
         PutItemID(ASKText, "T4", "")
         PutItemID(ASKText, "T5", "")
         PutItemID(ASKText, "B0", "OK")
         PutItemID(ASKText, "B1", "")
         PutItemID(ASKText, "B2", "")
         PutItemID(ASKText, "B3", "")
         PutItemID(ASKText, "B4", "")
         PutItemID(ASKText, "B5", "")
         PutItemID(ASKText, "BI", "I")
         DollarStatus = 0
         ASK()
         Exit Sub

      End If

		' The stored RTF is copied into the editor before L_Konvertieren, L_Erzeuge_Pfad with
		' ".PDF" and L_Erzeuge_PDF run, in that order.
		RichTextBox.Rtf = RTF_TEXT.Content
		L_Konvertieren()
		L_Erzeuge_Pfad(".PDF")
		L_Erzeuge_PDF()
		' betreff stays empty here and is handed to OUTMAIL as its last argument.
		Dim betreff As String = ""
		' The subject holds as many short designations as are filled, checked from the third down,
		' and the first is always appended. For example, with 3 empty and 2 set, the subject is
		' "Projekt: <number> - <1> - <2>".
		If PR_Kurzbezeichnung_3 <> "" Then
         KASOUT.OUTMAIL(iBSStr(MAIL.Value).Trim, Pfadname, PfadnameMail, PfadnameAnhang,
                        "Projekt: " & PR_Projektnummer & " - " & PR_Kurzbezeichnung_1 & " - " & PR_Kurzbezeichnung_2 & " - " & PR_Kurzbezeichnung_3, betreff)

      ElseIf PR_Kurzbezeichnung_2 <> "" Then
         KASOUT.OUTMAIL(iBSStr(MAIL.Value).Trim, Pfadname, PfadnameMail, PfadnameAnhang,
                        "Projekt: " & PR_Projektnummer & " - " & PR_Kurzbezeichnung_1 & " - " & PR_Kurzbezeichnung_2, betreff)
      Else
         KASOUT.OUTMAIL(iBSStr(MAIL.Value).Trim, Pfadname, PfadnameMail, PfadnameAnhang,
                        "Projekt: " & PR_Projektnummer & " - " & PR_Kurzbezeichnung_1, betreff)
      End If

      ' -1 means the cover letter PfadnameMail is missing, -2 the attachment Pfadname with ".RTF",
      ' and -3 the extra attachment PfadnameAnhang. Any other value shows no dialog. These
      ' warnings use icon code "W".
      Select Case DollarStatus
         Case -1
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Anschreibendatei '" & PfadnameMail & "' ist nicht vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()

         Case -2
            ASKText = ""
            PutItemID(ASKText, "T0", "Kann den Mailanhang:" & vbCrLf & Pfadname & ".RTF" & vbCrLf & "nicht finden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()

         Case -3
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Zusatzdatei für den eMailanhang '" & PfadnameAnhang & "' ist nicht vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()


      End Select

      ' Only processes with a main window count. A name matches if it contains "outlook" in any
      ' case, and the loop stops at the first match. Any exception is caught and ignored.
      Try
         Dim isOutlookRunning As Boolean = False
         For Each p As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses
            If p.MainWindowHandle <> IntPtr.Zero Then
               If (p.ProcessName.ToLower.IndexOf("outlook")) >= 0 Then
                  isOutlookRunning = True
                  Exit For
               End If
            End If
         Next p
         If isOutlookRunning = False Then
            ' This also runs after a warning above, because no case exits the sub.
            System.Diagnostics.Process.Start("OUTLOOK")

         End If

      Catch ex As Exception

      End Try

   End Sub


End Class
