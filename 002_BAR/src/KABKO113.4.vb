' Copies the positions listed in the ZIANZ grid from their source project into the target project
' ZProjekt, each under a new OZ built from the row's structure columns. L_EINLESEN drives the run.
' It checks the grid, asks for confirmation and can prepare a supplement number and position type.
' It then calls L_KABPOS for each row and, depending on KABPOS_OK and on what dtKABPOS holds
' afterwards, the routines for the dependent tables. Each copy routine reads the source record by
' firm, project and OZ, clones its first row column by column, sets the target project and OZ, and
' writes it back through the form's data adapter. Dialogs are built in BAR_Global.ASKText and
' their answer comes back in BAR_Global.DollarStatus.
Imports System.Data.Odbc
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL
Imports CYLARIA.ENTW.iBS
Imports combit.Reporting
Imports Infragistics.Win

Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' True when L_KABPOS has saved the copied KABPOS row.
    Private KABPOS_OK As Boolean

    ' ------------------------------------------------------------- [KABPOS lesen]
    Private Sub L_OZ_LESEN(ByRef _oz__ As String, ByRef _reco As Boolean)

        ' Looks up KABPOS rows of project QProjekt with the given OZ and reports through _reco
        ' whether any exist; the rows stay in dtKABPOS, which is replaced by a fresh table on each
        ' call.
        Using cmdOZLESEN As New OdbcCommand

            With cmdOZLESEN
                .Parameters.Clear()
                Try
                    .Connection = cnnPGMKAIBS

                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR.BAR_Global.PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = QProjekt
                    .Parameters.Add("OZ", OdbcType.Char).Value = _oz__

                    .CommandType = CommandType.Text

                    ' The shared adapter's select command is replaced by this query, so each
                    ' routine sets its own command before filling.
                    daKABPOS.SelectCommand = cmdOZLESEN

                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                    If dtKABPOS.Rows.Count = 0 Then
                        _reco = False
                    Else
                        _reco = True
                    End If

                Catch ex As Exception
                    ' On an error the message goes to GL.Fehlermeldung with the current stack
                    ' trace, and _reco keeps the value the caller passed in.
                    Dim st As New StackTrace
                    Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                End Try
            End With
        End Using

    End Sub

    ' -------------------------------------------------------------
    Private Sub L_EINLESEN()

        ' Runs the whole copy: grid check, confirmation, optional supplement numbering, the
        ' per-row copy loop, and finally a summary with the number of saved KABPOS rows.
        Dim NNOK As Integer, XTEXT As String
        Dim XKURZ As String
        Dim QPR As String, QOZ As String, LVME As String, _ME__ As String
        Dim _rowx As UltraWinGrid.UltraGridRow

        BAR_Global.ASKText = ""

        '... Positionen checken
        For Each _rowx In ZIANZ.Rows
            ' A row with a unit (ME__) but no POS stops the whole run at the first such row,
            ' before anything is written, with a warning that points to renumbering.
            If iBSStr(_rowx.Cells("ME__").Value) <> vbNullString Then
                If iBSStr(_rowx.Cells("POS").Value) = vbNullString Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Positionsnummer fehlt! [Neunummerierung?]")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")

                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")

                    PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            End If
        Next

        '--------------------------------------------------------------
        '------------------------------------------------------ EINLESEN
        '
        Dim KOPTXT As String
        Dim KOPK As String
        Dim KOPM As String
        Dim KOPA As String
        KOPTXT = "Kopieroptionen:"
        KOPK = "Mit Kalkulationsdaten"
        KOPM = "Mit Mengenermittlungsdaten"
        KOPA = "Mit Ausschreibungsdaten"
        ' Here the three menu options only change the wording of the confirmation; tsm_KAL also
        ' clears EP_KAL later in L_KABPOS.
        If tsm_KAL.Checked = False Then
            KOPK = "Ohne Kalkulationsdaten!"
        End If
        If tsm_MAS.Checked = False Then
            KOPM = "Ohne Mengenermittlungsdaten!"
        End If
        If tsm_AUS.Checked = False Then
            KOPA = "Ohne Ausschreibungsdaten!"
        End If

        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Sollen die Positionen jetzt in das Projekt eingelesen werden?")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", KOPTXT)
        PutItemID(BAR_Global.ASKText, "T3", KOPK)
        PutItemID(BAR_Global.ASKText, "T4", KOPM)
        PutItemID(BAR_Global.ASKText, "T5", KOPA)

        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")

        PutItemID(BAR_Global.ASKText, "BI", "?")
        BAR_Global.DollarStatus = 0

        BAR_Subs.ASK()

        ' DollarStatus 2 answers the second button, Abbruch, so nothing is copied.
        If BAR_Global.DollarStatus = 2 Then
            Exit Sub
        End If

        'Neunummerierung der OZ im OA
        Try
            ' Supplement numbering only runs when tstb_NNE holds a number above zero; any failure
            ' in this block is ignored and the copy goes on.
            If iBSInt(tstb_NNE.Text) > 0 Then

                Using cmdKABPOA As New OdbcCommand

                    With cmdKABPOA
                        Try
                            .Connection = cnnPGMKAIBS

                            ' Reads the KABPOA entries of the target project PROJEKT_NR flagged
                            ' with NACHTRAG = 'T'; their first row's NUMMER becomes the position
                            ' type for the copies.
                            .CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NACHTRAG = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR.BAR_Global.PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                            .Parameters.Add("NACHTRAG", OdbcType.Char).Value = "T"

                            .CommandType = CommandType.Text

                            BAR_Global.daKABPOA.SelectCommand = cmdKABPOA

                            dtKABPOA = New DataTable
                            BAR_Global.daKABPOA.Fill(dtKABPOA)

                        Catch ex As Exception
                            Dim st As New StackTrace
                            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                        End Try
                    End With
                End Using

                ' NNKABPOA stays 0 when no such entry exists, which later leaves POSART of the
                ' copies unchanged; if several rows match only the first counts.
                NNKABPOA = 0
                If dtKABPOA.Rows.Count > 0 Then
                    NNKABPOA = iBSInt(dtKABPOA.Rows(0).Item("NUMMER"))
                End If

                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "In den Zielpositionen wird die Nachtragsnummer auf '" & tstb_NNE.Text & "' gesetzt!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "Die Positionsart wird auf '" & NNKABPOA & "' =Nachtragspositionsart gesetzt!")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")

                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "OK, aber nur die Nachtragsnummer")
                PutItemID(BAR_Global.ASKText, "B2", "Abbruch")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")

                PutItemID(BAR_Global.ASKText, "BI", "?")
                BAR_Global.DollarStatus = 0

                BAR_Subs.ASK()

                ' Status 2, the second button, keeps the supplement number but clears NNKABPOA so
                ' POSART is not touched; status 3 cancels the whole run.
                If BAR_Global.DollarStatus = 2 Then
                    NNKABPOA = 0
                ElseIf BAR_Global.DollarStatus = 3 Then
                    Exit Sub
                End If

            End If
        Catch ex As Exception
        End Try

        '--------------------------------------------------------------
        '------------------------------------------------------ EINLESEN
        '
        XTEXT = ""
        NNOK = 0

        ' An exception anywhere in the loop ends it; rows already copied stay written and the
        ' summary below still reports the count reached so far.
        Try
            For Each _rowx In ZIANZ.Rows
                '... Reihenfolge, der Einlesung, wird entsprechend der Reihenfolge des Grids bestimmt! (mit Dollar AS)
                _rowx.Activated = True
                ' Activating and selecting the row shows which row is being processed; both flags
                ' are reset at the end of the iteration.
                _rowx.Selected = True
                'Abfrage ob neue Position oder Zeilentext

                Try
                    QPR = Convert.ToString(_rowx.Cells("QPR").Value)
                    QOZ = Convert.ToString(_rowx.Cells("QOZ").Value)
                Catch ex As Exception
                    QPR = ""
                    QOZ = ""
                End Try

                ' Rows without a source project have nothing to copy and are passed over, apart
                ' from the selection toggling.
                If QPR = "" Then
                Else


                    Dim ST5 As String
                    Dim ST4 As String
                    Dim ST3 As String
                    Dim ST2 As String
                    Dim ST1 As String
                    Dim _pos As String
                    Dim _ind As String


                    ' Each structure column is read on its own so a missing or unreadable cell
                    ' falls back to an empty string instead of dropping the row.
                    Try
                        ST5 = Convert.ToString(_rowx.Cells("ST5").Value)
                    Catch ex As Exception
                        ST5 = ""
                    End Try

                    Try
                        ST4 = Convert.ToString(_rowx.Cells("ST4").Value)
                    Catch ex As Exception
                        ST4 = ""
                    End Try

                    Try
                        ST3 = Convert.ToString(_rowx.Cells("ST3").Value)
                    Catch ex As Exception
                        ST3 = ""
                    End Try

                    Try
                        ST2 = Convert.ToString(_rowx.Cells("ST2").Value)
                    Catch ex As Exception
                        ST2 = ""
                    End Try

                    Try
                        ST1 = Convert.ToString(_rowx.Cells("ST1").Value)
                    Catch ex As Exception
                        ST1 = ""
                    End Try

                    Try
                        _pos = Convert.ToString(_rowx.Cells("POS").Value)
                    Catch ex As Exception
                        _pos = ""
                    End Try

                    Try
                        _ind = Convert.ToString(_rowx.Cells("IND").Value)
                    Catch ex As Exception
                        _ind = ""
                    End Try


                    Dim S As String = ""
                    ' XTEXT, as filled by KAS113_RSHIFT from the levels ST5 to ST1, POS and IND,
                    ' is the OZ that every copy routine below gives the new records.
                    KAS113.KAS113_RSHIFT(XTEXT, S, ST5, ST4, ST3, ST2, ST1, _pos, _ind)

                    XKURZ = iBSStr(_rowx.Cells("KURZ").Value).Trim

                    LVME = ""
                    _ME__ = ""
                    ' Quantity and unit are taken only for rows with a POS; other rows pass empty
                    ' strings, so LV_MENGE becomes iBSDec of an empty string and DIM stays empty.
                    If _pos <> "" Then
                        ' Formatted with three decimals and group separators, e.g. 1234.5 becomes
                        ' 1,234.500 under an English culture; L_KABPOS turns it back into a number
                        ' with iBSDec.
                        LVME = iBSDec(_rowx.Cells("LVME").Value).ToString("###,###,##0.000")
                        _ME__ = iBSStr(_rowx.Cells("ME__").Value).Trim
                        ' A bullet in the unit column is stored as an empty DIM.
                        If _ME__ = "•" Then
                            _ME__ = ""
                        End If
                    End If


                    ' L_KABPOS sets KABPOS_OK and leaves dtKABPOS holding the source read, which
                    ' the test below inspects.
                    L_KABPOS(XTEXT, QPR, QOZ, LVME, _ME__, XKURZ)  'KABPOS

                    ' NNOK counts only saved KABPOS rows. When a source record exists but its
                    ' copy was not saved, the other tables are not copied for this row.
                    If KABPOS_OK = True Then
                        NNOK = NNOK + 1
                    End If

                    ' Also true when the source has no KABPOS row at all, so the other tables are
                    ' still copied for such rows.
                    If KABPOS_OK = True OrElse dtKABPOS Is Nothing OrElse dtKABPOS.Rows.Count = 0 Then
                        ' L_OKABPOS below follows the same read, clone and write pattern as
                        ' L_KABPOS, without the field overrides.
                        L_OKABPOS(XTEXT, QPR, QOZ)  'OKABPOS

                        L_KABPON(XTEXT, QPR, QOZ)  'KABPON

                        L_KABPOT(XTEXT, QPR, QOZ)  'KABPOT

                        L_KABPOV(XTEXT, QPR, QOZ)  'KABPOV

                        L_KABTL(XTEXT, QPR, QOZ)    'KABTL

                        L_KABEKT(XTEXT, QPR, QOZ)    'KABEKT

                        L_KABMEK(XTEXT, QPR, QOZ)    'KABMEK

                        L_KABMED(XTEXT, QPR, QOZ)    'KABMED

                        L_KABME4(XTEXT, QPR, QOZ)    'KABME4

                        L_KABKTM(XTEXT, QPR, QOZ)   'KABKTM

                        L_KABGOZ(XTEXT, QPR, QOZ)   'KABGOZ
                    End If
                End If

                _rowx.Activated = False
                _rowx.Selected = False
            Next
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        End Try

        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & CStr(NNOK) & "' Positionen gespeichert")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")

        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")

        PutItemID(BAR_Global.ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0

        BAR_Subs.ASK()

    End Sub

    ' ------------------------------------------------------------- [KABPOS]
    Private Sub L_KABPOS(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String, ByVal _lvme As String, ByVal _me__ As String, ByVal _kurz As String)

        ' Reset first so every early exit below reports the position as not saved to L_EINLESEN.
        KABPOS_OK = False

        Using cmdKABPOS As New OdbcCommand

            With cmdKABPOS
                Try

                    .Parameters.Clear()
                    .Connection = cnnPGMKAIBS

                    ' The source row is looked up by firm, source project and source OZ.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR.BAR_Global.PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
                    .Parameters.Add("OZ", OdbcType.Char).Value = _qoz

                    .CommandType = CommandType.Text

                    daKABPOS.SelectCommand = cmdKABPOS

                    dtKABPOS.Clear()
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                    ' No source row: nothing to copy, KABPOS_OK stays False, and L_EINLESEN still
                    ' copies the other tables because dtKABPOS is empty.
                    If dtKABPOS.Rows.Count = 0 Then Exit Sub

                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    Exit Sub
                End Try
            End With
        End Using


        'LANG muss geholt werden, da legacey Programm bei der ersten Position nicht erfasst wurde.
        'zur Vermeidung, dass der Inhalt von der ersten Position verwendet wird, muss der Inhalt vom RowObjekt geholt werden!
        If RTF_AKTIV = True Then
            ' RTF_LANG is loaded from the source row's RTF text, or from its plain LANG text when
            ' there is none, and normalized by L_RTF_NORM before the clone is built.
            Try
                If dtKABPOS.Rows(0).Item("RTF_LANG") = Nothing Then
                    If iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim = "" Then
                    Else
                        RTF_LANG.Content = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                    End If
                Else
                    RTF_LANG.Content = dtKABPOS.Rows(0).Item("RTF_LANG")
                End If

                Call L_RTF_NORM()

            Catch ex As Exception
            End Try
        End If

        ' Only the first matching row is copied, even if the query returns several.
        Dim sav_dr As DataRow = dtKABPOS.Rows(0) 'aktueller Bestand
        ' NewRow gives a detached row with the table's columns; after Rows.Add it is in Added
        ' state, so Update writes it as a new record while the unchanged source row is not
        ' written.
        Dim new_dr As DataRow = dtKABPOS.NewRow 'neuer Datensatz

        'Werte vom aktuellen Bestand in neue Satz übernehmen
        For Each dc As DataColumn In dtKABPOS.Columns
            ' Every column is copied, key columns included, which is why PROJEKT and OZ must be
            ' overwritten before the row is added.
            new_dr.Item(dc.ColumnName) = sav_dr.Item(dc.ColumnName)
        Next

        'Abweichende Werte übernehmen
        new_dr("LV_MENGE") = iBSDec(_lvme)
        ' Together with LV_MENGE above, the unit and short text come from the grid row rather than
        ' the source record.
        new_dr("DIM") = _me__
        new_dr("TEXT") = _kurz

        'Falls Option EP nicht mit übernehmen gewünscht = '0'
        If tsm_EP.Checked = True Then
            ' A checked tsm_EP clears all three prices; an unchecked tsm_KAL clears only EP_KAL,
            ' so with tsm_EP checked the second test changes nothing more.
            new_dr("EP_KAL") = 0
            new_dr("EP_FAK") = 0
            new_dr("EP_ZIEL") = 0
        End If

        'Falls Option EP-Kalk nicht mit übernehmen gewünscht = '0'
        If tsm_KAL.Checked = False Then
            new_dr("EP_KAL") = 0
        End If

        '************************************************
        '**************** RTF_Feld füllen! **************
        '************************************************
        If RTF_AKTIV = True Then
            Try
                ' Without RTF text the clone takes its LANG text, otherwise the source row's RTF
                ' text, which equals the cloned value; after normalizing, the result goes into the
                ' new row, and an error leaves the cloned RTF_LANG unchanged.
                If IsDBNull(new_dr("RTF_LANG")) OrElse new_dr("RTF_LANG") = Nothing Then
                    If iBSStr(new_dr.Item("LANG")).Trim = "" Then
                    Else
                        RTF_LANG.Content = iBSStr(new_dr.Item("LANG")).Trim
                    End If
                Else
                    RTF_LANG.Content = sav_dr("RTF_LANG")
                End If

                Call L_RTF_NORM()
                new_dr("RTF_LANG") = RTF_LANG.Content
            Catch ex As Exception
            End Try
        End If
        '*************************************************
        '*************************************************

        '.........................................Neunummerierung vorbereiten
        Try
            ' Each copy gets the supplement number as NACH_NR, and POSART is replaced only when
            ' NNKABPOA is above zero; e.g. tstb_NNE = 3 with NNKABPOA = 0 sets NACH_NR to 3 and
            ' keeps the source POSART.
            If iBSInt(tstb_NNE.Text) > 0 Then
                new_dr("NACH_NR") = iBSInt(tstb_NNE.Text)
                If NNKABPOA > 0 Then
                    new_dr("POSART") = NNKABPOA
                End If
            End If
        Catch ex As Exception
        End Try

        Try
            new_dr("PROJEKT") = ZProjekt             '... Speichern..., da bei Neubest., sonst nicht vorbelegt!
            new_dr("OZ") = _zoz
            dtKABPOS.Rows.Add(new_dr) 'speichern

            Try
                ' A failure in Update is passed on to the error dialog below.
                daKABPOS.Update(dtKABPOS)
                ' Set only after Update returned, so L_EINLESEN counts the row and copies its
                ' dependent tables.
                KABPOS_OK = True
            Catch ex As Exception
                Throw
            End Try

        Catch ex As Exception
            ' Any failure while filling or saving the new row is reported here; KABPOS_OK remains
            ' False.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Position!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")

            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")

            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        End Try

    End Sub

    ' ------------------------------------------------------------- [OKABPOS]
    Private Sub L_OKABPOS(ByVal _zoz As String, ByVal _qpr As String, ByVal _qoz As String)

        ' Copies the first OKABPOS row of the source project and OZ to the target project under
        ' the new OZ; Refresh makes the status text visible while the copy loop runs.
        Me.iBS_SetStatusText("Kopieren Positionen [O] aktiv...")
        Me.Refresh()

        Using cmdOKABPOS As New OdbcCommand

            With cmdOKABPOS
                Try

                    .Parameters.Clear()
                    .Connection = cnnPGMKAIBS

                    .CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR.BAR_Global.PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
                    .Parameters.Add("OZ", OdbcType.Char).Value = _qoz

                    .CommandType = CommandType.Text

                    daOKABPOS.SelectCommand = cmdOKABPOS

                    dtOKABPOS.Clear()
                    dtOKABPOS = New DataTable
                    daOKABPOS.Fill(dtOKABPOS)

                    ' No OKABPOS row for the source position means nothing to copy and no message.
                    If dtOKABPOS.Rows.Count = 0 Then Exit Sub

                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    Exit Sub
                End Try
            End With
        End Using


        Dim sav_dr As DataRow = dtOKABPOS.Rows(0) 'aktueller Bestand
        Dim new_dr As DataRow = dtOKABPOS.NewRow 'neuer Datensatz

        'Werte vom aktuellen Bestand in neue Satz übernehmen
        For Each dc As DataColumn In dtOKABPOS.Columns
            new_dr.Item(dc.ColumnName) = sav_dr.Item(dc.ColumnName)
        Next

        Try
            new_dr("PROJEKT") = ZProjekt             '... Speichern..., da bei Neubest., sonst nicht vorbelegt!
            new_dr("OZ") = _zoz
            ' As in L_KABPOS the added row is inserted by Update; a failure is reported below but
            ' does not stop L_EINLESEN from calling the next table routine.
            dtOKABPOS.Rows.Add(new_dr) 'speichern

            Try
                daOKABPOS.Update(dtOKABPOS)
            Catch ex As Exception
                Throw
            End Try

        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Speichern der Positionen [OKABPOS]!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")

            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")

            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        End Try

    End Sub

End Class
