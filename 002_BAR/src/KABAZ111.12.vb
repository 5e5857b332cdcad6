' Loads and saves one user's settings for this form and loads the current project before the form
' is used. The settings live in one KAVOR row per form name and user, packed into the DRVOR string
' through PutItemID and GetItemID. L_HOLE_VG reads that row, or writes a defaults row if there is
' none, and applies window geometry, menu check states and splitter position. It then reads the
' KABPRO project row, which may ask the user to confirm, and the KABPRZ rows. On FormClosed,
' L_SETZE_VG writes the current state back through the same daKAVOR and dtKAVOR, and the handler
' then closes both connections.
Imports System.Data.Odbc
Imports BAR.GL

Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs in three phases, in this order: settings, project, project rows. Only a missing project
    ''' row or a cancelled UE_FIBU prompt stops the method early, and both set DollarStatus to -1.
    ''' An error in the settings or KABPRZ phase is reported and the method carries on.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' The four display controls get identical company, program, user, layout name, connection
        ' and layout-management settings. Only the fixed layout name "STANDARD" is not taken from
        ' AppVar or the form.
        AZANZ.iBSFirma = AppVar.FIRMA
        AZANZ.iBSProgramm = Me.Name
        AZANZ.iBSBenutzer = AppVar.BENUTZER
        AZANZ.iBSLayoutName = "STANDARD"
        AZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        AZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        FBANZ.iBSFirma = AppVar.FIRMA
        FBANZ.iBSProgramm = Me.Name
        FBANZ.iBSBenutzer = AppVar.BENUTZER
        FBANZ.iBSLayoutName = "STANDARD"
        FBANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FBANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        OPANZ.iBSFirma = AppVar.FIRMA
        OPANZ.iBSProgramm = Me.Name
        OPANZ.iBSBenutzer = AppVar.BENUTZER
        OPANZ.iBSLayoutName = "STANDARD"
        OPANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OPANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        UMANZ.iBSFirma = AppVar.FIRMA
        UMANZ.iBSProgramm = Me.Name
        UMANZ.iBSBenutzer = AppVar.BENUTZER
        UMANZ.iBSLayoutName = "STANDARD"
        UMANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        UMANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim comKAVOR As New OdbcCommand

        Dim DRVOR As String

        Dim ME_X As Int32
        Dim ME_Y As Int32

        Dim SPLITTER_VER As Int32

        Dim S_Breite As Int32
        Dim S_Hoehe As Int32

        Dim Versetzt As Boolean
        Dim V_Screen As String

        comKAVOR.Parameters.Clear()

        Try

            comKAVOR.Connection = cnnPGMKAIBS

            ' Rows are keyed by the form's Name and the current user, so each user has separate
            ' settings per form. Later code reads only Rows(0).
            comKAVOR.CommandText = "SELECT * FROM KAVOR WHERE " &
                                    "PROGRAMM = ? and " &
                                    "BENUTZER = ?"

            comKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            comKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            comKAVOR.CommandType = CommandType.Text


            daKAVOR.SelectCommand = comKAVOR
            ' Clearing first keeps rows from an earlier call out of the table before it is filled
            ' again.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The builder derives the insert, update and delete statements from the SELECT above;
            ' True names their parameters after the columns. daKAVOR.Update here and in L_SETZE_VG
            ' depends on these commands.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            DRVOR = ""

            ' A count of zero from Fill means this user has no row for this form yet, so a
            ' defaults row is built and written.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                Dim NeueZeile As DataRow = dtKAVOR.NewRow

                ' The defaults cover only some keys. tsm_SORT_DATUM, tsm_SORT_NUMMER, tsm_SCHRIST
                ' and LEISTUNG are left out and get their values from the empty-string cases
                ' further down. X_POS of 0 later centres the window.
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "AZANZ_ZH", "25")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "SPLITTER_VER", "305")

                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1180")
                PutItemID(DRVOR, "ME_Y", "720")
                PutItemID(DRVOR, "MERKER_MAX", "F")

                NeueZeile.Item("DRVOR") = DRVOR

                NeueZeile.Item("PROGRAMM") = Me.Name
                NeueZeile.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(NeueZeile)

                ' The row is inserted at once, so L_SETZE_VG finds Rows(0) when the form closes.
                daKAVOR.Update(dtKAVOR)

            Else

                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            End If

            ' In the maximized branch X_POS and Y_POS are not read from DRVOR, so the screen check
            ' below uses the values they already hold.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                WindowState = System.Windows.Forms.FormWindowState.Maximized
            Else
                ME_X = 890
                ME_Y = 600

                Try
                    ' If either conversion throws, the Catch sets both sizes to 1180 by 720.
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))

                    ' Each axis is checked on its own. For example, stored sizes 150 and 500 give
                    ' a window of 1180 by 500.
                    If ME_X < 200 Then ME_X = 1180
                    If ME_Y < 200 Then ME_Y = 720

                Catch ex As Exception

                    ME_X = 1180
                    ME_Y = 720

                End Try
                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                ' Only X_POS is tested. A window stored at (0, 300) reopens centred, and Y_POS is
                ' ignored. Any other X_POS places the window at the stored desktop bounds.
                If X_POS = 0 Then
                    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If

            End If

            Dim AllScreen As System.Windows.Forms.Screen() = System.Windows.Forms.Screen.AllScreens

            Versetzt = False
            V_Screen = ""

            ' Each screen is checked on its own bounds, including its offset on the desktop. If
            ' the stored position lies past the right or bottom edge of every screen, the window
            ' is reset through tsm_NORM.
            For Each DS As System.Windows.Forms.Screen In AllScreen

                V_Screen += DS.DeviceName

                S_Breite = DS.Bounds.Width
                S_Hoehe = DS.Bounds.Height

                ' Only the right and bottom edges are compared, so a negative position passes on
                ' any screen. Example: with a single 1920 by 1080 screen at the origin, X_POS 2000
                ' matches no screen, and Versetzt stays False.
                If X_POS <= DS.Bounds.Right AndAlso Y_POS <= DS.Bounds.Bottom Then
                    Versetzt = True
                    Exit For
                End If
            Next

            If Versetzt = False Then

                ' StartMerker is False only while the tsm_NORM click handler runs from
                ' PerformClick, and it is True again afterwards.
                StartMerker = False

                tsm_NORM.PerformClick()

                StartMerker = True

            End If

            ' This is the value that L_SETZE_VG saves from AZANZ.ActiveRow.Height. A stored 0
            ' becomes 25.
            azanz_zh = iBSInt(GetItemID(DRVOR, "AZANZ_ZH"))

            If azanz_zh = 0 Then azanz_zh = 25

            ' For each flag only the exact value "T" checks the item, and any other value unchecks
            ' it. An empty value unchecks it too, except for tsm_TT, EXART_EXCEL and LEISTUNG,
            ' where an empty value checks it.
            If iBSStr(GetItemID(DRVOR, "tsm_SORT_DATUM")) = "" Then
                tsm_SORT_DATUM.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SORT_DATUM")) = "T" Then
                    tsm_SORT_DATUM.Checked = True
                Else
                    tsm_SORT_DATUM.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_SORT_NUMMER")) = "" Then
                tsm_SORT_NUMMER.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SORT_NUMMER")) = "T" Then
                    tsm_SORT_NUMMER.Checked = True
                Else
                    tsm_SORT_NUMMER.Checked = False
                End If
            End If

            ' Leaves exactly one sort item checked. If neither is checked, date wins; if both are,
            ' date also wins. For example, both stored as "T" gives DATUM checked and NUMMER
            ' cleared.
            If Not tsm_SORT_DATUM.Checked And Not tsm_SORT_NUMMER.Checked Then
                tsm_SORT_DATUM.Checked = True
            Else
                If tsm_SORT_DATUM.Checked Then
                    tsm_SORT_DATUM.Checked = True
                    tsm_SORT_NUMMER.Checked = False
                Else
                    tsm_SORT_DATUM.Checked = False
                    tsm_SORT_NUMMER.Checked = True
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only when the flag loads as "T". An unchecked state calls
                    ' nothing.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' "9" to "12" check the matching item, and any other value, "8" or a missing key among
            ' them, checks tsm_08. Only one item is set; the others keep the state they already
            ' have.
            If iBSStr(GetItemID(DRVOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "GRAD")) = "11" Then
                        tsm_11.Checked = True
                    Else
                        If iBSStr(GetItemID(DRVOR, "GRAD")) = "12" Then
                            tsm_12.Checked = True
                        Else
                            tsm_08.Checked = True
                        End If
                    End If
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else

                If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If


            If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "LEISTUNG")) = "" Then
                tsm_LEISTUNG.Checked = True
            Else

                If iBSStr(GetItemID(DRVOR, "LEISTUNG")) = "T" Then
                    tsm_LEISTUNG.Checked = True
                Else
                    tsm_LEISTUNG.Checked = False
                End If
            End If

            ' A missing value gives 530, while a newly written defaults row stores 305. If
            ' SplitterDistance rejects the value, 530 is used and the method carries on.
            SPLITTER_VER = 0

            Try
                SPLITTER_VER = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                If SPLITTER_VER = 0 Then SPLITTER_VER = 530
                ' Me.SPLITTER_VER is the form's splitter control, while the bare name is the local
                ' Int32 declared above, which hides it inside this method.
                Me.SPLITTER_VER.SplitterDistance = SPLITTER_VER
            Catch ex As Exception
                Me.SPLITTER_VER.SplitterDistance = 530
            End Try

            Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle


        Catch ex As Exception
            ' On any error in the settings part the error is reported and the data is still read.
            ' The Finally still disposes the command.
            Dim stStack As New StackTrace
            Dim Meldung As GL.Fehlermeldung = New GL.Fehlermeldung(stStack, ex, False, "")
        Finally
            If Not comKAVOR Is Nothing Then
                comKAVOR.Dispose()
            End If
        End Try

        ' --------------------------------------------------------------------
        ' Lesen KABPRO

        Dim comKABPRO As New OdbcCommand
        Dim comKABPRZ As New OdbcCommand

        comKABPRO.Parameters.Clear()

        Try

            comKABPRO.Connection = cnnPGMKAIBS

            ' The project is looked up by PR_FIRMA and PROJEKT_AKT. dtKABPRO is replaced by a new
            ' table on each call.
            comKABPRO.CommandText = "SELECT * FROM KABPRO WHERE " &
                                    "FIRMA = ? AND NUMMER = ?"

            comKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            comKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_AKT

            comKABPRO.CommandType = CommandType.Text

            daKABPRO.SelectCommand = comKABPRO
            dtKABPRO = New DataTable

            daKABPRO.Fill(dtKABPRO)

            ' An empty result is thrown as an exception, so it ends up in the same Catch as a
            ' failed query and shows the same message.
            If dtKABPRO.Rows.Count = 0 Then
                Throw New InvalidOperationException(PROJEKT_AKT)
            End If

        Catch ex As Exception
            ' After this message the method ends with -1, which closes the form.
            ASKText = ""

            ' Every text line T0 to T5 and button B0 to B5 is set, the empty ones included, before
            ' ASK is called.
            PutItemID(ASKText, "T0", "Projekt '" & PROJEKT_AKT & "' nicht gefunden!")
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

            ' DollarStatus is reset before ASK and forced to -1 afterwards, whatever ASK left in
            ' it.
            DollarStatus = 0

            ASK()
            DollarStatus = -1
            Exit Sub

        Finally
            If Not comKABPRO Is Nothing Then
                comKABPRO.Dispose()
            End If
        End Try

        ' A UE_FIBU value of 1 asks for confirmation first. A DollarStatus of 2 after ASK ends the
        ' method with -1. Otherwise FBANZ fills the form and H_TEXT and BLVONBIS are hidden.
        If iBSInt(dtKABPRO.Rows(0).Item("UE_FIBU")) = 1 Then
            ASKText = ""

            PutItemID(ASKText, "T0", "Die Zahlungen für dieses Projekt werden aus der Finanzbuchhaltung übernommen!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Das kann u.U. einen Moment dauern!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbrechen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0

            ASK()

            If DollarStatus = 2 Then
                DollarStatus = -1
                Exit Sub
            End If

            Me.FBANZ.Visible = True
            Me.FBANZ.Dock = System.Windows.Forms.DockStyle.Fill

            Me.H_TEXT.Visible = False
            Me.BLVONBIS.Visible = False

        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

        Try
            ' mwst_satz falls back to 19 when the USTNR conversion or L_LESE_MW throws.
            L_LESE_MW(iBSInt(dtKABPRO.Rows(0).Item("USTNR")))
        Catch ex As Exception
            mwst_satz = 19
        End Try

        Try
            ' KABPRZ lesen

            comKABPRZ.Parameters.Clear()

            comKABPRZ.Connection = cnnPGMKAIBS

            ' These rows are selected by PR_FIRMA and PROJEKT_NR, while the project row above uses
            ' PROJEKT_AKT.
            comKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE " &
                                          "FIRMA = ? AND PROJEKT = ?"

            comKABPRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            comKABPRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            comKABPRZ.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = comKABPRZ
            dtKABPRZ = New DataTable

            daKABPRZ.Fill(dtKABPRZ)


            ' No statement follows the Try, so an empty result ends the method just as a filled
            ' one does. DollarStatus is left unchanged.
            If dtKABPRZ.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception

            Dim stStack As New StackTrace

            Dim Meldung As GL.Fehlermeldung = New GL.Fehlermeldung(stStack, ex, False, "")

        Finally
            If Not comKABPRZ Is Nothing Then
                comKABPRZ.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Rereads the user's KAVOR row, writes the current window and menu state into its DRVOR
    ''' string, and updates the row. The row must already exist, as L_HOLE_VG ensures; if it does
    ''' not, Rows(0) throws and the "Fehler beim Schreiben der Vorgaben" message appears.
    ''' tsm_SORT_DATUM and tsm_SORT_NUMMER are not written here.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim comKAVOR As New OdbcCommand

        comKAVOR.Parameters.Clear()

        Try

            ' ------------------------------------------------------------------------
            ' Setzen Vorgaben, Parameter usw.

            comKAVOR.Connection = cnnPGMKAIBS

            comKAVOR.CommandText = "SELECT * FROM KAVOR WHERE " &
                                   "PROGRAMM = ? and " &
                                   "BENUTZER = ?"

            comKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            comKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            comKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = comKAVOR
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The update at the end of the Try needs these rebuilt commands, because daKAVOR gets
            ' a new SelectCommand on this call.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            Dim VOR As DataRow = dtKAVOR.Rows(0)

            If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If

            ' While maximized, these are the maximized bounds, not the restored ones; while
            ' minimized, the restored ones. They are only applied on the next start when
            ' MERKER_MAX is "F".
            Dim _bounds As System.Drawing.Rectangle = If(Me.WindowState = System.Windows.Forms.FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
            ' The Int32 bounds are passed where PutItemID takes the item value, so they are stored
            ' as their decimal text, which iBSInt reads back in L_HOLE_VG.
            PutItemID(DRVOR, "X_POS", _bounds.X)
            PutItemID(DRVOR, "Y_POS", _bounds.Y)

            PutItemID(DRVOR, "ME_X", _bounds.Width)
            PutItemID(DRVOR, "ME_Y", _bounds.Height)

            Dim MERK_1 As Int32 = 0

            ' The splitter distance is saved as it is. On the next start a stored 0 becomes 530.
            MERK_1 = Me.SPLITTER_VER.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_VER", MERK_1)

            If Me.tsm_SCHRIST.Checked Then
                PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If

            If Me.tsm_TT.Checked Then
                PutItemID(DRVOR, "tsm_TT", "T")
            Else
                PutItemID(DRVOR, "tsm_TT", "F")
            End If

            If Me.tsm_SW.Checked Then
                PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
            End If

            If Me.tsm_EXART_EXCEL.Checked Then
                PutItemID(DRVOR, "EXART_EXCEL", "T")
            Else
                PutItemID(DRVOR, "EXART_EXCEL", "F")
            End If

            If Me.tsm_EXART_PDF.Checked Then
                PutItemID(DRVOR, "EXART_PDF", "T")
            Else
                PutItemID(DRVOR, "EXART_PDF", "F")
            End If

            If Me.tsm_QUER.Checked Then
                PutItemID(DRVOR, "PDF_QUER", "T")
            Else
                PutItemID(DRVOR, "PDF_QUER", "F")
            End If

            ' The checks run from 9 to 12, and the first checked item wins. If none of these is
            ' checked, "8" is stored.
            If Me.tsm_09.Checked Then
                PutItemID(DRVOR, "GRAD", "9")
            Else
                If Me.tsm_10.Checked Then
                    PutItemID(DRVOR, "GRAD", "10")
                Else
                    If Me.tsm_11.Checked Then
                        PutItemID(DRVOR, "GRAD", "11")
                    Else
                        If Me.tsm_12.Checked Then
                            PutItemID(DRVOR, "GRAD", "12")
                        Else
                            PutItemID(DRVOR, "GRAD", "8")
                        End If
                    End If
                End If
            End If

            Try
                ' If AZANZ has no active row, or reading its height throws, the exception is
                ' ignored and AZANZ_ZH is not written on this call.
                PutItemID(DRVOR, "AZANZ_ZH", iBSInt(Me.AZANZ.ActiveRow.Height))
            Catch ex As Exception

            End Try

            If Me.tsm_LEISTUNG.Checked Then
                PutItemID(DRVOR, "LEISTUNG", "T")
            Else
                PutItemID(DRVOR, "LEISTUNG", "F")
            End If

            ' Only the DRVOR column changes value. PROGRAMM and BENUTZER are set to the values the
            ' row was selected by.
            VOR.Item("DRVOR") = DRVOR

            VOR.Item("PROGRAMM") = Me.Name
            VOR.Item("BENUTZER") = AppVar.BENUTZER

            ' Sends the changed row through the UpdateCommand built above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Any failure in the save shows this one-button message. The form still closes, and
            ' the handler goes on to dispose the form and close the connections.
            ASKText = ""

            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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

        Finally
            If Not comKAVOR Is Nothing Then
                comKAVOR.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F7's BackColor is set to F7Farbe for about 100 ms. Refresh repaints the form first, so the
    ''' colour shows before Sleep blocks the UI thread, and then the colour returns to F7_FARBE_H.
    ''' </summary>
    Private Sub KABAZ111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' The settings are saved before the connections are closed, because L_SETZE_VG queries and
        ' updates through cnnPGMKAIBS.
        L_SETZE_VG()

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()

        ' Both connections are closed on every close, so a new instance of the form has to open
        ' them again.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    ''' <summary>
    ''' These handlers for Activated, Layout and Paint are empty, so nothing runs for those events
    ''' here beyond what the base class does.
    ''' </summary>
    Private Sub KABAZ111_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABAZ111_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub KABAZ111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub
End Class
