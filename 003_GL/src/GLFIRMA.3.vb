' Maintains company master records of the GLFIRMA table on this form: a filtered search fills the
' hit list, one record is loaded by number into the edit controls, checked, and written back with
' a change-log entry inside the form's transaction. A status line reports shown versus total rows.
' The adapter daGLFIRMA is shared by both loading paths, and each one replaces its SelectCommand
' before filling. dtGLFIRMA holds the single record being edited, so in change mode LeseGLFIRMA
' must have loaded a row before SchreibeGLFIRMA runs.
Imports Infragistics.Win.UltraWinToolbars
Imports sev.mono
Imports sevDBStr.DBStr
Imports CYLARIA.ENTW


Partial Public Class GLFIRMA
   Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Methoden"
   ''' <summary>
   ''' Builds the search query from the filter controls and fills dtHIFIRMA. Errors are reported
   ''' through Fehlermeldung and are not passed back to the caller.
   ''' </summary>
   Private Sub LadeHIFIRMA()
      Dim cmd As Odbc.OdbcCommand = Nothing
      Dim cmdText As String = ""
      Dim cmdTextWhere As String = ""
      Dim dr As DataRow

      Try
         ' Clears the Firmen table of dsPGM, when the data set has one, before the new fill.
         If dsPGM.Tables.Contains("Firmen") = True Then
            dsPGM.Tables("Firmen").Rows.Clear()
         End If

         cmd = New Odbc.OdbcCommand

         cmd.Connection = cnnPGMDBIBS
         cmdText = dvHIFIRMA_Select

         ' A positive company number takes precedence, and the name filters are then ignored. For
         ' example, FIRMA 5 with KBEZ "abc" filters only on FIRMA = 5.
         If iBSLng(uneFIRMA.Value) > 0 Then
            ' Each condition starts with " AND ", so conditions can be appended in any number.
            ' ODBC parameters are positional, so each Add must follow the same order as its "?" in
            ' the text.
            cmdTextWhere = cmdTextWhere & " AND FIRMA = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = CInt(uneFIRMA.Value)
         Else
            If uteKBEZ.Text.Trim <> "" Then
               cmdTextWhere = cmdTextWhere & " AND UPPER(KBEZ) LIKE ?"
               ' Both sides are upper-cased for a case-insensitive match, and LikeWert adds the
               ' wildcards.
               cmd.Parameters.Add("KBEZ", Odbc.OdbcType.Char).Value = LikeWert(UCase(uteKBEZ.Value.ToString.TrimEnd))
            End If
            If uteBEZ1.Text.Trim <> "" Then
               cmdTextWhere = cmdTextWhere & " AND UPPER(BEZ1) LIKE ?"
               cmd.Parameters.Add("BEZ1", Odbc.OdbcType.Char).Value = LikeWert(UCase(uteBEZ1.Value.ToString.TrimEnd))
            End If
         End If

         If cmdTextWhere.Trim <> "" Then
            ' Mid from position 5 drops the leading " AND" of the first condition. " AND FIRMA =
            ' ?" becomes " FIRMA = ?".
            cmdText = cmdText & " WHERE " & Mid(str:=cmdTextWhere, Start:=5)
         End If

         cmd.CommandText = cmdText
         cmd.CommandType = CommandType.Text

         daGLFIRMA.SelectCommand = cmd

         daGLFIRMA.Fill(dtHIFIRMA)

      Catch ex As Exception
         Dim objFehler As New Fehlermeldung(New StackTrace, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Loads one record by number into the edit controls. Returns True whenever the query runs
   ''' without an exception, including when no row exists; in that case every control is blanked.
   ''' Returns False only on an error.
   ''' </summary>
   Private Function LeseGLFIRMA(ByVal ue_FIRMA As Integer) As Boolean

      Dim cmd As Odbc.OdbcCommand = Nothing
      Dim objFehler As Fehlermeldung
      Dim bolGefunden As Boolean

      Dim dr As DataRow = Nothing

      Try

         ' Clearing first makes Rows(0) the requested record. SchreibeGLFIRMA edits that row in
         ' change mode.
         Me.dtGLFIRMA.Rows.Clear()
         cmd = New Odbc.OdbcCommand

         cmd.Connection = Me.cnnPGMDBIBS
         cmd.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
         cmd.CommandType = CommandType.Text

         cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA

         Me.daGLFIRMA.SelectCommand = cmd

         Me.daGLFIRMA.Fill(Me.dtGLFIRMA)

         ' KeineEvents stays raised while the controls are filled programmatically and is reset
         ' after both branches.
         KeineEvents = True

         If Me.dtGLFIRMA.Rows.Count > 0 Then

            dr = Me.dtGLFIRMA.Rows(0)

            Me.uneFIRMA.Value = CInt(dr("FIRMA"))
            Me.uteKBEZ.Text = dr("KBEZ").ToString.TrimEnd
            Me.uteBEZ1.Text = dr("BEZ1").ToString.TrimEnd
            Me.uteBEZ2.Text = dr("BEZ2").ToString.TrimEnd
            Me.uteSTRASSE.Text = dr("STRASSE").ToString.TrimEnd
            Me.ucboLKZ.Value = dr("LKZ").ToString.TrimEnd
            Me.utePLZ.Text = dr("PLZ").ToString.TrimEnd
            Me.uteORT.Text = dr("ORT").ToString.TrimEnd
            Me.uteKUERZEL.Text = iBSStr(dr("KUERZEL")).TrimEnd
            Me.uosRECHTSFORM.Value = dr("RECHTSFORM").ToString.TrimEnd
            Me.uchkARGE.Checked = DBIstTF(dr("ARGE"), False)
            Me.uteUST_IDENT.Text = dr("UST_IDENT").ToString.TrimEnd
            Me.uteGLAEUBIGER_ID.Text = dr("GLAEUBIGER_ID").ToString.TrimEnd
            Me.uosKZ_FIBU.Value = dr("KZ_FIBU").ToString.TrimEnd
            Me.uosKZ_BEBU.Value = dr("KZ_BEBU").ToString.TrimEnd
            DB2UNEInteger(dr, "FA_BEBU", Me.uneFA_BEBU)
            ' FARBE holds a color name. The button shows it as its back color, and Tag keeps the
            ' name so that SchreibeGLFIRMA can write it back.
            If iBSStr(dr("FARBE")) <> "" Then
               Me.btnFarbe.Appearance.BackColor = Color.FromName(dr("FARBE").ToString)
               Me.btnFarbe.Tag = dr("FARBE").ToString
            Else
               Me.btnFarbe.Appearance.BackColor = Nothing
               Me.btnFarbe.Tag = ""
            End If
            ' Only "J" counts as checked, while null or any other value unchecks. Saving writes
            ' "J" or DBNull in the same way.
            If iBSStr(dr("AUSSCHLUSS_ARCHIV")).TrimEnd = "J" Then
               Me.uchkAUSSCHLUSS_ARCHIV.Checked = True
            Else
               Me.uchkAUSSCHLUSS_ARCHIV.Checked = False
            End If
            Me.uteDMS_BEZEICHNUNG.Text = iBSStr(dr("DMS_BEZEICHNUNG"))
            Me.uteARCHIV_NAME.Text = iBSStr(dr("ARCHIV_NAME"))
         Else
            ' No matching row: all fields are reset, including the company number itself.
            Me.uneFIRMA.Value = Nothing
            Me.uteKBEZ.Text = ""
            Me.uteBEZ1.Text = ""
            Me.uteBEZ2.Text = ""
            Me.uteSTRASSE.Text = ""
            Me.ucboLKZ.Value = Nothing
            Me.utePLZ.Text = ""
            Me.uteORT.Text = ""
            Me.uteKUERZEL.Text = ""
            Me.uosRECHTSFORM.Value = Nothing
            Me.uchkARGE.Checked = False
            Me.uteUST_IDENT.Text = ""
            Me.uteGLAEUBIGER_ID.Text = ""
            Me.uosKZ_FIBU.Value = Nothing
            Me.uosKZ_BEBU.Value = Nothing
            Me.uneFA_BEBU.Value = Nothing
            Me.btnFarbe.Appearance.BackColor = Nothing
            Me.btnFarbe.Tag = ""
            Me.uchkAUSSCHLUSS_ARCHIV.Checked = False
            Me.uteDMS_BEZEICHNUNG.Text = ""
            Me.uteARCHIV_NAME.Text = ""


         End If

         KeineEvents = False
         bolGefunden = True
      Catch ex As Exception
         objFehler = New Fehlermeldung(New StackTrace, ex)
         bolGefunden = False
      Finally
         If cmd IsNot Nothing Then cmd.Dispose()
      End Try

      Return bolGefunden

   End Function

   ''' <summary>
   ''' Turns user input into a LIKE pattern with "*" allowed as a wildcard. If any wildcard is
   ''' present, the pattern is used as given; otherwise it becomes a contains-match. "*GMBH" becomes
   ''' "%GMBH", and "MEIER" becomes "%MEIER%".
   ''' </summary>
   Public Function LikeWert(ByVal ue_Wert As String) As String
      ue_Wert = ue_Wert.Replace("*", "%")
      If InStr(ue_Wert, "%") > 0 Then
         Return ue_Wert
      Else
         Return "%" & ue_Wert & "%"
      End If
   End Function

   ''' <summary>
   ''' Enables deleting only when the grid shows rows, then writes the shown and total counts to the
   ''' status bar.
   ''' </summary>
   Private Sub MacheStatistik()
      Dim cmd As Odbc.OdbcCommand = Nothing
      Dim intAnzSaetze As Integer = 0
      Dim strSaetze As String = ""
      Dim strSaetzeUG As String = ""

      Try
         If ugAnzeige.Rows.Count = 0 Then
            tsbLoeschen.Enabled = False
         Else
            tsbLoeschen.Enabled = True
         End If

         cmd = New Odbc.OdbcCommand

         cmd.Connection = Me.cnnPGMDBIBS
         cmd.CommandText = "SELECT COUNT(*) FROM GLFIRMA"
         cmd.CommandType = CommandType.Text

         intAnzSaetze = iBSInt(cmd.ExecuteScalar)

         ' Picks singular or plural wording. With 1 row shown out of 12, the text reads "1 Satz
         ' von 12 Sätzen angezeigt".
         If intAnzSaetze = 1 Then
            strSaetze = "Satz"
         Else
            strSaetze = "Sätzen"
         End If
         If ugAnzeige.Rows.Count = 1 Then
            strSaetzeUG = "Satz"
         Else
            strSaetzeUG = "Sätze"
         End If
         Me.iBS_SetStatusText(ugAnzeige.Rows.Count.ToString & " " & strSaetzeUG & " von " & intAnzSaetze & " " & strSaetze & " angezeigt ")
      Catch ex As Exception
         Dim objFehler As New Fehlermeldung(New StackTrace, ex)
      Finally
         If cmd IsNot Nothing Then cmd.Dispose()
      End Try

   End Sub

   ''' <summary>
   ''' Checks the required fields in a fixed order. It stops at the first gap with a message and
   ''' focuses that control, so only one problem is reported per call.
   ''' </summary>
   Private Function Pruefungen() As Boolean
      Try
         If iBSInt(Me.uneFIRMA.Value) <= 0 Then
            MessageBox.Show("Bitte eine Firmen-Nr. eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.uneFIRMA.Focus()
            Return False
         End If

         If Me.uteKBEZ.Text.Trim = "" Then
            MessageBox.Show("Bitte Kurzbezeichnung eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.uteKBEZ.Focus()
            Return False
         End If

         If Me.uteBEZ1.Text.Trim = "" Then
            MessageBox.Show("Bitte Name 1 eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.uteBEZ1.Focus()
            Return False
         End If

         If Me.uteSTRASSE.Text.Trim = "" Then
            MessageBox.Show("Bitte Straße eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.uteSTRASSE.Focus()
            Return False
         End If

         If Me.ucboLKZ.Value Is Nothing Then
            MessageBox.Show("Bitte Land eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.ucboLKZ.Focus()
            Return False
         End If

         If Me.utePLZ.Text.Trim = "" Then
            MessageBox.Show("Bitte Postleitzahl eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.utePLZ.Focus()
            Return False
         End If

         If Me.uteORT.Text.Trim = "" Then
            MessageBox.Show("Bitte Ort eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.uteORT.Focus()
            Return False
         End If

         ' An empty or non-positive FA_BEBU defaults to the company's own number. With FIRMA 7 and
         ' FA_BEBU empty, FA_BEBU becomes 7.
         If iBSInt(Me.uneFA_BEBU.Value) <= 0 Then
            Me.uneFA_BEBU.Value = CInt(Me.uneFIRMA.Value)
         End If

         Return True

      Catch ex As Exception
         Dim objFehler As New Fehlermeldung(New StackTrace, ex)
         Return False
      End Try

   End Function

   ' SCHREIBEN-Methode --------------------------------------------------------------------------
   Private Function SchreibeGLFIRMA(ByVal ue_FIRMA As Integer) As Boolean
      ' ODBC native error code 1 is treated as a duplicate key.
      Const KEY_DUPL As Integer = 1

      Dim dr As DataRow = Nothing
      Dim objFehler As Fehlermeldung

      ' Zugehörigen Satz je nach Aufruf-Variante holen
      Try
         ' New mode builds a fresh row carrying the key. Change mode reuses the row loaded by
         ' LeseGLFIRMA, so Rows(0) must exist. Any other mode returns False without writing.
         If Me.iBSVariante = iBS.iBSForm.iBSEnumVariante.iBSNeu Then

            ' - Neuanlegen
            Me.daGLFIRMA.InsertCommand.Transaction = Me.transPGM

            ' Clearing first leaves the new row as the only row the adapter will insert.
            Me.dtGLFIRMA.Rows.Clear()
            dr = Me.dtGLFIRMA.NewRow
            Me.uneFIRMA.Value = ue_FIRMA
            dr("FIRMA") = ue_FIRMA

            Me.dtGLFIRMA.Rows.Add(dr)

         ElseIf Me.iBSVariante = iBS.iBSForm.iBSEnumVariante.iBSAendern Then
            Me.daGLFIRMA.UpdateCommand.Transaction = Me.transPGM
            dr = Me.dtGLFIRMA.Rows(0)
         Else
            Return False
         End If

         ' Felder zuweisen (ohne Key-Felder)

         dr("KBEZ") = Me.uteKBEZ.Text.TrimEnd
         dr("BEZ1") = Me.uteBEZ1.Text.TrimEnd
         dr("BEZ2") = Me.uteBEZ2.Text.TrimEnd
         dr("STRASSE") = Me.uteSTRASSE.Text.TrimEnd
         ' The country code is taken from the LKZ cell of the combo's active row, not from the
         ' combo's Value. Without an active row it is stored as null.
         If Not Me.ucboLKZ.ActiveRow Is Nothing AndAlso Not Me.ucboLKZ.ActiveRow.Cells("LKZ").Value Is Nothing Then
            dr("LKZ") = Me.ucboLKZ.ActiveRow.Cells("LKZ").Value.ToString
         Else
            dr("LKZ") = DBNull.Value
         End If
         dr("PLZ") = Me.utePLZ.Text.TrimEnd
         dr("ORT") = Me.uteORT.Text.TrimEnd
         dr("KUERZEL") = Me.uteKUERZEL.Text.TrimEnd
         dr("RECHTSFORM") = Convert.ToString(Me.uosRECHTSFORM.Value)
         dr("ARGE") = DBMacheTF(Me.uchkARGE.Checked)
         dr("UST_IDENT") = Me.uteUST_IDENT.Text.TrimEnd
         dr("GLAEUBIGER_ID") = Me.uteGLAEUBIGER_ID.Text.TrimEnd
         dr("UST_IDENT") = Me.uteUST_IDENT.Text.TrimEnd
         dr("KZ_FIBU") = Convert.ToString(Me.uosKZ_FIBU.Value)
         dr("KZ_BEBU") = Convert.ToString(Me.uosKZ_BEBU.Value)
         ' Passes the company number as the fallback for an empty FA_BEBU, matching the default
         ' set in Pruefungen.
         UNE2DBInteger(dr, "FA_BEBU", Me.uneFA_BEBU, False, CInt(Me.uneFIRMA.Value))
         If Me.btnFarbe.Tag.ToString <> "" Then
            dr("FARBE") = Me.btnFarbe.Tag.ToString
         Else
            dr("FARBE") = DBNull.Value
         End If
         If Me.uchkAUSSCHLUSS_ARCHIV.Checked Then
            dr("AUSSCHLUSS_ARCHIV") = "J"
         Else
            dr("AUSSCHLUSS_ARCHIV") = DBNull.Value
         End If
         dr("DMS_BEZEICHNUNG") = Me.uteDMS_BEZEICHNUNG.Text.TrimEnd
         dr("ARCHIV_NAME") = Me.uteARCHIV_NAME.Text.TrimEnd


         ' Audit columns: a new record gets both creation and change user and time stamps, while a
         ' change only updates the change pair.
         If Me.iBSVariante = iBS.iBSForm.iBSEnumVariante.iBSNeu Then
            dr("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
            dr("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
            dr("DAT_ANL") = ZeitMarke()
            dr("DAT_AEND") = ZeitMarke()
         ElseIf Me.iBSVariante = iBS.iBSForm.iBSEnumVariante.iBSAendern Then
            dr("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
            dr("DAT_AEND") = ZeitMarke()
         End If

      Catch ex As Exception
         objFehler = New Fehlermeldung(New StackTrace, ex)
         Return False
      End Try

      ' Versuchen, die Daten in die Datenbank zurückzuschreiben
      Try
         ' The change-log entry is written before the adapter update, and both use transPGM.
         ' Committing or rolling back is left to the caller.
         VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLFIRMA", dr, Me.transPGM)
         ' Update issues an insert or an update depending on the row state left by the code above.
         Me.daGLFIRMA.Update(Me.dtGLFIRMA)
         Return True
      Catch odbcEx As Odbc.OdbcException
         ' Only the first ODBC error decides the message. A duplicate key gets a plain message,
         ' and anything else shows the driver text.
         If odbcEx.Errors(0).NativeError = KEY_DUPL Then
            MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
         Else
            MessageBox.Show("Fehler beim Speichern des Satzes [" & odbcEx.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
         End If
         Return False
      Catch ex As Exception
         MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Opens the postal code search on F2 when the postal code or town field has focus. The active
   ''' control is the editor's inner text box, so the check goes through its Parent name.
   ''' </summary>
   Private Sub TasteF2()
      Dim FormPLZSuch As GLPLZSuchen = Nothing

      If Me.ActiveControl.Parent.Name.ToLower = "uteplz" _
         OrElse Me.ActiveControl.Parent.Name.ToLower = "uteort" Then

         Try
            ' At level 99 no search dialog opens.
            If iBSEbene = 99 Then
            Else
               FormPLZSuch = New GLPLZSuchen
               FormPLZSuch.EinSuchArt = "F2"
               ' The selected country narrows the search. For the town field, the typed town is
               ' passed through EinPLZ as well.
               FormPLZSuch.EinLKZ = CStr(Me.ucboLKZ.Value)
               If Me.ActiveControl.Parent.Name.ToLower = "uteplz" Then
                  FormPLZSuch.EinPLZ = Me.utePLZ.Text.TrimEnd
               ElseIf Me.ActiveControl.Parent.Name.ToLower = "uteort" Then
                  FormPLZSuch.EinPLZ = Me.uteORT.Text.TrimEnd
               End If
               If FormPLZSuch.ShowDialog = DialogResult.OK Then
                  ' After OK with a selected row, both postal code and town are overwritten from
                  ' that row.
                  If FormPLZSuch.RueckdrGLPLZ IsNot Nothing Then
                     With FormPLZSuch.RueckdrGLPLZ
                        Me.utePLZ.Text = .Item("PLZ").ToString
                        Me.uteORT.Text = .Item("NAME").ToString
                     End With
                  End If
               End If
            End If
         Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
         Finally
            If Not FormPLZSuch Is Nothing Then
               FormPLZSuch.Close()
               FormPLZSuch.Dispose()
            End If
         End Try

      End If

   End Sub
   ''' <summary>
   ''' Copies an integer column into a combo. A null value converts to an empty string and clears
   ''' the combo; otherwise the value is cast to Integer.
   ''' </summary>
   Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String _
                                            , ByRef ue_UCBO As iBS.iBSuCombo)
      If ue_dr(ue_FeldName).ToString <> "" Then
         ue_UCBO.Value = CType(ue_dr(ue_FeldName), Integer)
      Else
         ue_UCBO.Value = Nothing
      End If
   End Sub
   ''' <summary>
   ''' Same pattern for dates: a null value clears the editor, and any other value is cast to Date.
   ''' </summary>
   Private Sub DB2UDTPDate(ByVal ue_dr As DataRow, ByVal ue_FeldName As String _
                                            , ByRef ue_UDTP As iBS.iBSuDateTimeEditor)
      If ue_dr(ue_FeldName).ToString <> "" Then
         ue_UDTP.Value = CType(ue_dr(ue_FeldName), Date)
      Else
         ue_UDTP.Value = Nothing
      End If
   End Sub
#End Region
End Class
