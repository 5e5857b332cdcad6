' Saves one GLSL_UST record from the form's editors and checks whether its SL_UST key is already
' used in FIBUCH bookings. SchreibeGLSL_UST fills the row from the controls and writes it through
' daGLSL_UST in transaction transPGM, logging the change first. SteuerschluesselWirdVerwendet
' builds the list of companies in the key's group and counts matching bookings over cnnPGM. The
' helper pairs convert between row fields and editors with one rule: a blank or zero editor
' becomes DBNull or a fallback value, and a null or zero field comes back as an empty editor.
' iBSVariante picks insert (2), update (3) or display mode, and drGLSL_UST, dtGLSL_UST, transPGM
' and cnnPGM are form state these methods share.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS

Partial Public Class FISTEUERSCHLUESSEL
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Prozeduren"
#Region "Schreiben"
    ''' <summary>
    ''' Returns True when the record was written or when the form is only displaying it, and False
    ''' on any failure. ue_SL_UST is used only as the key of a new row.
    ''' </summary>
    Private Function SchreibeGLSL_UST(ByVal ue_SL_UST As Integer) As Boolean
        ' One timestamp is taken up front, so the creation and change dates of a new row are
        ' identical.
        Dim JETZT As DateTime = ZeitMarke()

        Try
            ' Schreibmodus: Einfügen, wenn telleRioVariante=2
            If iBSVariante = 2 Then ' Insert
                ' Den Datenadapter einer Transaktion zuweisen 
                daGLSL_UST.InsertCommand.Transaction = transPGM

                ' Only inserts create a row and set the key columns FIRMA, GRP and SL_UST; updates
                ' never change the key.
                drGLSL_UST = dtGLSL_UST.NewRow()

                drGLSL_UST("FIRMA") = FIGRP_SL_UST_FIRMA
                drGLSL_UST("GRP") = FIGRP_SL_UST
                drGLSL_UST("SL_UST") = ue_SL_UST
                ' Adding the row to dtGLSL_UST marks it Added, so the later daGLSL_UST.Update
                ' sends it through InsertCommand.
                dtGLSL_UST.Rows.Add(drGLSL_UST)
            ElseIf iBSVariante = 3 Then ' Update
                ' Den Datenadapter einer Transaktion zuweisen 
                daGLSL_UST.UpdateCommand.Transaction = transPGM
            Else
                ' Display mode leaves the table untouched and reports success, so callers cannot
                ' tell it apart from a real save.
                Return True                        'Bei Showvariante 
            End If

            ' In update mode nothing here fetches the row, so drGLSL_UST must already refer to the
            ' dtGLSL_UST row being changed when this method is called.
            UTE2DBString(drGLSL_UST, "BEZ", uteBEZ)
            ' Each True, 0 call stores DBNull for a blank or zero editor. For example, an account
            ' editor holding 0 leaves KTO_STEUER null rather than 0.
            UNE2DBLong(drGLSL_UST, "KTO_STEUER", uneKTO_STEUER, True, 0)
            UNE2DBInteger(drGLSL_UST, "BELA_STEUER", uneBELA_STEUER, True, 0)
            UNE2DBInteger(drGLSL_UST, "NUM1", uneNUM1, True, 0)

            UNE2DBLong(drGLSL_UST, "KTO_ANZ", uneKTO_ANZ, True, 0)
            UNE2DBInteger(drGLSL_UST, "BELA_ANZ", uneBELA_ANZ, True, 0)

            UNE2DBLong(drGLSL_UST, "KTO_ANF", uneKTO_ANF, True, 0)
            UNE2DBInteger(drGLSL_UST, "BELA_ANF", uneBELA_ANF, True, 0)
            UNE2DBLong(drGLSL_UST, "KTO_WERW_EUST", uneKTO_WERW_EUST, True, 0)
            UNE2DBInteger(drGLSL_UST, "BELA_WERW_EUST", uneBELA_WERW_EUST, True, 0)
            UNE2DBLong(drGLSL_UST, "NUM4", uneNUM4, True, 0)
            UNE2DBInteger(drGLSL_UST, "NUM5", uneNUM5, True, 0)

            UNE2DBLong(drGLSL_UST, "KTO_SKONTO", uneKTO_SKONTO, True, 0)
            UNE2DBInteger(drGLSL_UST, "BELA_SKONTO", uneBELA_SKONTO, True, 0)

            UNE2DBLong(drGLSL_UST, "KTO_AB", uneKTO_AB, True, 0)
            UNE2DBInteger(drGLSL_UST, "BELA_AB", uneBELA_AB, True, 0)
            UNE2DBDouble(drGLSL_UST, "PROZ_AB", unePROZ_AB, True, 0)

            ' SATZ is the one numeric field passed False, so a blank or zero rate is stored as 0
            ' instead of DBNull.
            UNE2DBDouble(drGLSL_UST, "SATZ", uneSATZ, False, 0)
            UCBO2DBInteger(drGLSL_UST, "ART", ucboART, True, 0)
            UCBO2DBInteger(drGLSL_UST, "RNG", ucboRNG, True, 0)

            ' These option-set values are converted and assigned directly, without the blank or
            ' zero to DBNull rule of the editor helpers.
            drGLSL_UST("NUM2") = iBSInt(uosNUM2.Value)
            drGLSL_UST("KZ_SPERRE") = iBSStr(uosKZ_SPERRE.Value)
            drGLSL_UST("NUM6") = iBSInt(uosNUM6.Value)
            drGLSL_UST("NUM3") = iBSInt(uosNUM3.Value)

            UNE2DBInteger(drGLSL_UST, "KZ_VOR_BG", uneKZ_VOR_BG, True, 0)
            UNE2DBInteger(drGLSL_UST, "KZ_VOR_BG_PAR17", uneKZ_VOR_BG_PAR17, True, 0)
            UNE2DBInteger(drGLSL_UST, "KZ_VOR_MWST", uneKZ_VOR_MWST, True, 0)
            UNE2DBInteger(drGLSL_UST, "KZ_VOR_VST", uneKZ_VOR_VST, True, 0)
            UNE2DBInteger(drGLSL_UST, "KZ_VOR_VST_PAR17", uneKZ_VOR_VST_PAR17, True, 0)
            ' The two checkbox styles differ: KZ_VOR_ST and KZ_ERKL_ST store 1 or 0, while the "J"
            ' flags store "J" or DBNull.
            If uchkKZ_VOR_ST.Checked Then drGLSL_UST("KZ_VOR_ST") = 1 Else drGLSL_UST("KZ_VOR_ST") = 0           'Integer
            If uchkKZ_VOR_NUR_GRUNDLAGE.Checked Then drGLSL_UST("KZ_VOR_NUR_GRUNDLAGE") = "J" Else drGLSL_UST("KZ_VOR_NUR_GRUNDLAGE") = System.DBNull.Value 'Char

            UNE2DBInteger(drGLSL_UST, "KZ_ERKL_BG", uneKZ_ERKL_BG, True, 0)
            UNE2DBInteger(drGLSL_UST, "KZ_ERKL_MWST", uneKZ_ERKL_MWST, True, 0)
            UNE2DBInteger(drGLSL_UST, "KZ_ERKL_VST", uneKZ_ERKL_VST, True, 0)
            If uchkKZ_ERKL_ST.Checked Then drGLSL_UST("KZ_ERKL_ST") = 1 Else drGLSL_UST("KZ_ERKL_ST") = 0           'Integer
            drGLSL_UST("ZM_UMSATZART") = iBSStr(ucboZM_UMSATZART.Value)
            If uchkFUER_KASSENBUCH.Checked Then drGLSL_UST("FUER_KASSENBUCH") = "J" Else drGLSL_UST("FUER_KASSENBUCH") = System.DBNull.Value 'Char

            ' Art -> KZ_UST
            Select Case iBSInt(ucboART.Value)
                ' KZ_UST is always derived from ART on save. For example, ART 3 gives "V", and an
                ' empty combo or 5 gives DBNull.
                Case 1
                    drGLSL_UST("KZ_UST") = "M"
                Case 2, 3, 4
                    drGLSL_UST("KZ_UST") = "V"
                Case Else
                    drGLSL_UST("KZ_UST") = System.DBNull.Value
            End Select

            ' automatisch belegt werden
            drGLSL_UST("SA_STEUER") = "S"       'Immer Soll
            drGLSL_UST("SA_ANZ") = "S"          'wird nicht mehr benötigt
            drGLSL_UST("SA_ANF") = "S"          'Immer  Soll
            drGLSL_UST("SA_WERW_EUST") = "S"    'Immer Soll
            drGLSL_UST("SA_SKONTO") = "S"       'Immer  Soll

            ' A new row gets the same user and time for creation and last change. An update
            ' touches only the change columns, so the creation data stays as read.
            If iBSVariante = 2 Then ' Insert
                drGLSL_UST("DAT_ANL") = JETZT               'Datum Anlage
                drGLSL_UST("USER_ANL") = GLDLLVar.Benutzer  'Benutzer Anlage
                drGLSL_UST("DAT_AEND") = JETZT              'Datum letzte Änderung
                drGLSL_UST("USER_AEND") = GLDLLVar.Benutzer 'Benutzer letzte Änderung
            ElseIf iBSVariante = 3 Then ' Update
                '   Datum und Benutzer anpassen
                drGLSL_UST("DAT_AEND") = JETZT              'Datum letzte Änderung
                drGLSL_UST("USER_AEND") = GLDLLVar.Benutzer 'Benutzer letzte Änderung
            End If

        Catch ex As Exception
            ' An error while filling the row returns False before any database call, but the row
            ' may already be partly changed or added to dtGLSL_UST.
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
            Return False
        End Try

        ' The second block does the database work. Its errors are shown to the user here instead
        ' of going through Fehlermeldung.
        Try
            ' Hinzugefügten Satz schreiben
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(FIGRP_SL_UST_FIRMA, GLDLLVar.Benutzer, Me.Name, "GLSL_UST", dtGLSL_UST, transPGM)
            ' The change log is written before this call while dtGLSL_UST still holds the pending
            ' changes. By default the adapter accepts each row's changes once it has been written.
            daGLSL_UST.Update(dtGLSL_UST)
            Return True

        Catch ex As Odbc.OdbcException
            ' Only the first ODBC error is inspected. Any other native code falls through to the
            ' general message that carries the driver text.
            If ex.Errors(0).NativeError = 1 Then                'Satz ist bereits vorhanden
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If
            MessageBox.Show("Fehler beim Speichern des Satzes [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False

        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Returns True whenever deletion must be refused: the key has bookings, no group companies
    ''' were found, or an exception occurred. False means the count was zero.
    ''' </summary>
    Private Function SteuerschluesselWirdVerwendet() As Boolean
        Dim cmdPGM As OdbcCommand = Nothing
        Dim daPGM As OdbcDataAdapter = Nothing

        Dim dtPGM As New DataTable
        Dim strFirmen As String = ""

        Try
            MessageBox.Show("Achtung: Zuerst muss geprüft werden, ob der Steuerschlüssel bereits verwendet wird. Dies kann eine kurze Zeit dauern!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Firmen einlesen, welche im selben Mandanten definiert sind
            If FIGRP_SL_UST = "GLOBAL" Then
                ' For the GLOBAL group only the current company is searched, so company 7 gives
                ' the list "(7)".
                strFirmen = "(" & GLDLLVar.Firma.ToString & ")"
            Else
                cmdPGM = New OdbcCommand
                cmdPGM.Connection = cnnPGM
                ' Reads the company parameter rows. Each row's DATEN field holds the GLOBAL,
                ' SL_UST and SL_UST_GRP items tested below.
                cmdPGM.CommandText = "SELECT * FROM FISTAMM WHERE IDENT='PARA'" & _
                                     "   AND SO_NR='FIGLOBAL'" & _
                                     "   AND BENUTZER='*' ORDER BY FIRMA ASC"
                cmdPGM.CommandType = CommandType.Text
                daPGM = New OdbcDataAdapter(cmdPGM)
                daPGM.Fill(dtPGM)

                ' Die anzuzeigenden Felder selektieren
                For Each drFILTER As DataRow In dtPGM.Rows
                    ' A company joins the list only if all three items match: GLOBAL is "T",
                    ' SL_UST is "G", and SL_UST_GRP equals the current group.
                    If GetItemID(iBSStr(drFILTER("DATEN")), "GLOBAL") = "T" Then                                                        'GLOBAL=Ja
                        If GetItemID(iBSStr(drFILTER("DATEN")), "SL_UST") = "G" Then                                                    'Gruppe=Ja
                            If GetItemID(iBSStr(drFILTER("DATEN")), "SL_UST_GRP") = FIGRP_SL_UST Then                                   'gleiche Konteneigenschaft
                                If strFirmen <> "" Then strFirmen &= ","
                                ' Company numbers pass through telleRioInt before being joined into
                                ' the IN list, e.g. companies 1, 5 and 12 give "(1,5,12)".
                                strFirmen &= iBSInt(drFILTER("FIRMA")).ToString
                            End If
                        End If
                    End If
                Next

                ' Fehlermeldung, falls keine Firmen gefunden wurden
                If strFirmen = "" Then
                    ' With an empty list the IN clause below could not be built, so the method
                    ' refuses deletion instead of querying.
                    MessageBox.Show("Fehler beim Ermitteln der zugehörigen Firmen zur aktuellen Gruppe. Der Steuerschlüssel kann deshalb nicht gelöscht werden!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return True
                Else
                    ' Firmenangaben mit Klammern umschliessen
                    strFirmen = "(" & strFirmen & ")"
                End If
            End If

            ' Maus in Sanduhr verwandeln
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor be painted before the possibly long COUNT query blocks the UI
            ' thread.
            Application.DoEvents()

            ' The command from the company lookup is disposed before the variable is reused,
            ' because the Finally block disposes only the last one.
            If Not cmdPGM Is Nothing Then cmdPGM.Dispose()
            cmdPGM = New OdbcCommand
            cmdPGM.Connection = cnnPGM
            ' A timeout of 0 lets the count over FIBUCH run without a time limit.
            cmdPGM.CommandTimeout = 0
            cmdPGM.CommandText = "SELECT COUNT(*) FROM FIBUCH WHERE FIRMA IN " & strFirmen & _
                                 "   AND SL_UST = ?"
            cmdPGM.CommandType = CommandType.Text
            ' The key comes from the uneSL_UST editor, not from a parameter, so the editor must
            ' show the record being deleted. It is bound to the ? placeholder.
            cmdPGM.Parameters.Add("SL_UST", OdbcType.Int).Value = iBSInt(uneSL_UST.Value)

            If iBSInt(cmdPGM.ExecuteScalar) > 0 Then
                MessageBox.Show("Der Steuerschlüssel wird bereits verwendet und kann deshalb nicht gelöscht werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return True
            End If

            Return False

        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
            ' A failed check counts as in use, so an error can never allow a deletion.
            Return True
        Finally
            ' Sanduhr zurücksetzen
            Me.Cursor = Cursors.Default

            dtPGM.Dispose()
            If Not daPGM Is Nothing Then daPGM.Dispose()
            If Not cmdPGM Is Nothing Then cmdPGM.Dispose()
        End Try
    End Function
#End Region

#Region "Lesen"
    ''' <summary>
    ''' Reading a DBNull field gives an empty string here, so a null column clears the combo to
    ''' Nothing.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        Try
            If Not ue_dr(ue_FeldName).ToString = "" Then
                ue_UCBO.Value = iBSInt(ue_dr(ue_FeldName))
            Else
                ue_UCBO.Value = Nothing
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
        End Try
    End Sub

    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        Try
            ' Unlike the integer and long readers, a null or zero field sets the editor to 0, not
            ' Nothing.
            If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0.0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
        End Try
    End Sub

    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        Try
            ' Null and zero both clear the editor, the reverse of the write rule. A stored 0 and a
            ' stored null therefore both show as blank.
            If ue_dr(ue_FeldName).ToString <> "" AndAlso iBSInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = iBSInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
        End Try
    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        Try
            If ue_dr(ue_FeldName).ToString <> "" AndAlso iBSLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = iBSLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
        End Try
    End Sub
#End Region

#Region "Leeren"
    ''' <summary>
    ''' Writes the combo value, or DBNull or ue_Wert when the combo is empty. Exceptions are caught
    ''' here and never reach the caller, so a failed conversion leaves the field unchanged and the
    ''' save continues.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        Try
            If Not ue_UCBO.Value Is Nothing Then
                ue_dr(ue_FeldName) = iBSInt(ue_UCBO.Value)
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
        End Try
    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        Try
            ' All three tests must pass: a value exists, its text is not empty, and it is not
            ' zero. Otherwise ue_DBNull decides between DBNull and ue_Wert. For example, 0 with
            ' True, 0 gives DBNull, and 0 with False, 0 gives 0.
            If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
        End Try
    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        Try
            ' Zero is tested on the Double value, but the stored value goes through iBSInt.
            If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = iBSInt(ue_UNE.Value)
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
        End Try
    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        Try
            ' Like the Double and Integer versions, except that the zero test and the stored value
            ' both use iBSLng, so account numbers keep their full range.
            If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso iBSLng(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = iBSLng(ue_UNE.Value)
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim fehler As New Fehlermeldung(stacktrace, ex)
        End Try
    End Sub
#End Region
#End Region

End Class
