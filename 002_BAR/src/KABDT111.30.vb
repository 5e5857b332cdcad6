' A partial form class with three menu and toolbar handlers. The first reformats a chosen file by
' breaking adjacent tags onto separate lines and simplifying span-wrapped umlauts, then writes the
' result to a fixed path. The second scans the GAEB_EIN table for positions lacking a level 1
' value; after two confirmations via the ASKText/ASK dialog it fills them with "-" and inserts one
' marker row per gap. L_IMAGE decodes the base64 content of the first image element in aus_lt_ and
' saves it as a JPEG under a per-user temp folder.
Imports VB = Microsoft.VisualBasic
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsb_TEST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_TEST.Click

        If OFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Dim fileName As String = OFD.FileName
            Try
                Dim pathString As String = "E:\_Pfadneu.XML"
                ' The output file is deleted first, so each run replaces the previous result
                ' entirely rather than appending.
                If System.IO.File.Exists(pathString) = True Then System.IO.File.Delete(pathString)
                Using sw As System.IO.StreamWriter = System.IO.File.CreateText(pathString)

                Dim sb As New System.Text.StringBuilder
                sb.Append(System.IO.File.ReadAllText(OFD.FileName))
                Dim laenge As Integer = sb.Length
                ' Splits every "><" boundary onto its own line across the whole text, e.g.
                ' "<a><b>" becomes "<a>" newline "<b>".
                sb.Replace("><", ">" & vbNewLine & "<", 0, laenge)
                ' Each umlaut pair drops the "/span" text but keeps the umlaut, e.g. ">Ä</span>"
                ' becomes ">Ä<"; only ß is spelled out as "ss".
                sb.Replace(">Ä</span>", ">Ä<")
                sb.Replace(">ä</span>", ">ä<")
                sb.Replace(">Ö</span>", ">Ö<")
                sb.Replace(">ö</span>", ">ö<")
                sb.Replace(">Ü</span>", ">Ü<")
                sb.Replace(">ü</span>", ">ü<")
                sb.Replace(">ß</span>", ">ss<")

                sw.Write(sb.ToString)
                sw.Close()
                End Using
            Catch ex As Exception
            End Try

        End If

    End Sub

    Private Sub tsm_FEHL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FEHL.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Überprüfung aller Positionen auf eventuell fehlende Stufe 1 (=Titel).")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        ASK()
        ' A dialog status above 1 ends the handler before anything is counted or changed.
        If DollarStatus > 1 Then Exit Sub

        Dim Anz_Fehl As Integer = 0
        ' A row counts only when PO is non-blank and S1 is blank after trimming; rows without a
        ' position are ignored.
        For I = 0 To GAEB_EIN.Rows.Count - 1
            If iBSStr(GAEB_EIN.Rows(I)("PO")).Trim <> "" Then
                If iBSStr(GAEB_EIN.Rows(I)("S1")).Trim = "" Then
                    Anz_Fehl += 1
                End If
            End If
        Next

        If Anz_Fehl = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurde keine Fehlstufe gefunden.")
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
            PutItemID(ASKText, "BI", "!")
            ASK()

        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & CStr(Anz_Fehl) & "' Positionen mit fehlender Stufe 1 gefunden.")
            PutItemID(ASKText, "T1", "Für diese Positionen jetzt die Stufe 1 mit dem Zeichen '-' erzeugen?")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ASK()
            ' A second confirmation is required before the table is modified.
            If DollarStatus > 1 Then Exit Sub

            Dim Titel As String = ""
            Dim ZF As Integer = 0
            ' A Do loop is used instead of For because inserting rows shifts later indices and
            ' grows Rows.Count during the scan.
            Dim I As Integer = 0
            Do While I < GAEB_EIN.Rows.Count
                If iBSStr(GAEB_EIN.Rows(I)("PO")).Trim <> "" Then
                    If iBSStr(GAEB_EIN.Rows(I)("S1")).Trim = "" Then
                        GAEB_EIN.Rows(I)("S1") = "-"
                        ' ZF counts consecutive gap rows, so one marker is inserted per run.
                        ' Example: gaps at rows 0 and 1, then S1 "A" at row 2. One marker is
                        ' inserted at 0, both gaps get "-", and ZF resets at "A". Rows with blank
                        ' PO leave ZF unchanged.
                        If ZF = 0 Then
                            drGAEB_EIN = GAEB_EIN.NewRow
                            ' The marker inherits SA and S5 to S2 from the row just above the gap;
                            ' at index 0 there is no such row, so only S1 and KT are set.
                            If I > 0 Then
                                drGAEB_EIN("SA") = GAEB_EIN.Rows(I - 1)("SA")
                                drGAEB_EIN("S5") = GAEB_EIN.Rows(I - 1)("S5")
                                drGAEB_EIN("S4") = GAEB_EIN.Rows(I - 1)("S4")
                                drGAEB_EIN("S3") = GAEB_EIN.Rows(I - 1)("S3")
                                drGAEB_EIN("S2") = GAEB_EIN.Rows(I - 1)("S2")
                            End If
                            drGAEB_EIN("S1") = "-"
                            drGAEB_EIN("KT") = "***Fehlstufe"
                            GAEB_EIN.Rows.InsertAt(drGAEB_EIN, I)
                            ' Skips over the shifted original row so it is handled in this same
                            ' pass instead of being revisited.
                            I += 1
                        End If
                        ZF += 1
                    Else
                        ZF = 0
                    End If
                End If
                I += 1
            Loop
        End If
    End Sub

    Private Sub L_IMAGE(ByVal _st5 As String, ByVal _st4 As String, ByVal _st3 As String, ByVal _st2 As String, ByVal _st1 As String, ByVal _pos As String, ByVal _ind As String)

        Dim DIR As String = TMPDIR & AppVar.BENUTZER
        If Not System.IO.Directory.Exists(DIR) Then System.IO.Directory.CreateDirectory(DIR)

        Try
            Dim DName As String = ""
            KAS113.KAS113_RSHIFT(DName, "", _st5, _st4, _st3, _st2, _st1, _pos, _ind)
            ' Colons are not allowed in Windows file names, so they are replaced with a middle
            ' dot.
            DName = DName.Replace(":", "·")
            Dim vp1 As Integer = aus_lt_.ToLower.IndexOf("<image")
            Dim vp2 As Integer = aus_lt_.ToLower.IndexOf("</image")
            ' If either tag is missing, IndexOf returns -1 and Substring throws; the Catch shows
            ' the message instead.
            Dim sc As String = aus_lt_.Substring(vp1, vp2 - vp1)
            vp1 = sc.IndexOf(">") + 1
            vp2 = sc.IndexOf("=")
            ' Keeps everything after the opening tag's first ">", i.e. the base64 payload up to
            ' "</image".
            sc = sc.Substring(vp1, sc.Length - vp1)
            Dim bc As Byte() = System.Convert.FromBase64String(sc)
            Using mi As New System.IO.MemoryStream(bc)
                Using ii As System.Drawing.Image = System.Drawing.Image.FromStream(mi)
                    ' The image is saved as JPEG whatever its source format, overwriting any
                    ' earlier file with the same derived name.
                    ii.Save(DIR & "\" & DName & ".Image.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
