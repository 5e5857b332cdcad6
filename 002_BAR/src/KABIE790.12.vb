' Imports single address records (GLADRES) and unit records (GLME), one per call, each passed as
' the string _x from which GetItemID reads named values. Each importer can first delete the stored
' row with the same key when CB_DEL is checked. It then builds a new DataRow in the form's shared
' table and writes it through that table's data adapter. Results go into the shared counters
' GLADRES_OK/GLADRES_NO and GLME_OK/GLME_NO. Each record the adapter rejects adds a line to
' dtPROTO, so a caller can read totals and the protocol after a series of calls.
Imports GL.UFModule
Imports GL.GLModule

Partial Friend Class KABIE790
	Inherits CYLARIA.ENTW.iBS.iBSForm
	
	
	''' <summary>
	''' Imports one address record. It returns with no change, no counter update and no protocol
	''' line when the identifier can't be read or converted.
	''' </summary>
	Private Sub L_IMPORT_GLADRES(ByVal _x As String)
		
		
		Dim CID As Integer = 0
		
		Try
			' A conversion error here exits quietly, unlike later steps, whose errors are reported
			' through GL.Fehlermeldung.
			CID = iBSInt(GetItemID(_x, "IBS_GLADRES:IDENT"))
		Catch ex As Exception
			Exit Sub
		End Try
		
		' An IDENT of 0 counts as no record, so nothing is deleted or inserted.
		If CID = 0 Then Exit Sub
		
		Try
			
			' Deleting first lets the insert below replace a stored address with the same IDENT. A
			' failed delete, for example because cnnPGMDBIBS is not open, is ignored and the
			' insert still runs.
			If CB_DEL.Checked Then
				Using COMMAND_DEL As New System.Data.Odbc.OdbcCommand
					Try
						COMMAND_DEL.Connection = Me.cnnPGMDBIBS
						COMMAND_DEL.Parameters.Clear()
						
						COMMAND_DEL.CommandText = "DELETE FROM GLADRES WHERE IDENT = ?"
						' ODBC binds the ? placeholder by position, so the order of Parameters.Add
						' calls matters, not the names.
						COMMAND_DEL.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = CID
						
						COMMAND_DEL.CommandType = CommandType.Text
						COMMAND_DEL.ExecuteNonQuery()
					Catch ex As Exception
					End Try
				End Using
			End If
			
			
			Dim NEW_ROW As DataRow
			
			' NewRow only creates a detached row with the table's columns; the row joins dtGLADRES
			' at Rows.Add below.
			NEW_ROW = dtGLADRES.NewRow
			
			NEW_ROW.Item("IDENT") = CID
			NEW_ROW.Item("ANREDE") = iBSStr(GetItemID(_x, "ANREDE")).Trim
			NEW_ROW.Item("ANREDE2") = iBSStr(GetItemID(_x, "ANREDE2")).Trim
			NEW_ROW.Item("ANZ_ETIK") = iBSDec(GetItemID(_x, "ANZ_ETIK"))
			NEW_ROW.Item("BENUTZER") = iBSStr(GetItemID(_x, "BENUTZER")).Trim
			NEW_ROW.Item("BRANCHE") = iBSStr(GetItemID(_x, "BRANCHE")).Trim
			NEW_ROW.Item("BRIEFANREDE") = iBSStr(GetItemID(_x, "BRIEFANREDE")).Trim
			Try
				' A date whose first ten characters are 01.01.0001 is skipped, leaving the column
				' as NewRow set it. A value shorter than ten characters, such as "1.1.2020", makes
				' Substring throw; the outer empty Catch then also leaves the column unset.
				If GetItemID(_x, "DAT_AEND").Substring(0, 10) = "01.01.0001" Then
				Else
					Try
						NEW_ROW.Item("DAT_AEND") = iBSDate(GetItemID(_x, "DAT_AEND"))
					Catch ex As Exception
						' An unparsable date becomes NULL instead of aborting the whole record.
						NEW_ROW.Item("DAT_AEND") = DBNull.Value
					End Try
				End If
			Catch ex As Exception
			End Try
			Try
				If GetItemID(_x, "DAT_ANL").Substring(0, 10) = "01.01.0001" Then
				Else
					Try
						NEW_ROW.Item("DAT_ANL") = iBSDate(GetItemID(_x, "DAT_ANL"))
					Catch ex As Exception
						NEW_ROW.Item("DAT_ANL") = DBNull.Value
					End Try
				End If
			Catch ex As Exception
			End Try
			NEW_ROW.Item("DFU") = iBSStr(GetItemID(_x, "DFU")).Trim
			NEW_ROW.Item("E_MAIL1") = iBSStr(GetItemID(_x, "E_MAIL1")).Trim
			NEW_ROW.Item("E_MAIL2") = iBSStr(GetItemID(_x, "E_MAIL2")).Trim
			NEW_ROW.Item("FAX") = iBSStr(GetItemID(_x, "FAX")).Trim
			NEW_ROW.Item("FIRMA") = iBSDec(GetItemID(_x, "FIRMA"))
			NEW_ROW.Item("FIRMA_ANL") = iBSDec(GetItemID(_x, "FIRMA_ANL"))
			NEW_ROW.Item("FW_CODE") = iBSDec(GetItemID(_x, "FW_CODE"))
			Try
				If GetItemID(_x, "GEB_DAT").Substring(0, 10) = "01.01.0001" Then
				Else
					Try
						NEW_ROW.Item("GEB_DAT") = iBSDate(GetItemID(_x, "GEB_DAT"))
					Catch ex As Exception
						NEW_ROW.Item("GEB_DAT") = DBNull.Value
					End Try
				End If
			Catch ex As Exception
			End Try
			NEW_ROW.Item("GRP") = iBSStr(GetItemID(_x, "GRP")).Trim
			NEW_ROW.Item("HANDY1") = iBSStr(GetItemID(_x, "HANDY1")).Trim
			NEW_ROW.Item("HANDY2") = iBSStr(GetItemID(_x, "HANDY2")).Trim
			NEW_ROW.Item("INTERN_EMAIL") = iBSStr(GetItemID(_x, "INTERN_EMAIL")).Trim
			NEW_ROW.Item("INTERNET") = iBSStr(GetItemID(_x, "INTERNET")).Trim
			NEW_ROW.Item("KONTO_DEB") = iBSDec(GetItemID(_x, "KONTO_DEB"))
			NEW_ROW.Item("KONTO_KRED") = iBSDec(GetItemID(_x, "KONTO_KRED"))
			NEW_ROW.Item("KZ_ETIK") = iBSStr(GetItemID(_x, "KZ_ETIK")).Trim
			NEW_ROW.Item("KZ_FILIAL") = iBSStr(GetItemID(_x, "KZ_FILIAL")).Trim
			NEW_ROW.Item("KZ_INTERN") = iBSStr(GetItemID(_x, "KZ_INTERN")).Trim
			NEW_ROW.Item("KZ_LAND") = iBSDec(GetItemID(_x, "KZ_LAND"))
			NEW_ROW.Item("KZ_LOESCH") = iBSStr(GetItemID(_x, "KZ_LOESCH")).Trim
			NEW_ROW.Item("KZ_ZENTRAL") = iBSStr(GetItemID(_x, "KZ_ZENTRAL")).Trim
			NEW_ROW.Item("LKZ") = iBSStr(GetItemID(_x, "LKZ")).Trim
			NEW_ROW.Item("LOCK_ID") = iBSDec(GetItemID(_x, "LOCK_ID"))
			NEW_ROW.Item("MC") = iBSStr(GetItemID(_x, "MC")).Trim
			NEW_ROW.Item("NAME_KURZ") = iBSStr(GetItemID(_x, "NAME_KURZ")).Trim
			NEW_ROW.Item("NAME1") = iBSStr(GetItemID(_x, "NAME1")).Trim
			NEW_ROW.Item("NAME2") = iBSStr(GetItemID(_x, "NAME2")).Trim
			NEW_ROW.Item("ORT") = iBSStr(GetItemID(_x, "ORT")).Trim
			NEW_ROW.Item("ORT_PF") = iBSStr(GetItemID(_x, "ORT_PF")).Trim
			NEW_ROW.Item("PF") = iBSStr(GetItemID(_x, "PF")).Trim
			NEW_ROW.Item("PFADNAME") = iBSStr(GetItemID(_x, "PFADNAME")).Trim
			NEW_ROW.Item("PLZ_PF") = iBSStr(GetItemID(_x, "PLZ_PF")).Trim
			NEW_ROW.Item("PLZ_STR") = iBSStr(GetItemID(_x, "PLZ_STR")).Trim
			NEW_ROW.Item("RECHNER") = iBSStr(GetItemID(_x, "RECHNER")).Trim
			NEW_ROW.Item("SPR") = iBSStr(GetItemID(_x, "SPR")).Trim
			NEW_ROW.Item("STATUS") = iBSStr(GetItemID(_x, "STATUS")).Trim
			NEW_ROW.Item("STR") = iBSStr(GetItemID(_x, "STR")).Trim
			NEW_ROW.Item("SUCH1") = iBSStr(GetItemID(_x, "SUCH1")).Trim
			NEW_ROW.Item("SUCH2") = iBSStr(GetItemID(_x, "SUCH2")).Trim
			NEW_ROW.Item("TAETIG") = iBSStr(GetItemID(_x, "TAETIG")).Trim
			NEW_ROW.Item("TEL") = iBSStr(GetItemID(_x, "TEL")).Trim
			NEW_ROW.Item("TEL_PRIV") = iBSStr(GetItemID(_x, "TEL_PRIV")).Trim
			NEW_ROW.Item("TEL2") = iBSStr(GetItemID(_x, "TEL2")).Trim
			NEW_ROW.Item("USER_AEND") = iBSStr(GetItemID(_x, "USER_AEND")).Trim
			NEW_ROW.Item("USER_ANL") = iBSStr(GetItemID(_x, "USER_ANL")).Trim
			NEW_ROW.Item("UST_ID") = iBSStr(GetItemID(_x, "UST_ID")).Trim
			NEW_ROW.Item("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
			NEW_ROW.Item("VERFAHREN") = iBSStr(GetItemID(_x, "VERFAHREN")).Trim
			NEW_ROW.Item("VERFAHREN_ANL") = iBSStr(GetItemID(_x, "VERFAHREN_ANL")).Trim
			NEW_ROW.Item("VNAME") = iBSStr(GetItemID(_x, "VNAME")).Trim
			dtGLADRES.Rows.Add(NEW_ROW)
			
			Try
				' Update sends every pending change in dtGLADRES, not just this row. After success
				' the row stays in the table as unchanged.
				Me.daGLADRES.Update(dtGLADRES)
				GLADRES_OK += 1
			Catch ex As Exception
				' Removing the rejected row keeps the next call's Update from sending it again.
				' The protocol line names the IDENT, and the failure is counted in GLADRES_NO.
				dtGLADRES.Rows.Remove(NEW_ROW)
				drPROTO = dtPROTO.NewRow
				drPROTO.Item("TEXT") = "Die Adresse mit der Identnummer '" & CID & "' wurde nicht überschrieben!"
				dtPROTO.Rows.Add(drPROTO)
				GLADRES_NO += 1
			End Try
			
		Catch ex As Exception
			' Errors while reading values or adding the row end up here. They are reported with
			' the current stack trace, and the record is counted as neither OK nor NO.
			Dim objFehler As GL.Fehlermeldung
			Dim strMethod As String = ""
			objFehler = New GL.Fehlermeldung(New StackTrace, ex, False, strMethod)
			Exit Sub
		Finally
		End Try
	End Sub
	
	''' <summary>
	''' Imports one unit record keyed by FIRMA and ME. There is no zero check here, and a failed key
	''' conversion goes to the outer handler instead of exiting quietly.
	''' </summary>
	Private Sub L_IMPORT_GLME(ByVal _x As String)
		
		Try
			
			Dim mvarFIRMA As Integer = iBSInt(GetItemID(_x, "IBS_GLME:FIRMA"))
			Dim mvarME As String = iBSStr(GetItemID(_x, "ME")).Trim
			
			If CB_DEL.Checked Then
				Using COMMAND_DEL As New System.Data.Odbc.OdbcCommand
					Try
						COMMAND_DEL.Connection = Me.cnnPGMDBIBS
						COMMAND_DEL.Parameters.Clear()
						
						' Both key columns are matched, so only the unit with this ME under this
						' FIRMA is removed before the insert.
						COMMAND_DEL.CommandText = "DELETE FROM GLME WHERE FIRMA = ? AND ME = ?"
						COMMAND_DEL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = mvarFIRMA
						COMMAND_DEL.Parameters.Add("ME", Odbc.OdbcType.Char).Value = mvarME
						
						COMMAND_DEL.CommandType = CommandType.Text
						COMMAND_DEL.ExecuteNonQuery()
					Catch ex As Exception
					End Try
				End Using
			End If
			
			
			Dim NEW_ROW As DataRow
			
			NEW_ROW = dtGLME.NewRow
			
			NEW_ROW.Item("FIRMA") = mvarFIRMA
			NEW_ROW.Item("ME") = mvarME
			NEW_ROW.Item("ART") = iBSStr(GetItemID(_x, "ART")).Trim
			Try
				' The date handling follows the same rule as in the address import: 01.01.0001 or
				' a too-short value leaves the column unset, and a parse failure stores NULL.
				If GetItemID(_x, "DAT_AEND").Substring(0, 10) = "01.01.0001" Then
				Else
					Try
						NEW_ROW.Item("DAT_AEND") = iBSDate(GetItemID(_x, "DAT_AEND"))
					Catch ex As Exception
						NEW_ROW.Item("DAT_AEND") = DBNull.Value
					End Try
				End If
			Catch ex As Exception
			End Try
			Try
				If GetItemID(_x, "DAT_ANL").Substring(0, 10) = "01.01.0001" Then
				Else
					Try
						NEW_ROW.Item("DAT_ANL") = iBSDate(GetItemID(_x, "DAT_ANL"))
					Catch ex As Exception
						NEW_ROW.Item("DAT_ANL") = DBNull.Value
					End Try
				End If
			Catch ex As Exception
			End Try
			
			NEW_ROW.Item("GRUND_ME") = iBSStr(GetItemID(_x, "GRUND_ME")).Trim
			NEW_ROW.Item("KALK_AE") = iBSDec(GetItemID(_x, "KALK_AE"))
			NEW_ROW.Item("KALK_ME") = iBSStr(GetItemID(_x, "KALK_ME")).Trim
			NEW_ROW.Item("KALK_NK") = iBSDec(GetItemID(_x, "KALK_NK"))
			NEW_ROW.Item("KATEGORIE") = iBSStr(GetItemID(_x, "KATEGORIE")).Trim
			NEW_ROW.Item("KZ_ME") = iBSDec(GetItemID(_x, "KZ_ME"))
			NEW_ROW.Item("TEXT") = iBSStr(GetItemID(_x, "TEXT")).Trim
			NEW_ROW.Item("USER_AEND") = iBSStr(GetItemID(_x, "USER_AEND")).Trim
			NEW_ROW.Item("USER_ANL") = iBSStr(GetItemID(_x, "USER_ANL")).Trim
			NEW_ROW.Item("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
			dtGLME.Rows.Add(NEW_ROW)
			
			Try
				' As with addresses, Update sends all pending changes in dtGLME.
				Me.daGLME.Update(dtGLME)
				GLME_OK += 1
			Catch ex As Exception
				' Removing the rejected row keeps the next Update from resending it. The protocol
				' text names only ME, so the same unit under different FIRMA values produces
				' identical lines.
				dtGLME.Rows.Remove(NEW_ROW)
				drPROTO = dtPROTO.NewRow
				drPROTO.Item("TEXT") = "Die Mengeneinheit mit der Kennung '" & mvarME & "' wurde nicht überschrieben!"
				dtPROTO.Rows.Add(drPROTO)
				GLME_NO += 1
			End Try
			
		Catch ex As Exception
			' Errors before or during Rows.Add are reported here, and the unit is counted in
			' neither GLME_OK nor GLME_NO.
			Dim objFehler As GL.Fehlermeldung
			Dim strMethod As String = ""
			objFehler = New GL.Fehlermeldung(New StackTrace, ex, False, strMethod)
			Exit Sub
		Finally
		End Try
	End Sub
End Class
