' Rewrites the formatted long text of every position in the current project in one font, then
' reports the outcome. L_RTF_NORM_ALLE reads the KABPOS rows for PR_FIRMA and PROJEKT_NR and runs
' each text through the form's RichTextBox, which strips its formatting and applies one font and
' size. Each row is written back through daKABPOS right after it is changed. Rows whose save fails
' are collected in dtPROTO, counted in nrPROTO and written to a text file that is opened in
' Notepad. The menu click handlers keep a single entry of the tsm_RTF_* font group checked and
' reopen the menus so the choice stays visible.
Imports System.Data.Odbc

Imports GL
Imports BIS.UFC
Imports iTASK.ITWIN
Imports iTASK.ITASK
Imports STRRTF

Imports System.IO

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "RTF"

#Region "RTF_Normierung"

    ''' <summary>
    ''' _art selects the family: "A" gives Arial and "C" gives Courier New. Any other value skips
    ''' the font step, so each text is stored back just as the RichTextBox holds it after loading.
    ''' The size is taken from the tsm_RTF_NORM_* menu items of the chosen family, not from a
    ''' parameter.
    ''' </summary>
    Private Sub L_RTF_NORM_ALLE(_art As String, _cpi As String)

        '-------------------------------------------------------------------------------------------------------
        'DROZ · RTF_LANG
        '-------------------------------------------------------------------------------------------------------
        dtPROTO = New DataTable("PROTO")
        ' dtPROTO and nrPROTO are rebuilt on every call, so the protocol lists only the save
        ' failures of this run.
        dtPROTO.Columns.Add("TEXT", GetType(String))
        nrPROTO = 0

        ' The query orders by OZ, so positions are processed, reported and shown in the status
        ' line in outline order.
        Dim TblKABPOS As New Odbc.OdbcCommand()
        TblKABPOS.Parameters.Clear()
        TblKABPOS.Connection = cnnPGMKAIBS
        TblKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
        TblKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        TblKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        TblKABPOS.CommandType = CommandType.Text
        ' daKABPOS is reused by the Update call inside the loop, so it must also carry the
        ' commands for writing KABPOS; only its SelectCommand is set here, and Fill loads a fresh
        ' dtKABPOS each time.
        daKABPOS.SelectCommand = TblKABPOS
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)

        ' With no rows, only the notice is shown and the method returns before the progress bar,
        ' the protocol and the renumbering by L_ANZ_OZ.
        If dtKABPOS.Rows.Count = 0 Then

            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

            Exit Sub

        End If

        ' L_PB_ANZ is called with the row count before the loop and with "AUS" and 0 after it; in
        ' between, UPB is stepped from inside the loop.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Dim ARIAL_9 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\fs16"
        Dim ARIAL_10 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\fs18"
        Dim ARIAL_11 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\fs20"
        Dim ARIAL_12 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\fs22"
        Dim ARIAL_13 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\fs24"

        Dim Courier_9 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Courier New;}}  \viewkind4\uc1\pard\lang1031\fs16"
        Dim Courier_10 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Courier New;}}  \viewkind4\uc1\pard\lang1031\fs18"
        Dim Courier_11 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Courier New;}}  \viewkind4\uc1\pard\lang1031\fs20"
        Dim Courier_12 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Courier New;}}  \viewkind4\uc1\pard\lang1031\fs22"
        Dim Courier_13 As String = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Courier New;}}  \viewkind4\uc1\pard\lang1031\fs24"

        Dim dRTF As String = ""
        Dim LANG_ As String = ""

        Dim nrANZ As Integer = 0
        Dim nrPBW As Integer = 0

        'PROGRESSBAR WIEVIEL POSITIONEN SIND DENN EINZULESEN
        Cursor.Current = Cursors.WaitCursor

        ' nrPBW is i modulo a step that grows with the row count, and the bar advances only when
        ' it is 0, which limits redraws. Example: 750 rows fall under 1000, so the step is 100 and
        ' the bar advances at i = 100, 200 … 700, seven times. Below 50 rows nrPBW is always 0, so
        ' the bar advances at every row after the first.
        nrPBW = 0
        For i = 0 To dtKABPOS.Rows.Count - 1
            If dtKABPOS.Rows.Count < 50 Then
                nrPBW = 0
            Else
                If dtKABPOS.Rows.Count < 100 Then
                    nrPBW = (i Mod 10)
                Else
                    If dtKABPOS.Rows.Count < 500 Then
                        nrPBW = (i Mod 50)
                    Else
                        If dtKABPOS.Rows.Count < 1000 Then
                            nrPBW = (i Mod 100)
                        Else
                            If dtKABPOS.Rows.Count < 2000 Then
                                nrPBW = (i Mod 200)
                            Else
                                If dtKABPOS.Rows.Count < 3000 Then
                                    nrPBW = (i Mod 300)
                                Else
                                    If dtKABPOS.Rows.Count < 4000 Then
                                        nrPBW = (i Mod 400)
                                    Else
                                        If dtKABPOS.Rows.Count < 5000 Then
                                            nrPBW = (i Mod 500)
                                        Else
                                            nrPBW = (i Mod 1000)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' i > 0 skips the first row, where every modulo is 0. The status text shows i, which
            ' equals the number of rows already done.
            If nrPBW = 0 And i > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Refresh()
            End If
            ' The row's OZ is passed to KAS113_LSHIFT together with the G_OZ*, G_ST*, G_POS, G_IND
            ' and G_DROZ fields. Of these, only G_DROZ is read below, as the position label in
            ' status texts and protocol lines.
            KAS113.KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' Three cases follow. With no RTF_LANG and no LANG, nothing is converted. With no
            ' RTF_LANG but a LANG, RTF is built from the plain text. With an existing RTF_LANG, it
            ' is loaded and reformatted, falling back to LANG if loading throws.
            If iBSStr(dtKABPOS.Rows(i)("RTF_LANG")).Trim = "" Then

                ' Neither column has text, so nothing is converted here, but the row still passes
                ' the clearing step and the update below.
                If iBSStr(dtKABPOS.Rows(i)("LANG")).Trim = "" Then

                    '---------------------------------------
                    'KEIN RTF-EINTRAG VORHANDEN
                    'KEIN LANGTEXT VORHANDEN
                    '---------------------------------------


                Else

                    ' Assigning LANG to Text treats it as plain text, so dRTF, despite its name,
                    ' holds unformatted text. If anything in this block throws, the error goes to
                    ' GL.Fehlermeldung and RTF_LANG keeps its loaded value, but the row still
                    ' reaches the update below.
                    Try

                        'ECHTER RTF-CODE (SOLL STEHEN)
                        RichTextBox.Text = dtKABPOS.Rows(i)("LANG")


                        'QUELL-TEXT
                        dRTF = RichTextBox.Text

                        ' The same font choice appears verbatim in all three text-source branches,
                        ' so any change to families or sizes must be made in each of them.
                        If _art = "A" Then

                            ' The first checked size wins, in the order 9, 10, 11. If none of
                            ' these is checked, 12 is used, whatever the state of the 12 item.
                            ' Clear empties the box so the font set on the empty selection applies
                            ' to the whole inserted text, which drops every earlier format.
                            If tsm_RTF_NORM_ARIAL_09.Checked Then

                                RichTextBox.Clear()
                                'CHARMAP
                                RichTextBox.SelectionFont = New Drawing.Font("Arial", 9)
                                'SCHREIBEN RTF
                                RichTextBox.SelectedText = dRTF & vbCr
                                iBS_SetStatusText("Position (-->Arial · 9): " & G_DROZ)
                                Refresh()

                            Else

                                If tsm_RTF_NORM_ARIAL_10.Checked Then

                                    RichTextBox.Clear()
                                    'CHARMAP
                                    RichTextBox.SelectionFont = New Drawing.Font("Arial", 10)
                                    'SCHREIBEN RTF
                                    RichTextBox.SelectedText = dRTF & vbCr
                                    iBS_SetStatusText("Position (-->Arial · 10): " & G_DROZ)
                                    Refresh()

                                Else

                                    If tsm_RTF_NORM_ARIAL_11.Checked Then

                                        RichTextBox.Clear()
                                        'CHARMAP
                                        RichTextBox.SelectionFont = New Drawing.Font("Arial", 11)
                                        'SCHREIBEN RTF
                                        RichTextBox.SelectedText = dRTF & vbCr
                                        iBS_SetStatusText("Position (-->Arial · 11): " & G_DROZ)
                                        Refresh()

                                    Else

                                        ' Fallback branch, reached whenever the 9, 10 and 11 items
                                        ' are all unchecked.
                                        RichTextBox.Clear()
                                        'CHARMAP
                                        RichTextBox.SelectionFont = New Drawing.Font("Arial", 12)
                                        'SCHREIBEN RTF
                                        RichTextBox.SelectedText = dRTF & vbCr
                                        iBS_SetStatusText("Position (-->Arial · 12): " & G_DROZ)
                                        Refresh()

                                    End If

                                End If

                            End If

                        Else

                            ' Courier New uses the same size order and the same fallback to 12 as
                            ' Arial above.
                            If _art = "C" Then

                                If tsm_RTF_NORM_COURIER_09.Checked Then

                                    RichTextBox.Clear()
                                    'CHARMAP
                                    RichTextBox.SelectionFont = New Drawing.Font("Courier New", 9)
                                    'SCHREIBEN RTF
                                    RichTextBox.SelectedText = dRTF & vbCr
                                    iBS_SetStatusText("Position (-->Courier New · 9): " & G_DROZ)
                                    Refresh()

                                Else

                                    If tsm_RTF_NORM_COURIER_10.Checked Then

                                        RichTextBox.Clear()
                                        'CHARMAP
                                        RichTextBox.SelectionFont = New Drawing.Font("Courier New", 10)
                                        'SCHREIBEN RTF
                                        RichTextBox.SelectedText = dRTF & vbCr
                                        iBS_SetStatusText("Position (-->Courier New · 10): " & G_DROZ)
                                        Refresh()

                                    Else

                                        If tsm_RTF_NORM_COURIER_11.Checked Then

                                            RichTextBox.Clear()
                                            'CHARMAP
                                            RichTextBox.SelectionFont = New Drawing.Font("Courier New", 11)
                                            'SCHREIBEN RTF
                                            RichTextBox.SelectedText = dRTF & vbCr
                                            iBS_SetStatusText("Position (-->Courier New · 11): " & G_DROZ)
                                            Refresh()

                                        Else

                                            RichTextBox.Clear()
                                            'CHARMAP
                                            RichTextBox.SelectionFont = New Drawing.Font("Courier New", 12)
                                            'SCHREIBEN RTF
                                            RichTextBox.SelectedText = dRTF & vbCr
                                            iBS_SetStatusText("Position (-->Courier New · 12): " & G_DROZ)
                                            Refresh()

                                        End If

                                    End If

                                End If

                            End If

                        End If

                        'die Daten lesen des Items und gleich wieder in DT stellen (NachSchreiben)
                        dtKABPOS.Rows(i)("RTF_LANG") = RichTextBox.Rtf

                    Catch ex As Exception

                        Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)

                    End Try

                End If

            Else

                ' Setting Rtf to a string that is not valid RTF throws an exception, which sends
                ' the row to the Catch below that retries from the plain LANG column. Reading Text
                ' back then discards the stored formatting before the new font is applied.
                Try

                    'RTF-CODE IN RICHTEXTBOX
                    RichTextBox.Rtf = dtKABPOS.Rows(i)("RTF_LANG")


                    'QUELL-TEXT
                    dRTF = RichTextBox.Text

                    ' The font selection is the same as in the LANG branch; only the source of
                    ' dRTF differs.
                    If _art = "A" Then

                        If tsm_RTF_NORM_ARIAL_09.Checked Then

                            RichTextBox.Clear()
                            'CHARMAP
                            RichTextBox.SelectionFont = New Drawing.Font("Arial", 9)
                            'SCHREIBEN RTF
                            RichTextBox.SelectedText = dRTF & vbCr
                            iBS_SetStatusText("Position (-->Arial · 9): " & G_DROZ)
                            Refresh()

                        Else

                            If tsm_RTF_NORM_ARIAL_10.Checked Then

                                RichTextBox.Clear()
                                'CHARMAP
                                RichTextBox.SelectionFont = New Drawing.Font("Arial", 10)
                                'SCHREIBEN RTF
                                RichTextBox.SelectedText = dRTF & vbCr
                                iBS_SetStatusText("Position (-->Arial · 10): " & G_DROZ)
                                Refresh()

                            Else

                                If tsm_RTF_NORM_ARIAL_11.Checked Then

                                    RichTextBox.Clear()
                                    'CHARMAP
                                    RichTextBox.SelectionFont = New Drawing.Font("Arial", 11)
                                    'SCHREIBEN RTF
                                    RichTextBox.SelectedText = dRTF & vbCr
                                    iBS_SetStatusText("Position (-->Arial · 11): " & G_DROZ)
                                    Refresh()

                                Else

                                    RichTextBox.Clear()
                                    'CHARMAP
                                    RichTextBox.SelectionFont = New Drawing.Font("Arial", 12)
                                    'SCHREIBEN RTF
                                    RichTextBox.SelectedText = dRTF & vbCr
                                    iBS_SetStatusText("Position (-->Arial · 12): " & G_DROZ)
                                    Refresh()

                                End If

                            End If

                        End If

                    Else

                        If _art = "C" Then

                            If tsm_RTF_NORM_COURIER_09.Checked Then

                                RichTextBox.Clear()
                                'CHARMAP
                                RichTextBox.SelectionFont = New Drawing.Font("Courier New", 9)
                                'SCHREIBEN RTF
                                RichTextBox.SelectedText = dRTF & vbCr
                                iBS_SetStatusText("Position (-->Courier New · 9): " & G_DROZ)
                                Refresh()

                            Else

                                If tsm_RTF_NORM_COURIER_10.Checked Then

                                    RichTextBox.Clear()
                                    'CHARMAP
                                    RichTextBox.SelectionFont = New Drawing.Font("Courier New", 10)
                                    'SCHREIBEN RTF
                                    RichTextBox.SelectedText = dRTF & vbCr
                                    iBS_SetStatusText("Position (-->Courier New · 10): " & G_DROZ)
                                    Refresh()

                                Else

                                    If tsm_RTF_NORM_COURIER_11.Checked Then

                                        RichTextBox.Clear()
                                        'CHARMAP
                                        RichTextBox.SelectionFont = New Drawing.Font("Courier New", 11)
                                        'SCHREIBEN RTF
                                        RichTextBox.SelectedText = dRTF & vbCr
                                        iBS_SetStatusText("Position (-->Courier New · 11): " & G_DROZ)
                                        Refresh()

                                    Else

                                        RichTextBox.Clear()
                                        'CHARMAP
                                        RichTextBox.SelectionFont = New Drawing.Font("Courier New", 12)
                                        'SCHREIBEN RTF
                                        RichTextBox.SelectedText = dRTF & vbCr
                                        iBS_SetStatusText("Position (-->Courier New · 12): " & G_DROZ)
                                        Refresh()

                                    End If

                                End If

                            End If

                        End If

                    End If

                    'die Daten lesen des Items und gleich wieder in DT stellen (NachSchreiben)
                    dtKABPOS.Rows(i)("RTF_LANG") = RichTextBox.Rtf

                Catch ex As Exception

                    ' This block handles an RTF_LANG that could not be loaded. The plain LANG text
                    ' is formatted instead and overwrites RTF_LANG. If this also fails, the error
                    ' is reported and RTF_LANG keeps its loaded value.
                    Try

                        'ECHTER RTF-CODE (SOLL STEHEN) IST FALSCH
                        'DER LANGTEXT WURDE MANUELL GEÄNDERT
                        RichTextBox.Text = dtKABPOS.Rows(i)("LANG")

                        'QUELL-TEXT
                        dRTF = RichTextBox.Text

                        ' The same font selection again, applied to the LANG fallback text.
                        If _art = "A" Then

                            If tsm_RTF_NORM_ARIAL_09.Checked Then

                                RichTextBox.Clear()
                                'CHARMAP
                                RichTextBox.SelectionFont = New Drawing.Font("Arial", 9)
                                'SCHREIBEN RTF
                                RichTextBox.SelectedText = dRTF & vbCr
                                iBS_SetStatusText("Position (-->Arial · 9): " & G_DROZ)
                                Refresh()

                            Else

                                If tsm_RTF_NORM_ARIAL_10.Checked Then

                                    RichTextBox.Clear()
                                    'CHARMAP
                                    RichTextBox.SelectionFont = New Drawing.Font("Arial", 10)
                                    'SCHREIBEN RTF
                                    RichTextBox.SelectedText = dRTF & vbCr
                                    iBS_SetStatusText("Position (-->Arial · 10): " & G_DROZ)
                                    Refresh()

                                Else

                                    If tsm_RTF_NORM_ARIAL_11.Checked Then

                                        RichTextBox.Clear()
                                        'CHARMAP
                                        RichTextBox.SelectionFont = New Drawing.Font("Arial", 11)
                                        'SCHREIBEN RTF
                                        RichTextBox.SelectedText = dRTF & vbCr
                                        iBS_SetStatusText("Position (-->Arial · 11): " & G_DROZ)
                                        Refresh()

                                    Else

                                        RichTextBox.Clear()
                                        'CHARMAP
                                        RichTextBox.SelectionFont = New Drawing.Font("Arial", 12)
                                        'SCHREIBEN RTF
                                        RichTextBox.SelectedText = dRTF & vbCr
                                        iBS_SetStatusText("Position (-->Arial · 12): " & G_DROZ)
                                        Refresh()

                                    End If

                                End If

                            End If

                        Else

                            If _art = "C" Then

                                If tsm_RTF_NORM_COURIER_09.Checked Then

                                    RichTextBox.Clear()
                                    'CHARMAP
                                    RichTextBox.SelectionFont = New Drawing.Font("Courier New", 9)
                                    'SCHREIBEN RTF
                                    RichTextBox.SelectedText = dRTF & vbCr
                                    iBS_SetStatusText("Position (-->Courier New · 9): " & G_DROZ)
                                    Refresh()

                                Else

                                    If tsm_RTF_NORM_COURIER_10.Checked Then

                                        RichTextBox.Clear()
                                        'CHARMAP
                                        RichTextBox.SelectionFont = New Drawing.Font("Courier New", 10)
                                        'SCHREIBEN RTF
                                        RichTextBox.SelectedText = dRTF & vbCr
                                        iBS_SetStatusText("Position (-->Courier New · 10): " & G_DROZ)
                                        Refresh()

                                    Else

                                        If tsm_RTF_NORM_COURIER_11.Checked Then

                                            RichTextBox.Clear()
                                            'CHARMAP
                                            RichTextBox.SelectionFont = New Drawing.Font("Courier New", 11)
                                            'SCHREIBEN RTF
                                            RichTextBox.SelectedText = dRTF & vbCr
                                            iBS_SetStatusText("Position (-->Courier New · 11): " & G_DROZ)
                                            Refresh()

                                        Else

                                            RichTextBox.Clear()
                                            'CHARMAP
                                            RichTextBox.SelectionFont = New Drawing.Font("Courier New", 12)
                                            'SCHREIBEN RTF
                                            RichTextBox.SelectedText = dRTF & vbCr
                                            iBS_SetStatusText("Position (-->Courier New · 12): " & G_DROZ)
                                            Refresh()

                                        End If

                                    End If

                                End If

                            End If

                        End If

                        'die Daten lesen des Items und gleich wieder in DT stellen (NachSchreiben)
                        dtKABPOS.Rows(i)("RTF_LANG") = RichTextBox.Rtf

                    Catch ex1 As Exception

                        Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)

                    End Try

                End Try

            End If

            ' This runs for every row after the three cases, so a row with an empty LANG always
            ' ends with RTF_LANG cleared, even if it held RTF before; RTF is not kept for a
            ' position without plain text.
            If iBSStr(dtKABPOS.Rows(i)("LANG")).Trim = "" Then
                dtKABPOS.Rows(i)("RTF_LANG") = Nothing
            End If

            'UPDATE DER TABELLE ÜBER ADAPTER
            Try

                ' Update sends every pending change in dtKABPOS, not only row i. A row whose save
                ' failed is reverted, so it is not sent again on later calls.
                daKABPOS.Update(dtKABPOS)

            Catch ex As Exception

                ' Each failed save adds one protocol line naming the position by G_DROZ. Below,
                ' nrPROTO decides between the success message and the error message with the
                ' Notepad file.
                nrPROTO = nrPROTO + 1
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Normierung [Update] fehlgeschlagen an Position: " & G_DROZ
                dtPROTO.Rows.Add(drPROTO)
                dtKABPOS.Rows(i).RejectChanges()

            End Try

        Next

        ' The progress bar, status line and wait cursor are reset before either closing dialog is
        ' shown.
        L_PB_ANZ("AUS", 0)

        iBS_SetStatusText("")
        Refresh()

        Cursor.Current = Cursors.Arrow

        '------------------------------------------------------------------------------------
        'SERIENMELDUNG
        '------------------------------------------------------------------------------------
        If nrPROTO = 0 Then

            ASKText = ""
            ' The count covers all loaded rows, including rows skipped for having no text and rows
            ' whose reformatting raised an error, because only failed saves are counted as errors.
            ' Example: with 120 rows, of which 10 have no LANG, the message still reports 120.
            UFModule.PutItemID(ASKText, "T0", "Es wurden '" & dtKABPOS.Rows.Count & "' Positionen normiert.")
            UFModule.PutItemID(ASKText, "T1", "")
            ' Any _art other than "A" is reported as Courier New here.
            If _art = "A" Then
                UFModule.PutItemID(ASKText, "T2", "Hinweis: Die Normierung erfolgte auf 'Arial'.")
            Else
                UFModule.PutItemID(ASKText, "T2", "Hinweis: Die Normierung erfolgte auf 'Courier New'.")
            End If
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

        Else

            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Es wurden '" & nrPROTO & "' Fehler festgestellt!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            ' The error dialog passes "F" under BI where the other two dialogs pass "I".
            UFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()

            'PROTOKOLL NOTEPAD
            Dim dtPROTO1 As String = TMPDIR & "\RTF_Normierung_" & BENUTZER & ".txt"
            ' File.CreateText overwrites an existing file, so the per-BENUTZER file in TMPDIR
            ' holds only the latest run's protocol.
            Dim sw As StreamWriter = File.CreateText(dtPROTO1)

            ' The header carries the current time and BENUTZERNAME, followed by a blank line and
            ' then one line per protocol row.
            sw.Write("Protokoll RTF Normierung vom " & Date.Now & " von: " & BENUTZERNAME & vbCrLf & vbCrLf)
            For Each drPROTO As DataRow In dtPROTO.Rows
                sw.Write(drPROTO("TEXT") & vbCrLf)
            Next drPROTO
            sw.Close()

            ' Process.Start returns without waiting for Notepad, so the renumbering below runs
            ' while the protocol is still open.
            System.Diagnostics.Process.Start("notepad.exe", dtPROTO1)

        End If

        'POSITIONEN + ZWSUMMEN NEU NUMERIEREN
        L_ANZ_OZ(LEPO)

    End Sub

    ''' <summary>
    ''' Hides GB_PO and GB_OZ and puts the focus back on OZANZ.
    ''' </summary>
    Private Sub tsm_OZEX_Click(sender As System.Object, e As System.EventArgs) Handles tsm_OZEX.Click
        GB_PO.Hide()
        GB_OZ.Hide()
        OZANZ.Focus()
    End Sub

    Private Sub tsm_POS_Click(sender As System.Object, e As System.EventArgs) Handles tsm_POS.Click
        H_POS.Focus()
    End Sub

    ''' <summary>
    ''' Makes tsm_RTF_XX exclusive among the nine tsm_RTF_* font entries listed here. If it is now
    ''' checked, the eight other entries are cleared. If the click left it unchecked, it is checked
    ''' again, so clicking the selected entry keeps it selected.
    ''' </summary>
    Private Sub tsm_RTF_XX_Click(sender As System.Object, e As System.EventArgs) Handles tsm_RTF_XX.Click
        If tsm_RTF_XX.Checked Then
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_XX.Checked = True
        End If
        ' A menu click closes the drop-downs. Reopening tsm_OPTIONEN and then tsm_RTF, parent
        ' before child, keeps the menu open so the new check mark is visible and another entry can
        ' be picked.
        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Works like tsm_RTF_XX_Click, for Arial 9: tsm_RTF_XX and the seven other size entries are
    ''' cleared, and an unchecked click is turned back into checked.
    ''' </summary>
    Private Sub tsm_RTF_ARIAL_09_Click(sender As System.Object, e As System.EventArgs) Handles tsm_RTF_ARIAL_09.Click
        If tsm_RTF_ARIAL_09.Checked Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_ARIAL_09.Checked = True
        End If
        ' The Arial submenu is reopened as a third level, so the user stays at the list of Arial
        ' sizes.
        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_ARIAL.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Arial 10 version of the handler above, with the same rule of clearing the others and
    ''' re-checking on an unchecked click.
    ''' </summary>
    Private Sub tsm_RTF_ARIAL_10_Click(sender As System.Object, e As System.EventArgs) Handles tsm_RTF_ARIAL_10.Click
        If tsm_RTF_ARIAL_10.Checked Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_ARIAL_10.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_ARIAL.ShowDropDown()
    End Sub

#End Region

#End Region

End Class
