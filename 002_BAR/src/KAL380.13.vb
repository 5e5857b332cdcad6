' Reads this form's saved print and display settings for the current user and applies them to the
' form's controls. The settings live in the DRVOR column of a single KAVOR row, found by program
' name and user; if no row exists, a default row is built and saved first. Keys are written into
' DRVOR with PutItemID and read back by key with GetItemID. The values set the window position,
' menu check marks, the output mode, the print template and its comment, and the mail-text paths
' and subject. The check of the mail text file depends on CB_EMAIL, so it runs only after CB_EMAIL
' has been set.
Imports System.IO
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Drucken-Vorgabe"

    ''' <summary>
    ''' Any exception goes to the catch at the end, which stops the loading. Controls handled after
    ''' the failing statement keep their earlier state, so a key that cannot be read can leave later
    ''' settings unapplied.
    ''' </summary>
    Private Sub L_HOLE_VG()
        'Punkt (9)
        iBS_SetStatusText("Einlesen Vorgaben aktiv...")

        'Initialisieren des List&Label-Drucksystems
        RKANZ.iBSFirma = AppVar.FIRMA
        ' The print system gets the same program name and user that select the settings row below.
        RKANZ.iBSProgramm = Me.Name
        RKANZ.iBSBenutzer = AppVar.BENUTZER
        RKANZ.iBSLayoutName = "STANDARD"
        RKANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        RKANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        '-------------------------------------------------------------------------------'

        'Druckvorgaben (Druckeinstellungen) einlesen.
        Dim cmdVORGABE As New OdbcCommand

        With cmdVORGABE
            .Parameters.Clear()
        End With
        Try
            With cmdVORGABE
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? markers by position, so the two Parameters.Add calls must stay
                ' in the order PROGRAMM, BENUTZER.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = cmdVORGABE
            ' The table is cleared before Fill so a second call does not add rows to the old ones,
            ' since only Rows(0) is read later.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder builds insert, update and delete commands from the select, which
            ' lets Update below write the new default row. Update and delete commands need key
            ' information in the selected columns; if it is missing, the builder throws and the
            ' catch ends the method.
            Dim MyCmadBulderVORGABE As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = MyCmadBulderVORGABE.GetInsertCommand(True)
            daKAVOR.UpdateCommand = MyCmadBulderVORGABE.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = MyCmadBulderVORGABE.GetDeleteCommand(True)

            'Wenn Vorgabesatz nicht vorhanden, dann Rec neu anlegen
            Dim DRVOR As String
            DRVOR = ""
            ' When the user has no row yet, the defaults are collected into DRVOR and the row is
            ' inserted at once. For example, a new user gets AUSGABE=P, which later checks CB_PDF,
            ' and ANZAHL=1.
            If dtKAVOR.Rows.Count = 0 Then
                Dim aktVorgabeZeile As DataRow = dtKAVOR.NewRow
                'Alle Druckvorgaben hier eintragen
                PutItemID(DRVOR, "tsm_P13", "F")
                PutItemID(DRVOR, "CB_WARTEN", "F")
                PutItemID(DRVOR, "RDATUM", "T")
                PutItemID(DRVOR, "BA_AUS", "NaNuTe")
                PutItemID(DRVOR, "ERTE", "")
                PutItemID(DRVOR, "ANZAHL", "1")
                PutItemID(DRVOR, "UZEI", "")
                PutItemID(DRVOR, "Vorlage", "KAL380_STD")
                PutItemID(DRVOR, "AUSGABE", "P")
                PutItemID(DRVOR, "CB_ORG", "F")
                PutItemID(DRVOR, "CB_BTL", "F")
                PutItemID(DRVOR, "BA", "F")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")


                aktVorgabeZeile.Item("DRVOR") = DRVOR
                aktVorgabeZeile.Item("PROGRAMM") = Me.Name
                aktVorgabeZeile.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(aktVorgabeZeile)
                daKAVOR.Update(dtKAVOR)
            Else
                ' If more than one row matches, only the first is used.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' The default row stores X_POS and Y_POS as "0", which below selects a centred start.
            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))

            ' ZENTRIERT=T overrides any saved position by forcing both coordinates to 0.
            If iBSStr(GetItemID(DRVOR, "ZENTRIERT")) = "T" Then
                tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If

            Dim arrScreens As Screen() = Screen.AllScreens
            Dim positionOkay As Boolean = False

            Dim s As String = ""
            Dim w, h As Integer

            ' Nacheinander, check ob der Screen zu sehen ist 
            For Each scrAkt As Screen In arrScreens
                s = s & scrAkt.DeviceName
                w = scrAkt.Bounds.Width
                h = scrAkt.Bounds.Height
                If scrAkt.Bounds.IntersectsWith(New System.Drawing.Rectangle(x_pos, y_pos, Me.Width, Me.Height)) Then
                    positionOkay = True
                    Exit For
                End If
            Next

            If Not positionOkay Then
                ' With no visible overlap, the tsm_NORM menu item is clicked in code. StartMerker
                ' is False during that click and is set back to True right after it.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' Only x_pos is tested. A saved position of 0,300 therefore centres the form, and its
            ' y value is ignored.
            If x_pos = 0 Then       'Punkt (10.2.2)
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            H_UZEI.Value = iBSStr(GetItemID(DRVOR, "UZEI")).Trim

            '26.01.2010 Schriftgrösse          
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            '----------------------------------------------------- 26.01.2010

            If iBSStr(GetItemID(DRVOR, "tsm_DRUNA")).Trim = "" Then
                tsm_DRUNA.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_DRUNA")).Trim = "T" Then
                    tsm_DRUNA.Checked = True
                Else
                    tsm_DRUNA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_RESUM")).Trim = "" Then
                tsm_RESUM.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_RESUM")).Trim = "T" Then
                    tsm_RESUM.Checked = True
                Else
                    tsm_RESUM.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_AZNETTO")).Trim = "" Then
                tsm_AZNETTO.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_AZNETTO")).Trim = "T" Then
                    tsm_AZNETTO.Checked = True
                Else
                    tsm_AZNETTO.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_AUF")).Trim = "" Then
                tsm_AUF.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_AUF")).Trim = "T" Then
                    tsm_AUF.Checked = True
                Else
                    tsm_AUF.Checked = False
                End If
            End If

            ' The two numeric fields go through iBSInt before being shown, while AUF_TX is copied
            ' as stored.
            tstb_AUF_LO.Text = iBSInt(GetItemID(DRVOR, "AUF_LO"))
            tstb_AUF_MA.Text = iBSInt(GetItemID(DRVOR, "AUF_MA"))
            tstb_AUF_TX.Text = GetItemID(DRVOR, "AUF_TX")

            If iBSStr(GetItemID(DRVOR, "tsm_ZB")).Trim = "" Then
                tsm_ZB.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_ZB")).Trim = "T" Then
                    tsm_ZB.Checked = True
                Else
                    tsm_ZB.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_P13")).Trim = "" Then
                tsm_P13.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_P13")).Trim = "T" Then
                    tsm_P13.Checked = True
                Else
                    tsm_P13.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_BAUS")).Trim = "" Then
                tsm_BAUS.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_BAUS")).Trim = "T" Then
                    tsm_BAUS.Checked = True
                Else
                    tsm_BAUS.Checked = False
                End If
            End If

            ' Unlike most flags, an empty tsm_TT counts as checked, so it is on for settings rows
            ' that do not contain the key. This value and tsm_TON are compared without Trim, so a
            ' value with spaces around it does not equal "T".
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If


            ' The date option has three states: "D" checks tsm_ZBA_DAT, "U" checks tsm_ZBA_DATU,
            ' and empty or any other letter checks tsm_ZBA_OHNE. Only one item is set; the code
            ' here does not clear the other two.
            If iBSStr(GetItemID(DRVOR, "tsm_ZBA")).Trim = "" Then
                tsm_ZBA_OHNE.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_ZBA")).Trim = "D" Then
                    tsm_ZBA_DAT.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "tsm_ZBA")).Trim = "U" Then
                        tsm_ZBA_DATU.Checked = True
                    Else
                        tsm_ZBA_OHNE.Checked = True
                    End If
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_ZBA_NAME")).Trim = "" Then
                tsm_ZBA_NAME.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_ZBA_NAME")).Trim = "T" Then
                    tsm_ZBA_NAME.Checked = True
                Else
                    tsm_ZBA_NAME.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "CB_WARTEN")).Trim = "" Then
                CB_WARTEN.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_WARTEN")).Trim = "T" Then
                    CB_WARTEN.Checked = True
                Else
                    CB_WARTEN.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_RNRVON")).Trim = "" Then
                tsm_RNRVON.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_RNRVON")).Trim = "T" Then
                    tsm_RNRVON.Checked = True
                Else
                    tsm_RNRVON.Checked = False
                End If
            End If

            '25.08.2016 Wenn leer, dann PDF.
            If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                'Punkt (9.9) Drucken-Hauptmenü
                If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "V" Then
                        CB_VOR.Checked = True
                    Else
                        If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "D" Then
                            CB_DRD.Checked = True
                        Else
                            If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "W" Then
                                CB_DRW.Checked = True
                            End If
                        End If
                    End If
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "CB_PDF_1")).Trim = "" Then
                CB_PDF_1.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_PDF_1")).Trim = "T" Then
                    CB_PDF_1.Checked = True
                Else
                    CB_PDF_1.Checked = False
                End If
            End If

            '04.08.2016 NEU
            If iBSStr(GetItemID(DRVOR, "CB_DMS")).Trim = "" Then
                CB_DMS.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_DMS")).Trim = "T" Then
                    CB_DMS.Checked = True
                Else
                    CB_DMS.Checked = False
                End If
            End If
            '--------------------------------------------- 04.08.2016 NEU

            If iBSStr(GetItemID(DRVOR, "CB_ORG")).Trim = "" Then
                ' The stored key is CB_ORG, but the control it sets is the menu item tsm_ORG.
                tsm_ORG.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_ORG")).Trim = "T" Then
                    tsm_ORG.Checked = True
                Else
                    tsm_ORG.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "CB_BTL")).Trim = "" Then
                CB_BTL.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_BTL")).Trim = "T" Then
                    CB_BTL.Checked = True
                Else
                    CB_BTL.Checked = False
                End If
            End If

            ' Without a BAUAKTE value, the button is hidden and CB_BA is unchecked and disabled.
            ' Otherwise the button shows "-->" plus BAUAKTE, unless a non-empty saved "Bauakte"
            ' text replaces it.
            If BAUAKTE = "" Then
                B_BA.Hide()
                CB_BA.Checked = False
                CB_BA.Enabled = False
            Else
                B_BA.Show()
                B_BA.Text = "-->" & BAUAKTE

                If iBSStr(GetItemID(DRVOR, "Bauakte")).Trim <> "" Then
                    B_BA.Text = iBSStr(GetItemID(DRVOR, "Bauakte")).Trim
                End If

                ' An empty BA counts as checked and colours the button with HeaderFarbe. The
                ' default row stores BA=F, so a new user starts unchecked.
                If iBSStr(GetItemID(DRVOR, "BA")).Trim = "" Then
                    CB_BA.Checked = True
                    B_BA.BackColor = HeaderFarbe
                Else
                    If iBSStr(GetItemID(DRVOR, "BA")).Trim = "T" Then
                        CB_BA.Checked = True
                        B_BA.BackColor = HeaderFarbe
                    Else
                        CB_BA.Checked = False
                    End If
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "Vorlage")).Trim = "" Then
                DD_DV.Value = ""
            Else
                DD_DV.Value = iBSStr(GetItemID(DRVOR, "Vorlage")).Trim 'Punkt (11.9) (11.10)

                '23.01.2014 Kommentar zur Druckvorlage                
                Dim objLL As New GL.LLKommentar
                Try
                    Dim DvWerte() As String
                    ' Only the part before the first "-->" is used as the template file name.
                    ' Example: "KAL380_STD-->Standard" reads DRUCKVORLAGEN\KAL380_STD.LST. A value
                    ' without "-->" is used whole.
                    DvWerte = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                    ' A failure while reading the template comment is caught here, so the settings
                    ' after this point still load.
                    objLL.LeseKommentar(DRUCKVORLAGEN & "\" & DvWerte(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
                Catch ex As System.Exception
                End Try
                '--------------------------------------------23.01.2014
            End If

            TEXT_NEU.Value = iBSStr(GetItemID(DRVOR, "ERTE")).Trim 'Punkt (11.11)
            DD_DRU.Text = iBSStr(GetItemID(DRVOR, "DD_DRU"))

            ' These paths must be set before the CB_EMAIL block below, which opens PfadnameMail.
            PfadnameMail = iBSStr(GetItemID(DRVOR, "PfadnameMail")).Trim
            PfadnameAnhang = iBSStr(GetItemID(DRVOR, "PfadnameAnhang")).Trim
            PfadnameMail_Angebot = iBSStr(GetItemID(DRVOR, "PfadnameMail_Angebot")).Trim 'GGfs. Verwenden: Angebots-Email. 02.2022

            If iBSStr(GetItemID(DRVOR, "CB_EMAIL")).Trim = "" Then
                CB_EMAIL.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_EMAIL")).Trim = "T" Then
                    CB_EMAIL.Checked = True
                Else
                    CB_EMAIL.Checked = False
                End If
            End If

            ' This block runs only when CB_EMAIL is checked and BEZ_FIRMA contains one of the two
            ' names, compared in lower case. An empty PfadnameMail or a missing file skips the
            ' block, so the settings loaded after this point are still read.
            If CB_EMAIL.Checked And (AppVar.BEZ_FIRMA.ToLower.IndexOf("nordhaus") >= 0 Or AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0) AndAlso File.Exists(PfadnameMail) Then
                Dim c1 As New System.Text.StringBuilder()

                Dim FILNAM As String

                FILNAM = System.IO.File.ReadAllText(PfadnameMail)
                c1.Append(FILNAM)
                ' If the mail text contains the #RNR placeholder, nothing happens. Otherwise a
                ' message is built in ASKText, using text keys T0 to T5, button keys B0 to B5 and
                ' BI, and then shown by ASK.
                If c1.ToString.IndexOf("#RNR") >= 0 Then
                Else
                    'Punkt (11.18)
                    PutItemID(ASKText, "T0", "In der Anschreibendatei '" & PfadnameMail & "'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "ist das Schlüsselwort für die Rechnungsnummernersetzung (#RNR) nicht vorhanden!")
                    PutItemID(ASKText, "T3", "#RNR = Ersetzung Rechnungsnummer")
                    PutItemID(ASKText, "T4", "#RDA = Ersetzung Rechnungsdatum")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "OK | Anschreibendatei bearbeiten")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "!")
                    ' DollarStatus is reset to 0 before ASK, so a value left over from an earlier
                    ' dialog cannot open the editor.
                    DollarStatus = 0
                    ASK()
                    If DollarStatus = 2 Then
                        ' The path is wrapped in quotes so that a path with spaces reaches Notepad
                        ' as one argument.
                        System.Diagnostics.Process.Start("notepad.exe", """" & PfadnameMail & """")
                    End If
                End If
            End If

            ' A stored count of 0 is shown as 1, so the copy count never starts at zero.
            If iBSInt(GetItemID(DRVOR, "ANZAHL")) = 0 Then
                SB_VT.Value = 1
            Else
                SB_VT.Value = iBSInt(GetItemID(DRVOR, "ANZAHL")) 'Punkt (11.2)
            End If

            ' An empty subject falls back to "Rechnung".
            BT_OUTLOOK.Text = iBSStr(GetItemID(DRVOR, "BETREFF")).Trim
            If BT_OUTLOOK.Text = "" Then
                BT_OUTLOOK.Text = "Rechnung"
            End If

            BT_OUTLOOK.BackColor = HeaderFarbe

            Betreffzeile_Angebot = iBSStr(GetItemID(DRVOR, "BETREFF_Angebot")).Trim 'GGf. Verwenden: Angebots-Email. 02.2022

            If iBSStr(GetItemID(DRVOR, "CB_ZUG")).Trim = "" Then
                CB_ZUG.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_ZUG")).Trim = "T" Then
                    CB_ZUG.Checked = True
                Else
                    CB_ZUG.Checked = False
                End If
            End If

            DD_BANK.Text = iBSStr(GetItemID(DRVOR, "DD_BANK"))

            If iBSStr(GetItemID(DRVOR, "CB_XRECHNUNG")).Trim = "" Then
                CB_XRECHNUNG.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_XRECHNUNG")).Trim = "T" Then
                    CB_XRECHNUNG.Checked = True
                Else
                    CB_XRECHNUNG.Checked = False
                End If
            End If


            ' Like tsm_TT, both tsm_OUTLOOK and tsm_Proto count as checked when their key is
            ' empty.
            If iBSStr(GetItemID(DRVOR, "tsm_OUTLOOK")).Trim = "" Then
                tsm_OUTLOOK.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_OUTLOOK")).Trim = "T" Then
                    tsm_OUTLOOK.Checked = True
                Else
                    tsm_OUTLOOK.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "tsm_Proto")).Trim = "" Then
                tsm_Proto.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_Proto")).Trim = "T" Then
                    tsm_Proto.Checked = True
                Else
                    tsm_Proto.Checked = False
                End If
            End If


        Catch myException As Exception
            ' The exception and the current stack trace are passed to GL.Fehlermeldung. Settings
            ' after the failing statement are not applied.
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, myException, False, "")
        Finally
            ' The command is disposed whether the loading succeeded or failed.
            If cmdVORGABE IsNot Nothing Then
                cmdVORGABE.Dispose()
            End If
        End Try
    End Sub

#End Region

End Class
