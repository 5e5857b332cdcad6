' Loads the KABPRZ project record for the current company and project into dtKABPRZ, creating and
' saving an empty one when none exists, then fills the form from that record's DATEN string. DATEN
' holds keyed items that are read with GetItemID. Those items set the BA_ANZ path display, the
' client and planner address fields, the H_TB text box, and a set of XR_ fields for invoice,
' contact, PDF and booking-system data. The adapter daKABPRZ keeps command-builder insert, update
' and delete commands generated from its select. dtKABPRO must already hold a row before the call,
' because its first row is read.
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Excel
Imports Infragistics.Win
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Everything from the XR_ reads onward runs outside the Try, so a failure there is not caught
    ''' in this method.
    ''' </summary>
    Private Sub L_HOLE_BA()

        ' BA_ANZ is hidden first so that it becomes visible again only when a path of more than
        ' four characters is built below.
        BA_ANZ.Hide()
        '*****************************
        '* LOKALE VARIABLEN DECLARIEREN
        '*****************************
        Dim icmPGMKAbl As New OdbcCommand
        ' This variable is reused as scratch text for three date items: Vertragvom, DB_VON and
        ' DB_BIS.
        Dim Vertragvom As String

        '*****************************
        icmPGMKAbl.Parameters.Clear()
        Try
            '*****************************
            '* SELECT UND ADAPTER FÜLLEN
            '*****************************
            icmPGMKAbl.Connection = cnnPGMKAIBS
            icmPGMKAbl.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            ' The two placeholders are positional, so these parameters must be added in the same
            ' order as FIRMA and PROJEKT appear in the WHERE clause.
            icmPGMKAbl.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA

            icmPGMKAbl.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            icmPGMKAbl.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = icmPGMKAbl
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            '************************************
            '*COMMAND BUILDER ÖFFNEN VON DA
            '************************************
            Dim cbdKABPRZ As New OdbcCommandBuilder(daKABPRZ)

            ' Passing True makes the generated commands use column names as parameter names.
            ' Because they come from the SELECT *, a later daKABPRZ.Update can write rows of
            ' dtKABPRZ back to KABPRZ.
            daKABPRZ.InsertCommand = cbdKABPRZ.GetInsertCommand(True) 'zustimmen
            daKABPRZ.UpdateCommand = cbdKABPRZ.GetUpdateCommand(True) 'ändern
            daKABPRZ.DeleteCommand = cbdKABPRZ.GetDeleteCommand(True) 'löschen

            Dim DatensatzKABPRZ As String = ""
            ' With no stored record, one row is built with empty BAUAKTE, text and address items
            ' and saved at once. After that, Rows(0) exists for every read below.
            If dtKABPRZ.Rows.Count = 0 Then

                '*****************************
                '* DATENSATZ 1 anlegen
                '*****************************
                Dim drKABPRZ As DataRow
                drKABPRZ = dtKABPRZ.NewRow
                PutItemID(DatensatzKABPRZ, "BAUAKTE", "")
                PutItemID(DatensatzKABPRZ, "TEXT_250", "")
                PutItemID(DatensatzKABPRZ, "ANSCHRIFT_AG_250", "")
                PutItemID(DatensatzKABPRZ, "ANSCHRIFT_PL_250", "")
                PutItemID(DatensatzKABPRZ, "ANSCHRIFT_AG_350", "")
                PutItemID(DatensatzKABPRZ, "ANSCHRIFT_PL_350", "")
                drKABPRZ.Item("DATEN") = DatensatzKABPRZ
                drKABPRZ.Item("FIRMA") = BAR_Global.PR_FIRMA
                drKABPRZ.Item("PROJEKT") = BAR_Global.PROJEKT_NR
                dtKABPRZ.Rows.Add(drKABPRZ)
                ' The new row is in the Added state, so this Update runs the generated insert
                ' command.
                daKABPRZ.Update(dtKABPRZ)
            Else
                DatensatzKABPRZ = dtKABPRZ.Rows(0).Item("DATEN")
            End If

            '*****************************
            '** BAUAKTE_PROJEKT LESEN
            '*****************************
            BAUAKTE_PROJEKT = ""
            If Not iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "BAUAKTE")).Trim = "" Then
                Dim ba_proj As String
                ba_proj = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "BAUAKTE")).Trim
                ' A path is built only when the stored item is longer than four characters. For
                ' example, BAUAKTE "C:\A" plus item "12345" gives "C:\A\12345", and a non-blank
                ' BAUAKTE_PR is appended after a further backslash.
                If ba_proj.Length > 4 Then

                    If iBSStr(BAR_Global.BAUAKTE_PR).Trim = "" Then
                        BAUAKTE_PROJEKT = BAR_Global.BAUAKTE + "\" + iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "BAUAKTE")).Trim
                    Else
                        BAUAKTE_PROJEKT = BAR_Global.BAUAKTE + "\" + iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "BAUAKTE")).Trim + "\" + BAR_Global.BAUAKTE_PR
                    End If
                    BA_ANZ.Value = BAUAKTE_PROJEKT
                    BA_ANZ.Show()

                End If
            End If

            '*****************************
            '** ADRESSEN LESEN
            '*****************************

            If tsm_BAUHERR.Checked = True Then
                ' NIX
            Else
                '*****************************
                '* AG ADRESSE
                '*****************************
                If iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "ANSCHRIFT_AG_350")).Trim = "" Then
                    ' KEINE ANGABEN IM PROJEKTSTEUERUNGSSATZ
                Else
                    ' This runs only when tsm_BAUHERR is unchecked and the stored _350 address is
                    ' non-blank. Otherwise BAUHERR keeps its current value.
                    BAUHERR.Value = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "ANSCHRIFT_AG_350")).Trim
                End If
                '*****************************
                '* PLANER
                '*****************************
                If iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "ANSCHRIFT_PL_350")).Trim = "" Then
                    ' KEINE ANGABEN IM PROJEKTSTEUERUNGSSATZ
                Else
                    ' Like BAUHERR, PLANER is only overwritten when a non-blank _350 planner
                    ' address is stored.
                    PLANER.Value = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "ANSCHRIFT_PL_350")).Trim
                End If
            End If

            '*****************************
            '* ICH INTERESSE ICH MICH NUR FÜR AUSSCHREIBUNGEN ******
            '*****************************
            If iBSStr(dtKABPRO.Rows(0).Item("KZ_RE_LI")).Trim = "I" Then
                ' This runs after the address step, so KZ_RE_LI "I" in the first dtKABPRO row
                ' clears PLANER even when an address was just loaded.
                PLANER.Value = ""
            End If

            '*****************************
            '** TEXT IN KABPRZ LIEGT EVTL. IM RTF-FORMAT VOR
            '*****************************

            Try
                ' Setting Rtf throws when the text is not valid RTF. In that case the Catch puts
                ' the same value in as plain text.
                Me.H_TB.Rtf = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "TEXPRO")).Trim
            Catch ex As Exception
                H_TB.Text = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "TEXPRO")).Trim
            End Try


        Catch EX2 As Exception

            ' Errors are reported, and the method goes on to read the e-invoice fields below
            ' when the record can be read.
            Dim Fehler As New Fehlermeldung(New StackTrace, EX2, False, "")
            ' These three checks guard the Rows(0) DATEN reads that follow the Try. A missing
            ' table, no row, or a null DATEN ends the method.
            If dtKABPRZ Is Nothing OrElse dtKABPRZ.Rows.Count = 0 OrElse IsDBNull(dtKABPRZ.Rows(0).Item("DATEN")) Then Exit Sub

        Finally
            ' The Finally also runs when the Catch leaves through Exit Sub.
            If icmPGMKAbl IsNot Nothing Then icmPGMKAbl.Dispose()
        End Try

        ' XR_Leitweg_ID is read from the item key "Leitlinien_ID".
        XR_Leitweg_ID = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "Leitlinien_ID")).Trim
        XR_Bestellnummer = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "Bestellnummer")).Trim
        XR_Vertragsnummer = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "Vertragsnummer")).Trim

        XR_Ansprechpartner = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "Ansprechpartner")).Trim
        XR_Telefon = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "Telefon")).Trim
        XR_eMail = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "eMail")).Trim
        XR_Ansprechpartner_AG = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "Ansprechpartner_AG")).Trim
        XR_Telefon_AG = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "Telefon_AG")).Trim
        XR_eMail_AG = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "eMail_AG")).Trim

        '************************************
        '*** Vertragvom
        '************************************
        Vertragvom = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "Vertragvom")).Trim
        Try
            ' The value is expected as DD.MM.YYYY and is rearranged to YYYYMMDD, for example
            ' "01.02.0003" becomes "00030201". Text shorter than ten characters makes Substring
            ' throw, and the Catch leaves XR_Vertragvom empty.
            XR_Vertragvom = Vertragvom.Substring(6, 4) + Vertragvom.Substring(3, 2) + Vertragvom.Substring(0, 2)

        Catch ex As Exception
            XR_Vertragvom = ""
        End Try

        '*****************************
        '** Anhandgabe PDF Datei 
        '**  xr_PDF_Datei = "file:1234@LV-NR@" AXX21\25.12.22\IMPORT\BEST_20221225_164629_109361_GA-NR.pdf"
        '**  XR_PDF_Obel  = "AXX21\25.12.22\IMPORT\BEST_20221225_164629_109361_GA-NR.pdf"
        '*****************************

        XR_PDF_Datei = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "PDF_Datei")).Trim
        Try
            '*** Dateiname ohne L (xr_PDF_Datei = "file:1234@LV-NR@" AXX21\25.12.22\IMPORT\BEST_20221225_164629_109361_GA-NR.pdf")
            ' L abschneiden
            Dim teile() As String = XR_PDF_Datei.Split(":"c)
            ' Split on ":" puts the text after the first colon in teile(1). For example, "a:XYZ"
            ' gives "XYZ", which the next lines trim and shorten to "YZ" by dropping its first
            ' character. An empty teile(1) leaves XR_PDF_ohneL as it was before.
            If Not teile(1) = "" Then
                XR_PDF_ohneL = iBSStr(teile(1)).Trim
                XR_PDF_ohneL = XR_PDF_ohneL.Substring(1, XR_PDF_ohneL.Length - 1)
            End If

        Catch ex As Exception
            ' With no colon, teile(1) is out of range, so the whole stored value is used. A
            ' teile(1) that trims to empty also lands here, because Substring(1, -1) throws.
            XR_PDF_ohneL = XR_PDF_Datei
        End Try


        '*****************************
        '** Dezentrales Buchungssystem
        '*****************************
        XR_DB_Name = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_Name")).Trim
        XR_DB_Strasse = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_Strasse")).Trim
        XR_DB_PLZ = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_PLZ")).Trim
        XR_DB_Ort = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_Ort")).Trim
        XR_DB_BST = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_BST")).Trim
        XR_DB_KNR = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_KNR")).Trim
        XR_DB_STNR = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_STNR")).Trim
        XR_DB_HRNR = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_HRNR")).Trim

        XR_DB_BST = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_BST")).Trim
        Vertragvom = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_VON")).Trim
        Try
            ' The same DD.MM.YYYY layout is used here, but the result has dashes, so "01.02.0003"
            ' becomes "0003-02-01". Short or empty text gives an empty XR_DB_VON.
            XR_DB_VON = Vertragvom.Substring(6, 4) + "-" + Vertragvom.Substring(3, 2) + "-" + Vertragvom.Substring(0, 2)

        Catch ex As Exception
            XR_DB_VON = ""
        End Try

        Vertragvom = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "DB_BIS")).Trim
        Try
            ' DB_BIS gets the same rearrangement to YYYY-MM-DD. It falls back to empty when the
            ' text is shorter than ten characters.
            XR_DB_BIS = Vertragvom.Substring(6, 4) + "-" + Vertragvom.Substring(3, 2) + "-" + Vertragvom.Substring(0, 2)

        Catch ex As Exception
            XR_DB_BIS = ""
        End Try

        XR_Bemerkung = iBSStr(GetItemID(CType(dtKABPRZ.Rows(0).Item("DATEN"), String), "Bemerkung")).Trim


    End Sub

End Class
