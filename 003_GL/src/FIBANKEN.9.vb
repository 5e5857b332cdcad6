' Transfers one bank master record between the form's editor controls and the FIBANK table and
' manages the form's lifecycle. SchreibeFIBANK first copies every control into drFIBANK through
' the UTE2DB/UNE2DB/UCBO2DB helpers. It then passes dtFIBANK to the change log and to
' daFIBANK.Update, with both steps sharing the transaction transPGM. The DB2U* helpers convert in
' the opposite direction, from a DataRow to a control. Load opens cnnPGM before InitPGM runs,
' FormClosing closes it, and grid row activation loads a record via LeseFIBANK and switches
' iBSEbene. Menu and toolbar items only forward to the form's buttons.
Imports GL
Imports System.Data.Odbc
Imports iBS = CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS

Partial Public Class FIBANKEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns True when the record was written, or when iBSVariante is neither new nor change; it
    ''' returns False on any failure. In change mode drFIBANK must already hold the row being
    ''' edited, because only the new-record branch assigns it. Errors are handled in two phases:
    ''' filling errors go to Fehlermeldung, and database errors are shown in a message box.
    ''' </summary>
    Private Function SchreibeFIBANK(ByVal ue_BANKNR As Integer) As Boolean
        Dim d_ZeitMarke As DateTime

        'Schreibzeitpunkt merken
        d_ZeitMarke = ZeitMarke()
        'Speicherung beginnen
        Try
            Select Case iBSVariante
                Case iBSEnumVariante.Neuanlage
                    ' The insert is bound to transPGM so that it runs in the same transaction as
                    ' the change-log write below.
                    daFIBANK.InsertCommand.Transaction = transPGM
                    'neuen Datenzeile erzeugen
                    drFIBANK = dtFIBANK.NewRow()
                    ' The key columns FIRMA and BANKNR are set only for new rows, so an existing
                    ' row keeps its key when it is edited.
                    drFIBANK.Item("FIRMA") = iBSVariable.GLDLLVar.Firma
                    drFIBANK.Item("BANKNR") = ue_BANKNR
                    'Datenzeile hinzufügen
                    dtFIBANK.Rows.Add(drFIBANK)
                Case iBSEnumVariante.Aendern
                    ' The edited row is already in dtFIBANK, and the field assignments below mark
                    ' it Modified, so Update uses UpdateCommand.
                    daFIBANK.UpdateCommand.Transaction = transPGM
                Case Else
                    ' No row is touched and nothing is written, yet the caller sees success.
                    Return True
            End Select
            'für alle Satzarten gleich
            'Feldinhalte der Maske in die Datenzeile übertragen
            Call UNE2DBInteger(drFIBANK, "BLZ", uneBLZ)
            Call UTE2DBString(drFIBANK, "SWIFT", uteSWIFT)
            ' An empty selection is nulled here explicitly, because UCBO2DBInteger's default
            ' ue_DBNull False would write 0 for a Nothing value.
            If iBSStr(ucboFW_CODE.Value) = "" Then
                drFIBANK.Item("WAEHR") = System.DBNull.Value
            Else
                Call UCBO2DBInteger(drFIBANK, "WAEHR", ucboFW_CODE)
            End If
            Call UTE2DBString(drFIBANK, "BEZ1", uteBEZ1)
            Call UTE2DBString(drFIBANK, "STRASSE", uteSTRASSE)
            Call UTE2DBString(drFIBANK, "ORT", uteORT)
            Call UTE2DBString(drFIBANK, "BANKKTO", uteBANKKTO)
            Call UTE2DBString(drFIBANK, "MULTILINE_AUFTRAGGEBER", uteMULTILINE_AUFTRAGGEBER)
            Call UTE2DBString(drFIBANK, "BANKKTO_AUSZUG", uteBANKKTO_AUSZUG)
            Call UTE2DBString(drFIBANK, "IBAN", uteIBAN)
            Call UNE2DBInteger(drFIBANK, "INSTITUTIONSKENNZEICHEN", uneINSTITUTIONSKENNZEICHEN)
            Call UNE2DBInteger(drFIBANK, "INSTITUTIONSKENNZEICHEN2", uneINSTITUTIONSKENNZEICHEN2)
            Call UNE2DBLong(drFIBANK, "SACH_KTO", uneSACH_KTO)
            Call UNE2DBLong(drFIBANK, "SL_BL", uneSL_BL)
            Call UTE2DBString(drFIBANK, "BEZ2", uteBEZ2)
            If iBSStr(ucboBELKR_BUCHEN.Value) = "" Then
                drFIBANK.Item("BELKR_BUCHEN") = System.DBNull.Value
            Else
                Call UCBO2DBInteger(drFIBANK, "BELKR_BUCHEN", ucboBELKR_BUCHEN)
            End If
            If iBSStr(ucboNDL_BUCHEN.Value) = "" Then
                drFIBANK.Item("NDL_BUCHEN") = System.DBNull.Value
            Else
                Call UCBO2DBInteger(drFIBANK, "NDL_BUCHEN", ucboNDL_BUCHEN)
            End If
            If iBSStr(ucboBELKR_AZV.Value) = "" Then
                drFIBANK.Item("BELKR_AZV") = System.DBNull.Value
            Else
                Call UCBO2DBInteger(drFIBANK, "BELKR_AZV", ucboBELKR_AZV)
            End If
            If iBSStr(ucboNDL_AZV.Value) = "" Then
                drFIBANK.Item("NDL_AZV") = System.DBNull.Value
            Else
                Call UCBO2DBInteger(drFIBANK, "NDL_AZV", ucboNDL_AZV)
            End If
            ' These two combos are tested numerically, so a selected value of 0 counts as no
            ' selection and is stored as DBNull. Passing True also turns a Nothing value into
            ' DBNull.
            If iBSInt(ucboKZ_VERARB.Value) = 0 Then
                drFIBANK.Item("KZ_VERARB") = System.DBNull.Value
            Else : Call UCBO2DBInteger(drFIBANK, "KZ_VERARB", ucboKZ_VERARB, True)
            End If
            If iBSInt(ucboKZ_VERFAHREN.Value) = 0 Then
                drFIBANK.Item("KZ_VERFAHREN") = System.DBNull.Value
            Else : Call UCBO2DBInteger(drFIBANK, "KZ_VERFAHREN", ucboKZ_VERFAHREN, True)
            End If
            Call UTE2DBString(drFIBANK, "BEGINN_PFAD_DATENTRAEGER", uteBEGINN_PFAD_DATENTRAEGER)
            ' The SEPA columns receive the text of the combo value rather than an integer, and
            ' only a Nothing value becomes DBNull.
            If ucboSEPA_UEBERWEISUNG.Value Is Nothing Then
                drFIBANK.Item("SEPA_UEBERWEISUNG") = System.DBNull.Value
            Else
                drFIBANK.Item("SEPA_UEBERWEISUNG") = iBSStr(ucboSEPA_UEBERWEISUNG.Value)
            End If
            If ucboSEPA_LASTSCHRIFT.Value Is Nothing Then
                drFIBANK.Item("SEPA_LASTSCHRIFT") = System.DBNull.Value
            Else
                drFIBANK.Item("SEPA_LASTSCHRIFT") = iBSStr(ucboSEPA_LASTSCHRIFT.Value)
            End If

            Call UNE2DBLong(drFIBANK, "SCHECKNR", uneSCHECKNR)
            ' The option-set value is turned into a Boolean by iBSBool and then into the column's
            ' stored form by iBSDBBool.
            drFIBANK.Item("DRUCK_SCHECK") = iBSDBBool(iBSBool(uosDRUCK_SCHECK.Value))
            drFIBANK.Item("DRUCK_SCHECK_BELEG") = iBSDBBool(iBSBool(uosDRUCK_SCHECK_BELEG.Value))
            Call UNE2DBLong(drFIBANK, "VERRECHKTO_UEB", uneVERRECHKTO_UEB)
            Call UNE2DBLong(drFIBANK, "VERRECHKTO_SCH", uneVERRECHKTO_SCH)
            Call UNE2DBLong(drFIBANK, "VERRECHKTO_LAST", uneVERRECHKTO_LAST)
            Call UNE2DBLong(drFIBANK, "VERRECHKTO_FW", uneVERRECHKTO_FW)
            Call UTE2DBString(drFIBANK, "ROHDEDMS_BANKVERB_INDEX", uteROHDEDMS_BANKVERB_INDEX)
            'Felder welche davon abhängen, ob neu eingefügt wird, oder bestehender Satz geändert wird
            If iBSVariante = iBSEnumVariante.Neuanlage Then
                drFIBANK.Item("DAT_ANL") = d_ZeitMarke
                drFIBANK.Item("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                drFIBANK.Item("DAT_AEND") = d_ZeitMarke
            ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                drFIBANK.Item("DAT_AEND") = d_ZeitMarke
            End If
        Catch ex As Exception
            ' A failure while filling the row is logged with the current stack trace, and the
            ' method returns before anything reaches the database.
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
            Return False
        End Try

        'Versuch, den Datensatz zu speichern
        Try
            ' The change log receives dtFIBANK before Update runs, while the rows still carry
            ' their Added or Modified state. Update resets that state by default. transPGM is not
            ' committed here.
            Call VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(iBSVariable.GLDLLVar.Firma, iBSVariable.GLDLLVar.Benutzer,
                                                         Me.Name, _
                                                         "FIBANK", dtFIBANK, transPGM)
            'aktuellen Datenbankinhalt ergänzen
            daFIBANK.Update(dtFIBANK)
            Return True
        Catch myOdbcEx As OdbcException
            ' Only the first ODBC error is inspected. Native error 1 is reported with the message
            ' that the record already exists, and every other code shows the driver's message.
            If myOdbcEx.Errors.Item(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Text, MessageBoxButtons.OK)
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & myOdbcEx.Message.ToString & "]", Text, MessageBoxButtons.OK)
            End If
            Return (False)
        Catch ex As Exception
            ' Non-ODBC exceptions raised by the log call or by Update are shown and reported as
            ' failure.
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Text, MessageBoxButtons.OK)
            Return False
        End Try
    End Function

    'Spalte aus Datenbank in Combobox schreiben
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo)
        ' A DBNull column yields "" from ToString, so the selection is cleared. Any other value is
        ' converted with CInt, and a conversion error is logged while the combo keeps its previous
        ' value.
        Try
            If ue_dr.Item(ue_FeldName).ToString() <> "" Then
                ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
            Else
                ue_UCBO.Value = Nothing
            End If
        Catch ex As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
        End Try
    End Sub
    'Spalte aus Datenbank in Numericedit schreiben
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        Try
            ' Unlike the Integer and Long variants, an empty or zero column sets the editor to 0
            ' instead of Nothing.
            If ue_dr.Item(ue_FeldName).ToString() <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Catch ex As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
        End Try
    End Sub
    'Spalte aus Datenbank in Numericedit schreiben
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        Try
            ' Empty and zero columns both clear the editor, so a stored 0 shows as blank. This
            ' mirrors UNE2DBInteger, which writes DBNull for 0.
            If ue_dr.Item(ue_FeldName).ToString() <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Catch ex As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
        End Try
    End Sub
    'Spalte aus Datenbank in Numericedit schreiben
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        Try
            ' iBSLng performs both the zero test and the conversion, so large account numbers are
            ' not forced through Integer.
            If ue_dr.Item(ue_FeldName).ToString() <> "" AndAlso iBSLng(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = iBSLng(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Catch ex As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
        End Try
    End Sub
    'Combobox in Datenbank schreiben
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo, Optional ByVal ue_DBNull As Boolean = False, Optional ByVal ue_Wert As Integer = 0)
        ' With the defaults, a combo whose value is Nothing writes ue_Wert, which is 0. A caller
        ' must pass ue_DBNull True to get DBNull instead.
        Try
            If ue_UCBO.Value IsNot Nothing Then
                ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
            Else
                If ue_DBNull Then
                    ue_dr.Item(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Catch ex As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
        End Try
    End Sub
    'Numericedit in Datenbank schreiben
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        ' Both the null flag and the fallback value are required here. A value of 0 or an empty
        ' value falls back to them.
        Try
            If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr.Item(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Catch ex As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
        End Try
    End Sub
    'Numericedit in Datenbank schreiben
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, Optional ByVal ue_DBNull As Boolean = True, Optional ByVal ue_Wert As Integer = 0)
        Try
            ' The zero test uses CDbl but the value stored uses CInt. For example, 0.4 passes the
            ' test as non-zero and is then stored as 0.
            If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr.Item(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Catch ex As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
        End Try
    End Sub
    'Numericedit in Datenbank schreiben
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, Optional ByVal ue_DBNull As Boolean = True, Optional ByVal ue_Wert As Long = 0)
        Try
            ' An empty editor value and a zero value are treated the same, which gives DBNull with
            ' the default ue_DBNull True.
            If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso iBSLng(ue_UNE.Value) <> 0 Then
                ue_dr.Item(ue_FeldName) = iBSLng(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr.Item(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Catch ex As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
        End Try
    End Sub
    'Text-Edit in Datenbank schreiben
    Private Sub UTE2DBString(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UTE As iBS.iBSuTextEditor)
        Try
            ' Text that is blank or only whitespace becomes DBNull. Other text loses only its
            ' trailing spaces, so "  AB  " is stored as "  AB".
            If iBSStr(ue_UTE.Text).Trim <> "" Then
                ue_dr.Item(ue_FeldName) = iBSStr(ue_UTE.Text).TrimEnd()
            Else
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            End If
        Catch ex As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, ex)
        End Try
    End Sub

#Region " Ablaufsteuerung "
    ''' <summary>
    ''' Eventhandler für Form FIBANKEN_Load
    ''' </summary>
    ''' <param name="sender">Objekt, das den Handler aufruft</param>
    ''' <param name="e">Argument des Eventhandlers</param>
    ''' <remarks>Initialisierungen beim Aufbau der Maske</remarks>
    Private Sub FIBANKEN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'In welcher Ebene wird Maske aufgerufen
        If iBSVariable.GLDLLVar.MitMenueProgramm Then
            ' The start position is applied only when the form runs under the menu program.
            SetDesktopLocation(StartPosX, StartPosY)
        End If
        'Es ist nicht MDI
        Text = "Firma " & Format(iBSVariable.GLDLLVar.Firma, "000") & " : " & Text

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")
        'cnnPGM und cnnSCHREIB auf dieselbe DB setzen, in der Maske gibt es eine eindeutige Arbeit mit cnnPGM (Bankdaten als Stammdaten) und nicht cnnSCHREIB (Bankdaten für Buchungen)
        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' The connection must be open before InitPGM runs, and FormClosing closes it again.
        cnnPGM.Open()

        'Datenbank-bezogene Initialisierungen
        If InitPGM() = False Then
            ' Close raises FormClosing, which closes cnnPGM, so an initialisation failure does not
            ' leave the connection open.
            Me.Close()
            Exit Sub
        End If
        'Übersetzen, sobald alles gefüllt wurde
        iBSTranslateControl(Me)

        'Events Fehleranzeigen sollen jetzt aktiv werden
        KeineEvents = False

        ' When dtHIBANK has no rows, the form starts directly in new-record mode through the Neu
        ' button.
        If dtHIBANK.Rows.Count = 0 Then
            btnNeu.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Eventhandler für Form FIBANKEN_FormClosing
    ''' </summary>
    ''' <param name="sender">Objekt, das den Handler aufruft</param>
    ''' <param name="e">Argument des Eventhandlers</param>
    ''' <remarks>bei Rückkehr Sterne weiterschalten</remarks>
    Private Sub FIBANKEN_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The myPGMEnde callback runs only for non-modal use and only when one has been assigned.
        If Modal = False Then
            'Sterne und Dezimalforrechnung weiter schalten 
            If myPGMEnde IsNot Nothing Then
                myPGMEnde(Name)
            End If
        End If
        cnnPGM.Close()
    End Sub


#End Region


#Region "Hilfeverweis"


#End Region

#Region "Eventhandler für Controls"


#End Region

#Region "Anzeigen-Menüeinträge und Toolbar"


    Private Sub tsmiHilfeInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click

    End Sub

    Private Sub tsmiMaskeNeuerSatz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeNeuerSatz.Click
        ' Menu and toolbar items forward to the buttons, so each action's logic lives only in the
        ' button handlers.
        btnNeu.PerformClick()
    End Sub

    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsmiDateiBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsmiHilfeHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' Help is reached by simulating the F1 key rather than by calling a help routine directly.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub tsbHardCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub

    Private Sub tsbEnde_Click(sender As System.Object, e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbNeu_Click(sender As System.Object, e As System.EventArgs) Handles tsbNeu.Click
        btnNeu.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip copies the button text at hover time, so it follows the text set after
        ' translation.
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub
#End Region

#Region "Listen-Events"
    Private Sub ugAnzeige_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugAnzeige.AfterRowActivate
        ' Activating a row loads a record only while iBSEbene is 1 or lower. At higher levels the
        ' current record stays in place.
        If iBSEbene > 1 Then
            Exit Sub
        End If
        ' The grid's filter row carries no BANKNR, so it is skipped.
        If ugAnzeige.ActiveRow.IsFilterRow Then
            Exit Sub
        End If
        Try
            ' The BANKNR of the active row selects the record. Afterwards iBSEbene is set to 1 and
            ' Ebene is called, and any error is logged.
            LeseFIBANK(iBSInt(ugAnzeige.ActiveRow.Cells("BANKNR").Value))
            iBSEbene = 1
            Call Ebene()

        Catch e2 As Exception
            Dim Sp As New System.Diagnostics.StackTrace()
            Dim Fehler As New Fehlermeldung(Sp, e2)
        End Try
    End Sub

    Private Sub ugAnzeige_BeforeColumnChooserDisplayed(ByVal sender As System.Object, _
                                                       ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) _
                       Handles ugAnzeige.BeforeColumnChooserDisplayed
        Try
            ' The chooser is always cancelled, and a Loesche_alle_Filter is created for the grid
            ' in its place. Exceptions here are silently ignored.
            Dim myLöscheAlle As New Loesche_alle_Filter(ugAnzeige)
            e.Cancel = True
        Catch exc As Exception
            Exit Sub
        End Try
    End Sub


#End Region

End Class
