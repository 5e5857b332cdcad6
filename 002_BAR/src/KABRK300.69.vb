' Three click and helper routines of the KABRK300 form that read and write ODBC tables through
' form-level adapters and tables. B_BEM_Click loads the FIPERS row of the customer in KD and shows
' its BEMERKUNG text in RichTextBox1. It passes that text to the modal KABLT113 form through the
' shared field VerbindungsOffizier and saves whatever the field holds afterwards. B_NACHLASS_Click
' applies the percent in NACHLASS to the FAKTOR of every KABRDA row of the current invoice, then
' calls L_ANZ_RD. L_LESE_MW sets Mwst_Satz from GLSL_UST for the key in USTNR, using the FIGLOBAL
' settings to pick company and group, and falls back to 19. All messages are built into ASKText
' with PutItemID and shown by ASK, and the code reads DollarStatus after ASK to decide whether to
' go on.
Imports GL.GLModule
Imports GL.UFModule
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc


Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Edits the remark of the customer in KD. The FIPERS row is read into dtFIPERS1, its remark
    ''' goes through VerbindungsOffizier to KABLT113, and a non-empty result is written back into
    ''' Rows(0) through daFIPERS1.
    ''' </summary>
    Private Sub B_BEM_Click(sender As Object, e As EventArgs) Handles B_BEM.Click
        Dim SQLCOMMAND As OdbcCommand
        Dim KABLT113 As KABLT113

        'test auf start
        If StartMerker Then
            ' While StartMerker is set, the click is ignored before any check or read.
            Exit Sub
        End If

        'pruefung ob kundennummer angegeben ist
        If iBSInt(KD.Value) = 0 Then
            'Meldung das keine Kundennummer angegeben wurde
            ASKText = ""
            ' ASKText is rebuilt from empty and every text slot T0 to T5 and button slot B0 to B5
            ' is written, so only T0 and the OK button carry text; DollarStatus is reset to 0
            ' before ASK.
            PutItemID(ASKText, "T0", "Es ist keine Kundennummer hinterlegt!")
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
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        SQLCOMMAND = New OdbcCommand
        'parameter loeschen
        SQLCOMMAND.Parameters.Clear()

        'daten lesen FIPERS
        Try
            'verbindung
            SQLCOMMAND.Connection = cnnPGMDBIBS

            'sqlstring
            SQLCOMMAND.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"

            'variablen zuweisen
            SQLCOMMAND.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            ' Account type "D" with the numeric customer number and AppVar.FIRMA selects the
            ' customer's account row.
            SQLCOMMAND.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
            SQLCOMMAND.Parameters.Add("KTO", OdbcType.Int).Value = iBSInt(KD.Value)

            'sql-typ
            SQLCOMMAND.CommandType = CommandType.Text

            'daten lesen
            daFIPERS1.SelectCommand = SQLCOMMAND
            ' Clearing before Fill keeps rows from an earlier click out of the table, because the
            ' rest of the method reads and writes only Rows(0).
            dtFIPERS1.Clear()
            daFIPERS1.Fill(dtFIPERS1)

            'pruefung ob es diese kundennr nicht gibt
            If dtFIPERS1.Rows.Count = 0 Then
                'Meldung das es diese kundennr nicht gibt
                ASKText = ""
                ' An unknown number ends the method here; the Finally below still disposes the
                ' command.
                PutItemID(ASKText, "T0", "Die Kundennummer '" & iBSInt(KD.Value) & "' ist nicht vorhanden!?")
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
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

        Catch myException As Exception
            ' A failed read logs the error and ends the method before the remark dialog.
            Dim myTrace As New System.Diagnostics.StackTrace
            Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False)
            Exit Sub
        Finally
            ' This Finally runs on every exit from the Try, including the Exit Sub branches for an
            ' empty result and for an error.
            If (Not (SQLCOMMAND) Is Nothing) Then
                SQLCOMMAND.Dispose()
            End If
        End Try

        'Vermerk holen
        RichTextBox1.Clear()
        Try
            ' Setting Rtf to text that is not valid RTF throws. The catch then shows the
            ' remark as plain text instead of ending the method.
            If dtFIPERS1.Rows.Count > 0 Then
                RichTextBox1.Rtf = iBSStr(dtFIPERS1.Rows(0).Item("BEMERKUNG")).Trim
            End If
        Catch ex As Exception
            ' Rows(0) exists here, because an empty result already ended the method before this
            ' point.
            RichTextBox1.Text = iBSStr(dtFIPERS1.Rows(0).Item("BEMERKUNG")).Trim
        End Try

        ' Reading Rtf back turns a plain-text fallback into RTF, so the field handed to KABLT113
        ' holds RTF in both cases. After the dialog, the method reads the same field as the
        ' dialog's result.
        VerbindungsOffizier = RichTextBox1.Rtf
        KABLT113 = New KABLT113
        KABLT113.ShowInTaskbar = False

        'formular aufrufen
        Try
            'disable des forms
            Me.Enabled = False
            ' ShowDialog blocks until KABLT113 closes while this form stays disabled. If it
            ' throws, the error is logged and the method ends without writing anything back. The
            ' Finally still re-enables the form.
            KABLT113.ShowDialog()
            KABLT113.Dispose()
        Catch myException As Exception
            Dim myTrace As New System.Diagnostics.StackTrace
            Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False)
            Exit Sub
        Finally
            'enable des forms
            Me.Enabled = True
        End Try

        'verbindungs offizier zurueckschreiben
        If VerbindungsOffizier = "" Then
            ' An empty field after the dialog means nothing is stored, and only the box is
            ' cleared.
            RichTextBox1.Rtf = Nothing
        Else
            ' Assigning the returned string marks row 0 as modified, so the following Update sends
            ' that change through daFIPERS1.
            dtFIPERS1.Rows(0).Item("BEMERKUNG") = VerbindungsOffizier
            Try
                daFIPERS1.Update(dtFIPERS1)
            Catch myException As Exception
                'meldung
                ASKText = ""
                ' If the update fails, the user first sees this warning announcing a second
                ' message, and then GL.Fehlermeldung reports the exception.
                PutItemID(ASKText, "T0", "Fehler beim Zurückschreiben der Kundenbemerkung!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Nach der Bestätigung mit 'Enter' erhalten Sie eine zusätzliche Systemmeldung.")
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
                Dim myTrace As New System.Diagnostics.StackTrace
                Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False)
            End Try
            ' The field and the box are reset whether or not the update worked, so the next click
            ' starts from what FIPERS holds.
            VerbindungsOffizier = ""
            RichTextBox1.Rtf = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Applies the percent in NACHLASS to every KABRDA row of invoice H_RNR after the user
    ''' confirms. Positive values lower FAKTOR and negative values raise it.
    ''' </summary>
    Private Sub B_NACHLASS_Click(sender As Object, e As EventArgs) Handles B_NACHLASS.Click
        Dim SQLCOMMAND As OdbcCommand
        Dim text, Punkte As String
        Dim zaehler, zaehler2 As Integer
        Dim wert, zaehler3 As Integer
        Dim wert2 As Decimal


        'prufe ob wert angegeben
        If NACHLASS.Value = 0 Then
            'meldung das kein prozentsatz angegeben wurde
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keinen %-Satz eingegeben!")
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
            DollarStatus = 0
            ASK()
            NACHLASS.Focus()
            Exit Sub
        End If

        'nachlass prozentsatz ohne % statt #,##0.00%
        ASKText = ""

        'hinweis erhoehen oder verringern
        Punkte = ""
        ' The hint follows the sign because the formula below subtracts the percent. A negative
        ' value therefore raises each FAKTOR.
        If iBSDec(NACHLASS.Value) < 0 Then
            Punkte = "(Die Datenzeilen werden um diesen Prozentsatz erhöht.)"
        Else
            Punkte = "(Die Datenzeilen werden um diesen Prozentsatz verringert.)"
        End If

        ' The percent is shown with two decimals, so 12.5 appears as '12.50'.
        PutItemID(ASKText, "T0", "Soll der Prozentsatz '" & iBSDec(NACHLASS.Value).ToString("##0.00") & "' jetzt in alle Datenzeilen eingerechnet werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", Punkte)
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
        DollarStatus = 0
        ' If ASK leaves DollarStatus above 1, the handler ends before any data is read or changed.
        ASK()
        'prufe
        If DollarStatus > 1 Then Exit Sub

        zaehler = 0
        zaehler2 = 0
        ' For type "R", DD_BKR holds two numbers separated by a dot. For example, "24.3" gives
        ' zaehler 24 as JAHR and zaehler2 3 as BKR. For other types, both stay 0 and are sent as
        ' 0.
        If DD_TYP.Value = "R" Then
            Dim teilstr() As String
            teilstr = DD_BKR.Value.split("."c)
            zaehler = iBSInt(teilstr(0))
            zaehler2 = iBSInt(teilstr(1))
        End If

        'daten lesen KABRDA
        SQLCOMMAND = New OdbcCommand
        Try
            'parameter loeschen
            SQLCOMMAND.Parameters.Clear()
            'verbindung
            SQLCOMMAND.Connection = cnnPGMKAIBS

            'sqlstring
            SQLCOMMAND.CommandText = "SELECT * FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ? ORDER BY ZEILE ASC"

            'variablen zuweisen
            SQLCOMMAND.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
            SQLCOMMAND.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
            SQLCOMMAND.Parameters.Add("JAHR", OdbcType.Char).Value = zaehler
            SQLCOMMAND.Parameters.Add("BKR", OdbcType.Char).Value = zaehler2
            SQLCOMMAND.Parameters.Add("NUMMER", OdbcType.Char).Value = H_RNR.Value

            'sql-typ
            SQLCOMMAND.CommandType = CommandType.Text

            'daten lesen
            daKABRDA.SelectCommand = SQLCOMMAND
            ' A fresh DataTable on each click holds only this invoice's rows, ordered by ZEILE.
            dtKABRDA = New DataTable
            daKABRDA.Fill(dtKABRDA)

            'pruefen ob daten gefunden
            If dtKABRDA.Rows.Count = 0 Then
                'meldung keine datenzeilen
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Datensätze in der Rechnung '" & H_RNR.Value & "' vorhanden!")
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
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch myException As Exception
            Dim myTrace As New System.Diagnostics.StackTrace
            Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False)
            ' A failed read is logged and ends the handler before any FAKTOR is changed.
            Exit Sub
        Finally
            If (Not (SQLCOMMAND) Is Nothing) Then
                SQLCOMMAND.Dispose()
            End If
        End Try

        'wert zum rechnen
        zaehler3 = 0
        wert2 = iBSDec(NACHLASS.Value)

        'folgedaten
        For wert = 0 To dtKABRDA.Rows.Count - 1
            'zaehler erhoehen damit bekannt wieviele datenzeilen es sind
            zaehler3 = wert + 1
            ' Example: FAKTOR 10.00 with 5 gives 10 + (10 * 5 * -1) / 100 = 9.50, and with -5
            ' gives 10.50. The result is rounded to two places with halves away from zero, so 3.35
            ' with 15 gives 2.8475, which becomes 2.85.
            dtKABRDA.Rows(wert).Item("FAKTOR") = Math.Round(dtKABRDA.Rows(wert).Item("FAKTOR") + ((dtKABRDA.Rows(wert).Item("FAKTOR") * wert2 * -1) / 100), 2, MidpointRounding.AwayFromZero)
            Try
                ' The whole table is written back after each row. An update error is reported
                ' and ends the run, so zaehler3 is only shown when every row was stored.
                daKABRDA.Update(dtKABRDA)
            Catch ex As Exception
                Dim myTrace As New System.Diagnostics.StackTrace
                Dim myFehler As New GL.Fehlermeldung(myTrace, ex, False)
                ' Rows updated before the failure stay changed in the database, because each
                ' earlier pass already sent them.
                Exit Sub
            End Try
        Next

        'meldung

        If iBSDec(NACHLASS.Value) < 0 Then
            ' After a full loop, zaehler3 equals the number of rows read.
            text = "Es wurden '" & zaehler3 & "' Datensätze mit dem Prozentsatz '" & iBSDec(NACHLASS.Value).ToString("##0.00") & "' erhöht.)"
        Else
            text = "Es wurden '" & zaehler3 & "' Datensätze mit dem Prozentsatz '" & iBSDec(NACHLASS.Value).ToString("##0.00") & "' verringert!"
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", text)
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
        DollarStatus = 0
        ASK()
        ' L_ANZ_RD runs after the summary message is closed. The input is then emptied and
        ' refocused.
        L_ANZ_RD()

        NACHLASS.Value = ""
        NACHLASS.Focus()
    End Sub

    ''' <summary>
    ''' Sets Mwst_Satz from the SATZ column of the GLSL_UST row for the key in USTNR. It is preset
    ''' to 19 and is 19 again on every path that finds no usable row.
    ''' </summary>
    Sub L_LESE_MW()
        'mwst-satz lesen
        Dim SQLCOMMAND As OdbcCommand
        Dim dr As DataRow

        Dim GLOBAL_MODUS As Boolean
        Dim F_SL_UST, SL_UST_GRP As String
        Dim FIRMA_MERKER As Integer
        'standart wert setzen wenn es nicht anders geht
        Mwst_Satz = 19
        'sl_ust 0 prufen
        If iBSInt(USTNR.Value) = 0 Then
            ' Key 0 skips both reads and leaves the rate at 19.
            Exit Sub
        End If
        GLOBAL_MODUS = False
        F_SL_UST = ""
        'global datei lesen
        FIRMA_MERKER = US_FIRMA
        'globalsatz vorbelegen
        SL_UST_GRP = "GLOBAL"
        ' Reads the FIGLOBAL settings row of company US_FIRMA for all users. Its DATEN string
        ' holds the items read below with GetItemID.
        Dim cnnFISTAMM As OdbcCommand
        cnnFISTAMM = New OdbcCommand
        ' Any error in this block is swallowed by the empty Catch. The lookup below then runs with
        ' company US_FIRMA and group "GLOBAL".
        Try
            'sqlparam loeschen
            cnnFISTAMM.Parameters.Clear()

            'verbindung
            cnnFISTAMM.Connection = cnnPGMDBIBS

            'sqlstring
            cnnFISTAMM.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"

            'variablen zuweisen
            cnnFISTAMM.Parameters.Add("FIRMA", OdbcType.Int).Value = FIRMA_MERKER
            cnnFISTAMM.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"            'ident globaleinstellung
            cnnFISTAMM.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"        'datei globaleinstellung
            cnnFISTAMM.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"            'immer alle

            'sql-typ
            cnnFISTAMM.CommandType = CommandType.Text

            'daten lesen
            daFISTAMM.SelectCommand = cnnFISTAMM
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)
            'pruefen ob satz da ist
            If dtFISTAMM.Rows.Count > 0 Then
                'temp variable wegen verarbeitung
                Dim locDaten As String
                'ja - daten holen und verarbeiten
                locDaten = dtFISTAMM.Rows(0).Item("DATEN")

                'sl_ust modus fuer gruppe
                If iBSStr(GetItemID(locDaten, "GLOBAL")).Trim = "T" Then
                    GLOBAL_MODUS = True
                Else
                    GLOBAL_MODUS = False
                End If

                F_SL_UST = iBSStr(GetItemID(locDaten, "SL_UST")).Trim
                ' Only the combination GLOBAL = "T" and SL_UST = "G" switches the lookup to the
                ' group named in SL_UST_GRP under company 0. Every other combination keeps
                ' US_FIRMA with group "GLOBAL".
                If GLOBAL_MODUS And F_SL_UST = "G" Then
                    'global sl_ust = gruppe verwendet
                    SL_UST_GRP = iBSStr(GetItemID(locDaten, "SL_UST_GRP")).Trim
                    'firma auf 0 setzen damit direkt gruppe gelesen wird
                    FIRMA_MERKER = 0
                End If

            End If
        Catch myException As Exception
        Finally
            If (Not (cnnFISTAMM) Is Nothing) Then
                cnnFISTAMM.Dispose()
            End If
        End Try


        'daten lesen GLSL_UST
        SQLCOMMAND = New OdbcCommand
        Try
            'parameter loeschen
            SQLCOMMAND.Parameters.Clear()

            'verbindung
            SQLCOMMAND.Connection = cnnPGMDBIBS

            'sqlstring
            SQLCOMMAND.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"

            'variablen zuweisen
            SQLCOMMAND.Parameters.Add("FIRMA", OdbcType.Int).Value = FIRMA_MERKER
            SQLCOMMAND.Parameters.Add("GRP", OdbcType.Char).Value = SL_UST_GRP
            SQLCOMMAND.Parameters.Add("SL_UST", OdbcType.Int).Value = USTNR.Value

            'sql-typ
            SQLCOMMAND.CommandType = CommandType.Text

            'daten lesen
            daGLSL_UST.SelectCommand = SQLCOMMAND
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)

            'pruefen ob satz da ist
            If dtGLSL_UST.Rows.Count = 0 Then
                'meldung das es den satz nicht gibt
                ASKText = ""
                ' A missing key only shows a warning and does not leave the method. The empty
                ' table is then handled by the Rows(0) step below.
                PutItemID(ASKText, "T0", "Der Umsatzsteuerschlüssel '" & iBSInt(USTNR.Value) & "' ist nicht vorhanden! (Firma =" & FIRMA_MERKER & ")!")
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
            End If
        Catch myException As Exception
            Dim myTrace As New System.Diagnostics.StackTrace
            Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False)
            ' A failed lookup is logged and ends the method with the rate still at 19.
            Exit Sub
        Finally
            If (Not (SQLCOMMAND) Is Nothing) Then
                SQLCOMMAND.Dispose()
            End If
        End Try

        'datensatz angeben
        Try
            ' Rows(0) throws on an empty table, and that case is caught to keep 19.
            dr = dtGLSL_UST.Rows(0)
        Catch ex As Exception
            'tabelle ist leer
            dr = Nothing
            Mwst_Satz = 19
            Exit Sub
        End Try

        'lesen von mwstsatz
        Try
            ' If reading SATZ throws, the rate falls back to 19.
            Mwst_Satz = iBSDec(dr.Item("SATZ"))
        Catch ex As Exception
            Mwst_Satz = 19
        End Try
    End Sub
End Class
