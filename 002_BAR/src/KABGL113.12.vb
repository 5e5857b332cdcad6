' Holds a form's start-up and shut-down handling: it restores this user's saved window, splitter,
' grid-row and menu settings and loads the project header. Settings live in one KAVOR row per
' program name and user, with every value packed into the single DRVOR string through PutItemID
' and GetItemID. L_HOLE_VG reads that row, creating it with defaults if it is missing, and applies
' it. It then reads the project row from KABPRO for the heading, the numbering widths and the
' colours. On closing, L_SETZE_VG writes the current state back into the same row before both ODBC
' connections are closed.
Imports System.Diagnostics
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Math
Imports System.Data.SqlClient
Imports GL


Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "Globaländerung Positionen [15.02.2024]"

#Region "neue für bearbeitung und Verarbeitung von Änderungen !"

    ''' <summary>
    ''' Starts the system calculator as a separate process; the form's data and state are not
    ''' involved.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    ''' <summary>
    ''' Starts the system text editor the same way, independent of this form.
    ''' </summary>
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")

    End Sub


    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub


#End Region

#Region "Programmvariable"

    ''' <summary>
    ''' AppVar supplies the company, user name, layout flag and connection string used to key the
    ''' settings and grid layouts.
    ''' </summary>
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    ''' <summary>
    ''' cnnPGMKAIBS carries every query in this file (KAVOR and KABPRO); both connections are closed
    ''' in the FormClosed handler.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    Private cnnPGMKAIBS As New OdbcConnection

#Region "Programmweite Deklaration der Sätze für das Kopieren ganzer Ebenen mittels Codeaufrufs"


    ''' <summary>
    ''' Shared by L_HOLE_VG and L_SETZE_VG; each of them sets a new SelectCommand, clears dtKAVOR
    ''' and refills it, so the table only ever holds the current user's settings row.
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable

    Private daKASFIT As New OdbcDataAdapter
    Private dtKASFIT As New DataTable

    Private daKASGEW As New OdbcDataAdapter
    Private dtKASGEW As New DataTable

    ''' <summary>
    ''' Holds the project row whose first record provides the heading text and the numbering digit
    ''' counts.
    ''' </summary>
    Private daKABPRO As New OdbcDataAdapter
    Private dtKABPRO As New DataTable

    Private daKABPOS As New OdbcDataAdapter
    Private dtKABPOS As New DataTable

    Private cbKABPOS As New OdbcCommandBuilder

    Private daKABPOS_UM As New OdbcDataAdapter
    Private dtKABPOS_UM As New DataTable


    Private daOKABPOS As New OdbcDataAdapter
    Private dtOKABPOS As New DataTable

    Private daKABPON As New OdbcDataAdapter
    Private dtKABPON As New DataTable

    Private daKABTL As New OdbcDataAdapter
    Private dtKABTL As New DataTable

    Private daKABEKT As New OdbcDataAdapter
    Private dtKABEKT As New DataTable

    Private daKABMED As New OdbcDataAdapter
    Private dtKABMED As New DataTable

    Private daKABKTM As New OdbcDataAdapter
    Private dtKABKTM As New DataTable

    Private daKABAOP As New OdbcDataAdapter
    Private dtKABAOP As New DataTable

    Private daKABGOZ As New OdbcDataAdapter
    Private dtKABGOZ As New DataTable

    Private daKABPOM As New OdbcDataAdapter
    Private dtKABPOM As New DataTable

    Private daKABPOT As New OdbcDataAdapter
    Private dtKABPOT As New DataTable

    Private daKABPOV As New OdbcDataAdapter
    Private dtKABPOV As New DataTable

    Private daKABPOD As New OdbcDataAdapter
    Private dtKABPOD As New DataTable

    Private daKABME4 As New OdbcDataAdapter
    Private dtKABME4 As New DataTable


#End Region

#End Region

#Region "Programmvariable für Exel-Übergabe"
    ''' <summary>
    ''' drGW is built from dtGW's schema when the form is constructed, when dtGW has no columns yet;
    ''' NewRow does not add the row to the table.
    ''' </summary>
    Private dtGW As New DataTable
    Private drGW As DataRow = dtGW.NewRow

    Private dtPROT As New DataTable
    Private drPROT As DataRow = dtPROT.NewRow

    Private AnzFeh As Integer = 0

#End Region

