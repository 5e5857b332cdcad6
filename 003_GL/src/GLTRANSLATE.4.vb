' Maintains rows of the GLTRANSLATE table, each keyed by ART, PROGRAMM, ID, SPRACHE and EBENE and
' carrying a WERT, over an ODBC connection that is opened on load and closed on closing. Screen
' state is held in iBSEbene (1 list, 2 input, 99 search) and iBSVariante (Aendern_speichern
' inserts, Ändern updates); buttons and toolbar items set these and call Ebene(). Lese_GLTRANSLATE
' refills the one-record buffer dsPGM "GLTRANSLATE" and the input controls. btnSpeichern_Click
' checks for duplicates, opens transPGM, calls Schreibe_GLTRANSLATE, then mirrors the saved row
' into the grid view dvHIGLTRANSLATE and rereads it. KeineEvents suppresses TextChanged while
' controls are filled by code, so only real typing on a loaded record switches to input level.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports System.Data
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW

Partial Public Class GLTRANSLATE
    Inherits iBSForm

#Region "Funktionen zum Datenbank Handling"
    ''' <summary>
    ''' Runs a select on the five key columns, replaces the GLTRANSLATE table in dsPGM with the
    ''' result and rebuilds dvGLTRANSLATE, which Schreibe_GLTRANSLATE later uses as its edit buffer.
    ''' Exactly one row fills the controls; zero or several rows clear them. ue_rcode is only set to
    ''' 0, and errors are reported through Fehlermeldung, not through the return code.
    ''' </summary>
    Private Sub Lese_GLTRANSLATE(ByVal ue_ART As String, ByVal ue_PROGRAMM As String,
                                 ByVal ue_ID As String, ByVal ue_SPRACHE As String,
                                 ByVal ue_EBENE As String, ByRef ue_rcode As Integer)
        Try
            Dim Sql As String
            Dim cmdLESE As New OdbcCommand

            ue_rcode = 0
            cmdLESE.Connection = cnnPGMDBIBS
            ' ODBC parameters bind by position, so the order of the Parameters.Add calls must
            ' match the order of the ? placeholders; the names such as ":ART" play no part in
            ' binding.
            cmdLESE.Parameters.Clear()
            Sql = "SELECT * FROM GLTRANSLATE"
            Sql &= " WHERE ART = ? "
            Sql &= " AND PROGRAMM = ? "
            Sql &= " AND ID = ? "
            Sql &= " AND SPRACHE = ? "
            Sql &= " AND EBENE = ? "
            cmdLESE.CommandText = Sql
            cmdLESE.CommandType = CommandType.Text
            cmdLESE.Parameters.Add(":ART", OdbcType.VarChar).Value = ue_ART
            cmdLESE.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = ue_PROGRAMM
            cmdLESE.Parameters.Add(":ID", OdbcType.VarChar).Value = ue_ID
            cmdLESE.Parameters.Add(":SPRACHE", OdbcType.VarChar).Value = ue_SPRACHE
            cmdLESE.Parameters.Add(":EBENE", OdbcType.VarChar).Value = ue_EBENE

            ' The adapter gets a fresh select for every read so that it refills with the current
            ' key.
            daGLTRANSLATE.SelectCommand = cmdLESE

            ' Dropping the table first makes Fill build it anew; otherwise the rows of an earlier
            ' key would stay in it and the Rows.Count = 1 test below could fail.
            If dsPGM.Tables.Contains("GLTRANSLATE") = True Then
                dsPGM.Tables.Remove("GLTRANSLATE")
            End If
            daGLTRANSLATE.Fill(dsPGM, "GLTRANSLATE")
            dvGLTRANSLATE = New DataView(dsPGM.Tables("GLTRANSLATE"))

            ' While KeineEvents is True, the control assignments below do not make
            ' EingabeFelder_TextChanged switch to input level.
            KeineEvents = True
            If dsPGM.Tables("GLTRANSLATE").Rows.Count = 1 Then
                With dsPGM.Tables("GLTRANSLATE").Rows(0)
                    ucboArt.Value = .Item("ART").ToString
                    ucboProgramm.Value = .Item("PROGRAMM").ToString
                    ' The program description is not a column of GLTRANSLATE; it is looked up from
                    ' the program value just set.
                    uteProgBez.Value = Hole_ProgBez(ucboProgramm.Value.ToString)
                    uteID.Value = .Item("ID").ToString
                    ucboSprache.Value = .Item("SPRACHE").ToString
                    ucboEbene.Value = .Item("EBENE").ToString
                    uteWert.Value = .Item("WERT").ToString
                End With
            Else
                ' A type the user has already chosen is kept for the next entry, and a blank type
                ' becomes TEXT.
                If ucboArt.Value.ToString = "" Then
                    ucboArt.Value = "TEXT"
                End If
                ucboProgramm.Value = Nothing
                uteProgBez.Value = Nothing
                uteID.Value = Nothing
                ucboSprache.Value = Nothing
                ucboEbene.Value = Nothing
                uteWert.Value = Nothing
            End If
            KeineEvents = False
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Writes the form's WERT through dvGLTRANSLATE and daGLTRANSLATE.Update inside transPGM, which
    ''' the caller must already have begun. In insert mode the buffer is emptied and a new row is
    ''' built from the parameters. In update mode row 0 loaded by Lese_GLTRANSLATE is edited, so
    ''' only WERT and the change audit columns differ and the key parameters are not used. Any other
    ''' variante returns at once. ue_rcode keeps the caller's 0 on success, becomes -999 when the
    ''' ODBC native error is 1 and becomes -1 on any other failure.
    ''' </summary>
    Private Sub Schreibe_GLTRANSLATE(ByVal ue_ART As String, ByVal ue_PROGRAMM As String,
                                        ByVal ue_ID As String, ByVal ue_SPRACHE As String,
                                     ByVal ue_EBENE As String, ByRef ue_rcode As Integer)
        Try
            Dim dvrNew As DataRowView

            If iBSVariante = iBSEnumVariante.Aendern_speichern Then
                ' An OdbcCommand run on a connection with a pending transaction must carry that
                ' transaction, or execution throws.
                daGLTRANSLATE.InsertCommand.Transaction = transPGM
                ' Rows.Clear removes the rows outright instead of marking them deleted, so Update
                ' sends just the one insert, and the new row sits at index 0 for
                ' btnSpeichern_Click to read.
                dvGLTRANSLATE.Table.Rows.Clear()
                dvrNew = dvGLTRANSLATE.AddNew
                dvrNew.Item("ART") = ue_ART
                dvrNew.Item("PROGRAMM") = ue_PROGRAMM
                ' The ID is stored in lower case, matching the lower-cased duplicate check and the
                ' grid row built after saving.
                dvrNew.Item("ID") = ue_ID.ToLower
                dvrNew.Item("SPRACHE") = ue_SPRACHE
                dvrNew.Item("EBENE") = ue_EBENE
            ElseIf iBSVariante = iBSEnumVariante.Ändern Then
                daGLTRANSLATE.UpdateCommand.Transaction = transPGM
                dvrNew = dvGLTRANSLATE.Item(0)
                dvrNew.BeginEdit()
            Else
                Exit Sub
            End If

            dvrNew.Item("WERT") = uteWert.Value.ToString

            ' An insert stamps both the creation and the change columns; an update touches only
            ' the change columns, so the creation user and time of the loaded row survive.
            If iBSVariante = iBSEnumVariante.Aendern_speichern Then
                dvrNew.Item("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                dvrNew.Item("USER_AEND") = iBSVariable.GLDLLVar.Benutzer

                dvrNew.Item("DAT_ANL") = ZeitMarke()
                dvrNew.Item("DAT_AEND") = ZeitMarke()
            ElseIf iBSVariante = iBSEnumVariante.Ändern Then
                dvrNew.Item("USER_AEND") = iBSVariable.GLDLLVar.Benutzer


                dvrNew.Item("DAT_AEND") = ZeitMarke()
            End If

            ' EndEdit commits the AddNew or BeginEdit, which gives the row the Added or Modified
            ' state that Update acts on.
            dvrNew.EndEdit()

            Dim Antwort As Boolean = True
            ' Antwort is never changed, so the loop body and Update run once.
            Do
                Try
                    daGLTRANSLATE.Update(dsPGM, "GLTRANSLATE")
                Catch ex1 As OdbcException
                    ' The code treats native error 1 as an existing record; the caller rolls back
                    ' on -999 and keeps the input level open.
                    If ex1.Errors(0).NativeError = 1 Then
                        ue_rcode = -999
                        MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                        uteWert.Focus()
                    Else
                        ue_rcode = -1
                        MessageBox.Show("Fehler beim Speichern des Satzes [" & ex1.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                    End If
                End Try
            Loop Until Antwort = True
        Catch ex As Exception
            ' Any other exception also yields -1, so the caller rolls back.
            ue_rcode = -1
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "Lade-/Endevents"
    ''' <summary>
    ''' A non-modal window opens at StartPosX/StartPosY, and a modal one loses its minimize box. The
    ''' connection opened here serves all reads and writes until FormClosing. Setting level 99
    ''' before calling btnSpeichern_Click makes it take the search branch, which loads the grid
    ''' through Lade_HIGLTRANSLATE and returns to level 1.
    ''' </summary>
    Private Sub GLTRANS_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        Try
            If Me.Modal = False Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            Else
                Me.MinimizeBox = False
            End If
            tipFTaste.SetToolTip(btnEnde, "F7")            'zu vordefinierter Taste
            tipFTaste.SetToolTip(btnSpeichern, "F8")       'zu vordefinierter Taste
            tipFTaste.SetToolTip(btnSpeichernNext, "F9")   'zu vordefinierter Taste

            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            INIT()

            ' Bildaufbau Ebene 99
            iBSEbene = 99
            btnSpeichern_Click(Me, e)

            KeineEvents = False
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Closing does nothing while KeineEvents is True. A non-modal form reports its name through
    ''' myPGMEnde before the connection is closed.
    ''' </summary>
    Private Sub GLTRANS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        Try
            If KeineEvents = True Then
                Exit Sub
            End If

            If Me.Modal = False Then
                If myPGMEnde IsNot Nothing Then
                    myPGMEnde.Invoke(Me.Name)   'rufe die ENDE-Funktion im Basis-Modul auf
                End If
            End If
            cnnPGMDBIBS.Close()
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub GLTRANS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Resize
        Try
            'Wenn das Fenster minimiert wird, wird es ausgeblendet.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.Hide()
            End If

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "Events und Funktionalität reiner Steuerelemente"

#Region "Simple Toolbar"
    ''' <summary>
    ''' Escape depends on the level: level 1 closes the form; level 2 drops the input and rereads
    ''' the active grid row, discarding unsaved edits; level 99 cancels the search first. With no
    ''' active grid row, all five keys stay empty strings when passed to Lese_GLTRANSLATE.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnEnde.Click
        Try
            Dim udrAktRow As UltraGridRow
            Dim uteAktArt As String = ""
            Dim uteAktProgramm As String = ""
            Dim uteAktID As String = ""
            Dim uteAktSprache As String = ""
            Dim uteAktEbene As String = ""
            Dim z As Integer

            If iBSEbene = 1 Then
                Me.Close()
            ElseIf iBSEbene = 2 Then 'ESC von EINGABE

                iBSEbene = 1
                Ebene()
                If udgAnzeige.ActiveRow IsNot Nothing Then
                    udrAktRow = udgAnzeige.ActiveRow
                    uteAktArt = udrAktRow.Cells("ART").Value.ToString
                    uteAktProgramm = udrAktRow.Cells("PROGRAMM").Value.ToString
                    uteAktID = udrAktRow.Cells("ID").Value.ToString
                    uteAktSprache = udrAktRow.Cells("SPRACHE").Value.ToString
                    uteAktEbene = udrAktRow.Cells("EBENE").Value.ToString
                End If

                Lese_GLTRANSLATE(uteAktArt, uteAktProgramm, uteAktID, uteAktSprache, uteAktEbene, z)
                mache_Statistik()
                ucboProgramm.Focus()
            ElseIf iBSEbene = 99 Then 'ESC von SUCHEN
                Init_Suchen("ABBRUCH")

                'Zurück zur letzten sichtbaren Ebene
                iBSEbene = 1
                Ebene()

                If udgAnzeige.ActiveRow IsNot Nothing Then
                    udrAktRow = udgAnzeige.ActiveRow
                    uteAktArt = udrAktRow.Cells("ART").Value.ToString
                    uteAktProgramm = udrAktRow.Cells("PROGRAMM").Value.ToString
                    uteAktID = udrAktRow.Cells("ID").Value.ToString
                    uteAktSprache = udrAktRow.Cells("SPRACHE").Value.ToString
                    uteAktEbene = udrAktRow.Cells("EBENE").Value.ToString
                End If
                Lese_GLTRANSLATE(uteAktArt, uteAktProgramm, uteAktID, uteAktSprache, uteAktEbene, z)
                mache_Statistik()
                uteWert.Focus()
            End If

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Toolbar and menu items forward to the form buttons through PerformClick, so each action has
    ''' one handler.
    ''' </summary>
    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsmiDateiBeenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbNeu.Click
        btnNeu.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbEnde.MouseEnter
        ' The tooltip is copied from the button text on each hover, so it follows any change to
        ' that text.
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub

#End Region

    ''' <summary>
    ''' Switches to insert mode at input level; the fields keep whatever Lese_GLTRANSLATE last put
    ''' there.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnNeu.Click
        Try
            iBSVariante = iBSEnumVariante.Aendern_speichern
            iBSEbene = 2
            Ebene()

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Ebene() is called before Init_Suchen("SUCHEN"); the search is then applied by
    ''' btnSpeichern_Click at level 99.
    ''' </summary>
    Private Sub tsbSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbSuchen.Click
        Try
            iBSEbene = 99
            Ebene()
            Init_Suchen("SUCHEN")
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' At level 2 it saves the record: it reads the key from the controls, checks for a duplicate
    ''' on insert, writes inside a transaction, mirrors the result into dvHIGLTRANSLATE, reactivates
    ''' the grid row, rereads the record and returns to level 1. At level 99 it applies the search
    ''' instead.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnSpeichern.Click
        Try
            Dim dvrSuch As DataRowView = Nothing
            Dim AktArt As String = ""
            Dim AktProgramm As String = ""
            Dim AktID As String = ""
            Dim AktSprache As String = ""
            Dim AktEbene As String = ""
            Dim xResult As Integer = 0

            Dim zCounter As Integer = 0
            Dim z As Integer

            If iBSEbene = 2 Then 'Eingabeebene
                If iBSVariante = iBSEnumVariante.Aendern_speichern Or _
                   iBSVariante = iBSEnumVariante.Ändern Then

                    ' xResult is reset to 0 just before the write, so Schreibe_GLTRANSLATE only
                    ' has to lower it on failure.
                    xResult = -1

                    AktArt = ucboArt.Value.ToString
                    AktProgramm = ucboProgramm.Value.ToString
                    AktID = uteID.Value.ToString

                    AktSprache = ucboSprache.Value.ToString
                    AktEbene = ucboEbene.Value.ToString

                    If iBSVariante = iBSEnumVariante.Aendern_speichern Then
                        Dim CmdTest As New OdbcCommand
                        CmdTest.Connection = cnnPGMDBIBS

                        Dim Sql As String = "SELECT COUNT(*) FROM GLTRANSLATE "
                        Sql &= " WHERE ART = ? AND PROGRAMM = ? AND ID = ? " & _
                                " AND SPRACHE = ? " & _
                                " AND EBENE = ?  "

                        CmdTest.Parameters.Add(":ART", OdbcType.VarChar).Value = AktArt
                        CmdTest.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = AktProgramm
                        ' Only the ID is lower-cased for the check, as it is stored; the other key
                        ' parts are compared as entered.
                        CmdTest.Parameters.Add(":ID", OdbcType.VarChar).Value = AktID.ToLower
                        CmdTest.Parameters.Add(":SPRACHE", OdbcType.VarChar).Value = AktSprache
                        CmdTest.Parameters.Add(":EBENE", OdbcType.VarChar).Value = AktEbene

                        CmdTest.CommandText = Sql
                        CmdTest.CommandType = CommandType.Text

                        ' Errors from the count query are swallowed, so the save still goes ahead
                        ' and a duplicate is then caught through native error 1 in
                        ' Schreibe_GLTRANSLATE.
                        Try
                            Dim SatzVorhanden As Integer
                            SatzVorhanden = CInt(CmdTest.ExecuteScalar())
                            If SatzVorhanden > 0 Then
                                MessageBox.Show("Satz für ID ist bereits vorhanden !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ucboProgramm.Focus()
                                Exit Sub
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    transPGM = cnnPGMDBIBS.BeginTransaction
                    xResult = 0
                    Schreibe_GLTRANSLATE(AktArt, AktProgramm, AktID, AktSprache, AktEbene, xResult)
                    If xResult = 0 Then
                        transPGM.Commit()
                    Else
                        transPGM.Rollback()
                        ' On -999 the handler leaves at input level with the fields intact, so the
                        ' user can change the key and save again.
                        If xResult = -999 Then 'ID doppelt
                            ucboSprache.Select()
                            Exit Sub
                        End If
                    End If

                    If xResult = 0 Then
                        If iBSVariante = iBSEnumVariante.Aendern_speichern Then
                            ' The new grid row is copied from buffer row 0, that is, from what was
                            ' written, with the ID lower-cased.
                            dvrSuch = dvHIGLTRANSLATE.AddNew
                            dvrSuch.Item("ART") = dvGLTRANSLATE.Item(0).Item("ART")
                            dvrSuch.Item("PROGRAMM") = dvGLTRANSLATE.Item(0).Item("PROGRAMM")
                            dvrSuch.Item("ID") = dvGLTRANSLATE.Item(0).Item("ID").ToString.ToLower
                            dvrSuch.Item("SPRACHE") = dvGLTRANSLATE.Item(0).Item("SPRACHE")
                            dvrSuch.Item("EBENE") = dvGLTRANSLATE.Item(0).Item("EBENE")

                        ElseIf iBSVariante = iBSEnumVariante.Ändern Then
                            ' An update looks up the grid row by linear search on all five keys,
                            ' with AktID as typed. If nothing matches, dvrSuch stays Nothing and
                            ' the next assignment raises an exception, which the outer Catch
                            ' reports.
                            For z = 0 To dvHIGLTRANSLATE.Count - 1
                                If dvHIGLTRANSLATE.Item(z).Item("ART").ToString = AktArt AndAlso _
                                   dvHIGLTRANSLATE.Item(z).Item("PROGRAMM").ToString = AktProgramm AndAlso _
                                   dvHIGLTRANSLATE.Item(z).Item("ID").ToString = AktID AndAlso _
                                   dvHIGLTRANSLATE.Item(z).Item("SPRACHE").ToString = AktSprache AndAlso _
                                   dvHIGLTRANSLATE.Item(z).Item("EBENE").ToString = AktEbene Then
                                    dvrSuch = dvHIGLTRANSLATE.Item(z)
                                    dvrSuch.BeginEdit()
                                    Exit For
                                End If
                            Next
                        End If

                        dvrSuch.Item("ANZPROGBEZ") = uteProgBez.Value.ToString
                        dvrSuch.Item("WERT") = dvGLTRANSLATE.Item(0).Item("WERT")
                        ' XALLES joins four fields with no separator, e.g. ART "TEXT", PROGRAMM
                        ' "P1", ID "lbl", WERT "Name" give "TEXTP1lblName".
                        dvrSuch.Item("XALLES") = dvrSuch.Item("ART").ToString() & _
                                                    dvrSuch.Item("PROGRAMM").ToString() & _
                                                    dvrSuch.Item("ID").ToString() & _
                                                    dvrSuch.Item("WERT").ToString()
                        dvrSuch.Item("USER_ANL") = dvGLTRANSLATE.Item(0).Item("USER_ANL")
                        dvrSuch.Item("USER_AEND") = dvGLTRANSLATE.Item(0).Item("USER_AEND")

                        dvrSuch.Item("DAT_ANL") = dvGLTRANSLATE.Item(0).Item("DAT_ANL")
                        dvrSuch.Item("DAT_AEND") = dvGLTRANSLATE.Item(0).Item("DAT_AEND")

                        dvrSuch.EndEdit()

                        If iBSVariante = iBSEnumVariante.Aendern_speichern Then
                            AktID = AktID.ToLower
                            ' The scan walks udgAnzeige rows up to the row count of
                            ' dvHIGLTRANSLATE and leaves zCounter at the first row whose keys
                            ' match the new record.
                            For zCounter = 0 To dvHIGLTRANSLATE.Count - 1
                                If udgAnzeige.Rows(zCounter).Cells("ART").Value.ToString = AktArt AndAlso _
                                   udgAnzeige.Rows(zCounter).Cells("PROGRAMM").Value.ToString = AktProgramm AndAlso _
                                   udgAnzeige.Rows(zCounter).Cells("ID").Value.ToString = AktID AndAlso _
                                   udgAnzeige.Rows(zCounter).Cells("SPRACHE").Value.ToString = AktSprache AndAlso _
                                   udgAnzeige.Rows(zCounter).Cells("EBENE").Value.ToString = AktEbene Then
                                    Exit For
                                End If
                            Next
                        ElseIf iBSVariante = iBSEnumVariante.Ändern Then
                            zCounter = udgAnzeige.ActiveRow.Index
                        End If
                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If
                Else
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If

                ' The buffer is emptied whether the save worked or not; an error here, such as a
                ' missing table, is ignored.
                Try
                    dsPGM.Tables("GLTRANSLATE").Clear()
                Catch ex As Exception
                End Try

                ' Deselecting a row takes it out of Selected.Rows, so the loop runs backwards to
                ' keep the remaining indices valid.
                For z = udgAnzeige.Selected.Rows.Count - 1 To 0 Step -1
                    udgAnzeige.Selected.Rows(z).Selected = False
                Next z
                ' After a failed save other than -999, zCounter is still 0, so the first grid row
                ' becomes active.
                udgAnzeige.Rows(zCounter).Activated = True

                If iBSVariante = iBSEnumVariante.Ändern OrElse iBSVariante = iBSEnumVariante.Aendern_speichern Then
                    ' Rereading by key shows the record as stored; for an insert AktID was
                    ' lower-cased above, so it matches the saved ID.
                    Lese_GLTRANSLATE(AktArt, AktProgramm, AktID, AktSprache, AktEbene, 0)
                End If

                iBSEbene = 1
                Ebene()

                mache_Statistik()

            ElseIf iBSEbene = 99 Then 'Suchebene

                ' The grid is reloaded with the search criteria before search mode is ended with
                ' "ABBRUCH".
                Lade_HIGLTRANSLATE()
                Init_Suchen("ABBRUCH")

                'Zurück zur letzten sichtbaren Ebene
                iBSEbene = 1
                Ebene()

                mache_Statistik()

            End If

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' ActiveControl is used, not sender; letztesFeld is True only while uteWert has focus, and the
    ''' Leave handler resets it.
    ''' </summary>
    Private Sub EingabeFelder_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ucboSprache.Enter, uteID.Enter, ucboEbene.Enter, _
                uteWert.Enter, ucboProgramm.Enter
        Try
            If ActiveControl.Name.ToUpper = "UTEWERT" Then letztesFeld = True
            letzteCursorPos = ActiveControl
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub EingabeFelder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ucboSprache.Leave, uteID.Leave, ucboEbene.Leave, _
                uteWert.Leave, ucboProgramm.Leave
        Try
            letztesFeld = False
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' A user edit switches from list to input level, but only when a record is loaded in
    ''' dvGLTRANSLATE and KeineEvents is False; iBSVariante is left as it was.
    ''' </summary>
    Private Sub EingabeFelder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ucboSprache.TextChanged, uteID.TextChanged, ucboEbene.TextChanged, _
                uteWert.TextChanged, ucboProgramm.TextChanged
        Try

            If KeineEvents = True Then
                Exit Sub
            End If
            If dvGLTRANSLATE Is Nothing OrElse dvGLTRANSLATE.Count = 0 Then
                Exit Sub
            End If
            If iBSEbene < 2 Then
                iBSEbene = 2
                Ebene()
            End If
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

#End Region

End Class