#Region "Programmvariable"

    Private AKPR As String = ""
    Private LEPO As String = ""
    Private MEMA As String = ""
    Private letztesFeld As Boolean = False

    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' True until the first Paint: the Paint handler then focuses OZANZ once and clears it.
    ''' L_HOLE_VG sets it False only for the duration of the tsm_NORM click.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Integer = 1 '1= Positionen / 2= Unterpositionen / 3= Einheiten annahme von Positionen
    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"
    Dim nichts_machen As Boolean = False 'verhindern das die Infobox einen aufruf mehrfach aufruft.
    Dim HITS As Integer = 0
    ''' <summary>
    ''' Window position loaded from X_POS/Y_POS; an X value of 0 means the form is centred instead
    ''' of placed.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim alte_oz As String = ""
    Dim neue_oz As String = ""
    ''' <summary>
    ''' Row height for the OZANZ grid: default 25, read from OZANZ_ZH and written back from the
    ''' active row's height on closing.
    ''' </summary>
    Dim ozanz_zh As Integer = 25
#End Region

#Region "GlobalVariable"

    ''' <summary>
    ''' As with dtGW, drPO and drPA are detached rows created from tables that have no columns at
    ''' construction time.
    ''' </summary>
    Dim dtPO As New DataTable
    Dim drPO As DataRow = dtPO.NewRow

    Dim dtPA As New DataTable
    Dim drPA As DataRow = dtPA.NewRow
#End Region

#Region "neu und Alt Daten"

    Private ArchivVerzeichnis As String = ""

    Private LoeschenAktiv As Boolean = False


#End Region

    ''' <summary>
    ''' Loads this user's saved window and menu settings, then the project header, the numbering
    ''' widths and the colours. The settings part must run first: an error in it is reported and the
    ''' project is still read.
    ''' </summary>
    Private Sub L_HOLE_VG()
        '************************************* Vorbelegung des iBSOz-Controls *******************************************************************************
        OZANZ.iBSFirma = AppVar.FIRMA
        ' OZANZ and PAANZ receive identical company, program, user, layout name and connection
        ' settings, so both grids are identified by this form's Name and the current user.
        OZANZ.iBSProgramm = Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        PAANZ.iBSFirma = AppVar.FIRMA
        PAANZ.iBSProgramm = Name
        PAANZ.iBSBenutzer = AppVar.BENUTZER
        PAANZ.iBSLayoutName = "STANDARD"
        PAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        '*************************************** holen der MausVoreinstellungen vom letzten aufruf ***********************************************************
        ' 04.03.09

        Dim daKAVOR_command = New OdbcCommand
        daKAVOR_command.Parameters.Clear()

        Try
            daKAVOR_command.Connection = cnnPGMKAIBS ' 20.05.2009
            ' ODBC binds the ? markers by position, so the parameters must be added in the order
            ' PROGRAMM, BENUTZER; their names do not affect binding.
            daKAVOR_command.CommandText = "SELECT * FROM KAVOR WHERE " _
  + "PROGRAMM = ? and " _
  + "BENUTZER = ?"

            daKAVOR_command.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            daKAVOR_command.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            daKAVOR_command.CommandType = CommandType.Text
            daKAVOR.SelectCommand = daKAVOR_command
            ' Clearing first keeps a repeated call from stacking rows from an earlier load in
            ' front of Rows(0).
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            ' The builder derives INSERT, UPDATE and DELETE from the SELECT; True makes it use
            ' column names as parameter names. UPDATE and DELETE need key or unique-column
            ' information in the result, otherwise the builder throws and the Catch below reports
            ' it.
            Dim cmdb_KAVOR As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdb_KAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdb_KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdb_KAVOR.GetDeleteCommand(True)

            ' erg collects all settings as one key-value string; GetItemID reads a key from it and
            ' PutItemID sets or replaces one.
            Dim erg As String = ""
            ' recCount is 0 only when the user has no saved row for this program, which triggers
            ' creation of the default row.
            Dim recCount = daKAVOR.Fill(dtKAVOR)
            If recCount = 0 Then
                Dim oRow As DataRow = dtKAVOR.NewRow
                ' neuen satz anlegen 
                ' initialisierung

                PutItemID(erg, "tsm_TT", "T")
                PutItemID(erg, "GRAD", "8")
                PutItemID(erg, "OZANZ_ZH", "25")
                PutItemID(erg, "PDF_QUER", "F")
                PutItemID(erg, "SCHWARZ_WEISS", "F")
                PutItemID(erg, "EXART_EXCEL", "T")
                PutItemID(erg, "EXART_PDF", "F")
                PutItemID(erg, "SPLITTER_VER", "630")
                PutItemID(erg, "X_POS", "0")
                PutItemID(erg, "Y_POS", "0")
                PutItemID(erg, "ME_X", "1100")
                PutItemID(erg, "ME_Y", "900")
                PutItemID(erg, "MERKER_MAX", "F")


                oRow("DRVOR") = erg
                oRow("PROGRAMM") = Name
                oRow("BENUTZER") = AppVar.BENUTZER ' Wert setzen

                ' Tabelleneintrag schreiben
                dtKAVOR.Rows.Add(oRow)
                ' The new row is inserted at once, so L_SETZE_VG can later rely on finding it as
                ' Rows(0).
                daKAVOR.Update(dtKAVOR)

            Else
                ' Only the first row is used; with the key of program and user there is normally
                ' exactly one.
                erg = dtKAVOR.Rows(0)("DRVOR")

            End If

            Dim meX, meY As Integer


            ' A maximised window skips the saved size and position entirely, so X_POS and Y_POS
            ' keep their field defaults of 100 for the screen check below.
            If iBSStr(GetItemID(erg, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else


                ' Saved sizes below 200 fall back to the defaults, e.g. ME_X "150" gives 1100; a
                ' conversion error resets both dimensions.
                meX = 1100
                meY = 900
                Try
                    meX = iBSInt(GetItemID(erg, "ME_X"))
                    meY = iBSInt(GetItemID(erg, "ME_Y"))

                    If meX < 200 Then
                        meX = 1100
                    End If
                    If meY < 200 Then
                        meY = 900
                    End If
                Catch ex As Exception
                    meX = 1100
                    meY = 900
                End Try


                X_POS = iBSInt(GetItemID(erg, "X_POS"))
                Y_POS = iBSInt(GetItemID(erg, "Y_POS"))

                ' Only X_POS is tested, so X 0 with Y 300 still centres the form; any other X
                ' places it with the saved width and height.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else

                    Me.SetDesktopBounds(X_POS, Y_POS, meX, meY)
                End If
            End If

            'üüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüüü
            ' Case im mehrere Bildeschirmen di Mausposition anpassen an die erste Seite anpassen
            Dim screens = Screen.AllScreens
            Dim MausIO As Boolean = True


            Dim TEXT_Screen As String = ""
            Dim ScreenW, ScreenH As Integer

            ' The position counts as reachable only if it lies within the width and height of
            ' every screen, measured from 0. Example: screens 1920 and 1280 wide with X_POS 1500
            ' pass the first, fail the second, and the loop stops with MausIO False.
            For Each s In screens
                TEXT_Screen = TEXT_Screen & s.DeviceName
                ScreenW = s.Bounds.Width
                ScreenH = s.Bounds.Height

                If X_POS > ScreenW Then
                    MausIO = False
                    Exit For
                End If

                If Y_POS > ScreenH Then
                    MausIO = False
                    Exit For
                End If

            Next

            ' For an unreachable position the tsm_NORM menu action is run in code. StartMerker is
            ' set back to True afterwards so the first Paint still focuses OZANZ.
            If MausIO = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True

            End If

            '**************************************************************************************************************************************************
            '******************** Schriftgrad und Schreibsteuerung einlesen ***********************************************************************************
            '**************************************************************************************************************************************************
            If iBSStr(GetItemID(erg, "tsm_GEWERK")) = "" Then
                tsm_GEWERK.Checked = False
            Else
                If iBSStr(GetItemID(erg, "tsm_GEWERK")) = "T" Then
                    tsm_GEWERK.Checked = True
                Else
                    tsm_GEWERK.Checked = False
                End If
            End If

            If iBSStr(GetItemID(erg, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(erg, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' Beyond checking the menu item, a stored "T" here also runs L_SCHRIST
                    ' straight away.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(erg, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(erg, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(erg, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(erg, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            If iBSStr(GetItemID(erg, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(erg, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(erg, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(erg, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If


            ' A value of 0 or a conversion error gives the default distance of 630 before it is
            ' applied to the splitter.
            Dim splitterAbstand As Integer = 0
            Try
                splitterAbstand = iBSInt(GetItemID(erg, "SPLITTER_VER"))
                If splitterAbstand = 0 Then
                    splitterAbstand = 630
                End If
            Catch ex As Exception
                splitterAbstand = 630
            End Try
            SPLITTER_VER.SplitterDistance = splitterAbstand
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            ' Unlike the splitter, this read has no inner Try. An exception here would go to the
            ' outer Catch and leave PDF_QUER and GRAD unapplied.
            ozanz_zh = iBSInt(GetItemID(erg, "OZANZ_ZH"))
            If ozanz_zh = 0 Then
                ozanz_zh = 25

            End If


            If iBSStr(GetItemID(erg, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(erg, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Grades 9 to 12 check their own menu item; "8", a missing value or anything else
            ' checks tsm_08. Only one item is set here and the others are left as they are.
            If iBSStr(GetItemID(erg, "GRAD")) = "9" Then
                tsm_09.Checked = True
            Else
                If iBSStr(GetItemID(erg, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                Else
                    If iBSStr(GetItemID(erg, "GRAD")) = "11" Then
                        tsm_11.Checked = True
                    Else
                        If iBSStr(GetItemID(erg, "GRAD")) = "12" Then
                            tsm_12.Checked = True
                        Else
                            tsm_08.Checked = True
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' After an error it is reported and the project header, the colours and the numbering
            ' widths are still loaded below. The Finally block still disposes the command.
            Dim st = New StackTrace()
            Dim meldung As New Fehlermeldung(st, ex, False, "")
        Finally
            If daKAVOR_command IsNot Nothing Then daKAVOR_command.Dispose()
        End Try


        '************************************************ Projekt- und HilfeFarben holen *****************************************************************

        Dim daKABPRO_command = New OdbcCommand
        Try
            daKABPRO_command.Connection = cnnPGMKAIBS ' 20.05.2009
            ' The project is looked up by company number (integer) and project number (text),
            ' bound in that order.
            daKABPRO_command.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            daKABPRO_command.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            daKABPRO_command.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            daKABPRO_command.CommandType = CommandType.Text
            daKABPRO.SelectCommand = daKABPRO_command

            daKABPRO.Fill(dtKABPRO)

            ' Without a project the message box is fed through ASKText: T0 holds the text and B0
            ' the single OK button, and DollarStatus is reset before ASK. The text shows PROJEKT
            ' from dtKAUSER, not PROJEKT_NR. Return then skips the colour setup below.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Me.Close()
                Return
            End If

            Dim prnummer As String = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            Dim vhz1 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            Dim vhz2 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            Dim vhz3 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

            ' Empty name parts are dropped only from the end. For example, number "123" with
            ' KUBEZ1 "Muster" and the others empty gives "123 - Muster". A filled KUBEZ3 with an
            ' empty KUBEZ2 still prints all four parts.
            If vhz3 <> "" Then
                A_PROJEKT.Text = prnummer & " - " & vhz1 & " - " & vhz2 & " - " & vhz3
            ElseIf vhz2 <> "" Then
                A_PROJEKT.Text = prnummer & " - " & vhz1 & " - " & vhz2
            Else
                A_PROJEKT.Text = prnummer & " - " & vhz1
            End If

            ' The OZ_*_STELLEN columns give the digit counts for numbering levels 5 down to 1, the
            ' position and the index. They are copied into the G_OZ values used for the numbering.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))

            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))


        Catch ex As Exception
            Dim st = New StackTrace()
            Dim meldung As New Fehlermeldung(st, ex, False, "")
            Me.Close()
        Finally
            If daKABPRO_command IsNot Nothing Then daKABPRO_command.Dispose()
        End Try

        ' The project heading, ANZ_OZ and the F7, F8 and F12 labels take their colours from the
        ' FARBE values, each as a foreground and background pair.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        'ANZ_OZ Farben / TextInhalt als Muster !

        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H


        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

    End Sub


    ''' <summary>
    ''' Writes the current window state and menu choices back into the user's KAVOR row. The row is
    ''' re-read first and erg is taken from it, so keys written here replace old values and all
    ''' other stored keys are kept. If no row exists, Rows(0) throws and the Catch shows the write
    ''' error.
    ''' </summary>
    Private Sub L_SETZE_VG()
        '**********************************************************************************************************************************************************

        '*************************************** MausVoreinstellungen setzen *********************************************************************************
        '*****************************************************************************************************************************************************
        Dim daKAVOR_command = New OdbcCommand
        daKAVOR_command.Parameters.Clear()

        Try
            daKAVOR_command.Connection = cnnPGMKAIBS ' 20.05.2009
            daKAVOR_command.CommandText = "SELECT * FROM KAVOR WHERE " _
                    + "PROGRAMM = ? and " _
                    + "BENUTZER = ?"

            daKAVOR_command.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            daKAVOR_command.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            daKAVOR_command.CommandType = CommandType.Text
            daKAVOR.SelectCommand = daKAVOR_command
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            Dim cmdb_KAVOR As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdb_KAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdb_KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdb_KAVOR.GetDeleteCommand(True)

            Dim erg As String = ""
            erg = dtKAVOR.Rows(0)("DRVOR")

            Dim oRow As DataRow = dtKAVOR.Rows(0)

            ' Location and size are stored even when maximised. At the next start MERKER_MAX "T"
            ' makes L_HOLE_VG ignore them.
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(erg, "MERKER_MAX", "T")
            Else
                PutItemID(erg, "MERKER_MAX", "F")

            End If

            PutItemID(erg, "X_POS", CType(Me.Location.X, String))
            PutItemID(erg, "Y_POS", CType(Me.Location.Y, String))
            PutItemID(erg, "ME_X", CType(Me.Width, String))
            PutItemID(erg, "ME_Y", CType(Me.Height, String))

            Dim splitterAbstand As Integer = 0
            splitterAbstand = SPLITTER_VER.SplitterDistance
            PutItemID(erg, "SPLITTER_VER", CType(splitterAbstand, String))

            ' 04.03.09
            '*********************************** Grad des Schriftbildes merken **************************************************************************
            If tsm_GEWERK.Checked = True Then
                PutItemID(erg, "tsm_GEWERK", "T")
            Else
                PutItemID(erg, "tsm_GEWERK", "F")
            End If

            If tsm_SCHRIST.Checked = True Then
                PutItemID(erg, "tsm_SCHRIST", "T")
            Else
                PutItemID(erg, "tsm_SCHRIST", "F")
            End If


            If tsm_TT.Checked = True Then
                PutItemID(erg, "tsm_TT", "T")
            Else
                PutItemID(erg, "tsm_TT", "F")
            End If
            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(erg, "EXART_EXCEL", "T")
            Else
                PutItemID(erg, "EXART_EXCEL", "F")
            End If

            If tsm_EXART_PDF.Checked = True Then
                PutItemID(erg, "EXART_PDF", "T")
            Else
                PutItemID(erg, "EXART_PDF", "F")
            End If
            If tsm_SW.Checked = True Then
                PutItemID(erg, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(erg, "SCHWARZ_WEISS", "F")
            End If

            If tsm_QUER.Checked = True Then
                PutItemID(erg, "PDF_QUER", "T")
            Else
                PutItemID(erg, "PDF_QUER", "F")
            End If

            ' The first checked grade from 9 to 12 wins; if none of them is checked, 8 is stored.
            If tsm_09.Checked = True Then
                PutItemID(erg, "GRAD", "9")
            ElseIf tsm_10.Checked = True Then
                PutItemID(erg, "GRAD", "10")
            ElseIf tsm_11.Checked = True Then
                PutItemID(erg, "GRAD", "11")
            ElseIf tsm_12.Checked = True Then
                PutItemID(erg, "GRAD", "12")
            Else
                PutItemID(erg, "GRAD", "8")
            End If

            Try
                ' With no active row in OZANZ this throws and is swallowed, so the previously
                ' stored OZANZ_ZH stays in erg.
                PutItemID(erg, "OZANZ_ZH", CType(iBSInt(OZANZ.ActiveRow.Height), String))
            Catch ex As Exception
            End Try



            ' PROGRAMM and BENUTZER are written again with the same values used for the lookup, so
            ' Update changes only DRVOR.
            oRow("DRVOR") = erg
            oRow("PROGRAMM") = Name
            oRow("BENUTZER") = AppVar.BENUTZER ' Wert setzen

            ' Tabelleneintrag schreiben

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' A failed save shows one OK message and returns; Finally still disposes the command.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABGL113n")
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            Return
        Finally
            If daKAVOR_command IsNot Nothing Then daKAVOR_command.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Briefly shows F7 in F7Farbe, forces a repaint and waits 100 ms before restoring F7_FARBE_H,
    ''' so the change is visible.
    ''' </summary>
    Private Sub KABGL113_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' vorhandene Grösse und Location in .Einstellungen für nächsten Start merken !

        L_SETZE_VG()

        ' L_SETZE_VG must come before the connections are closed, because it reads and writes
        ' through cnnPGMKAIBS.
        Me.Dispose()

        ' Connections wieder freigeben
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABGL113_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub


    Private Sub KABGL113_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout


    End Sub

    ''' <summary>
    ''' Paint fires on every repaint; only the first one, while StartMerker is True, moves focus to
    ''' OZANZ.
    ''' </summary>
    Private Sub KABGL113_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        OZANZ.Focus()
        StartMerker = False


    End Sub


    ''' <summary>
    ''' Only builds the designer controls; settings and project data are loaded by L_HOLE_VG, not
    ''' here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
