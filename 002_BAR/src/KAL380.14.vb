' Two routines save state through ODBC. L_SETZE_RN writes a number into the KASBKR row for the
' current FIRMA, a given year and BKR, and blanks that row's BENUTZER. L_SETZE_VG reads this
' form's KAVOR row for the current user, adds the window position and option settings to its DRVOR
' string through PutItemID, and stores it. Both work on form-level adapters and tables. Their
' Catch blocks hand exceptions to Fehlermeldung and do not rethrow them.
Imports System.Globalization 'Umformatierung von Datum & Uhrzeit
Imports System.Data.Odbc
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Aloaha
Imports System.Net.Mail
Imports Infragistics.Win


Imports combit.ListLabel27
Imports iTextSharp.text.pdf
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports Ionic.Zip
Imports System.Net.Mime.MediaTypeNames


Partial Public Class KAL380
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' The ByRef parameters are only read, never assigned. If no KASBKR row matches, nothing is
  ''' written. This method sets only the adapter's SelectCommand; Update uses whatever other
  ''' commands daKASBKR already holds.
  ''' </summary>
  Public Sub L_SETZE_RN(ByRef _rnr As Integer, ByRef _jahr As Integer, ByRef _bkr_ As Integer)
    Dim cmdKASBKR As New OdbcCommand

    Try

      cmdKASBKR.Connection = cnnPGMKAIBS
      cmdKASBKR.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
      cmdKASBKR.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
      cmdKASBKR.Parameters.Add("JAHR", OdbcType.Int).Value = _jahr
      cmdKASBKR.Parameters.Add("BKR", OdbcType.Int).Value = _bkr_
      cmdKASBKR.CommandType = CommandType.Text

      daKASBKR.SelectCommand = cmdKASBKR
      ' A fresh table on each call means rows left over from an earlier call are never written
      ' back by the Update below.
      dtKASBKR = New DataTable
      daKASBKR.Fill(dtKASBKR)

      If dtKASBKR.Rows.Count > 0 Then

        ' Only the first matching row is changed; any further rows returned by the query stay
        ' untouched.
        dtKASBKR.Rows(0)("RNR") = _rnr
        dtKASBKR.Rows(0)("BENUTZER") = ""

        ' The inner Try reports a failed save on its own, without going through the outer handler.
        Try
          daKASBKR.Update(dtKASBKR)
        Catch exp As Exception
          Dim fm As New Fehlermeldung(New StackTrace, exp, False)

        End Try
      End If

    Catch exp As Exception
      Dim fm As New Fehlermeldung(New StackTrace, exp, False)
    Finally
      ' The command is disposed even though daKASBKR still holds it as its SelectCommand.
      If Not cmdKASBKR Is Nothing Then cmdKASBKR.Dispose()
    End Try
  End Sub

  Private Sub L_SETZE_VG()
    Dim cmdKAVOR As OdbcCommand
    cmdKAVOR = New OdbcCommand
    cmdKAVOR.Parameters.Clear()

    Try
      Dim DRVOR As String = ""
      Dim row As DataRow

      cmdKAVOR.Connection = cnnPGMKAIBS
      cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
      cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
      cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
      cmdKAVOR.CommandType = CommandType.Text

      daKAVOR.SelectCommand = cmdKAVOR
      ' Clear keeps the table's columns but drops old rows, so Rows(0) below is the row just read.
      dtKAVOR.Clear()
      daKAVOR.Fill(dtKAVOR)

      Try

        Dim cmb As OdbcCommandBuilder

        ' The builder derives insert, update and delete statements from the select; passing True
        ' names parameters after columns. If this fails, the method leaves before anything is
        ' changed.
        cmb = New OdbcCommandBuilder(daKAVOR)

        daKAVOR.InsertCommand = cmb.GetInsertCommand(True)
        daKAVOR.UpdateCommand = cmb.GetUpdateCommand(True)
        daKAVOR.DeleteCommand = cmb.GetDeleteCommand(True)

      Catch exp As Exception
        Dim fm As New Fehlermeldung(New StackTrace, exp, False)
        Exit Sub
      End Try


      ' The code expects at least one KAVOR row for this form and user. With none, Rows(0) throws,
      ' the outer Catch reports it and nothing is saved.
      DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

      row = dtKAVOR.Rows(0)

      ' Each call passes DRVOR with a key and a value. The string as it stands after all these
      ' calls is what is stored at the end.
      Call PutItemID(DRVOR, "X_POS", Me.Location.X)
      Call PutItemID(DRVOR, "Y_POS", Me.Location.Y)

      Call PutItemID(DRVOR, "Vorlage", Me.DD_DV.Value)
      Call PutItemID(DRVOR, "UZEI", Me.H_UZEI.Value)
      Call PutItemID(DRVOR, "ERTE", Me.TEXT_NEU.Value)

      Call PutItemID(DRVOR, "ANZAHL", Me.SB_VT.Value)
      Call PutItemID(DRVOR, "DD_DRU", Me.DD_DRU.Text)

      ' Checked states are stored as "T" or "F" under a fixed key.
      If Me.tsm_CENTER.Checked = True Then Call PutItemID(DRVOR, "ZENTRIERT", "T") Else Call PutItemID(DRVOR, "ZENTRIERT", "F")

      ' AUSWAHL DRUCKOPTIONEN
      If Me.tsm_SCHRIST.Checked = True Then Call PutItemID(DRVOR, "tsm_SCHRIST", "T") Else Call PutItemID(DRVOR, "tsm_SCHRIST", "F")
      If Me.tsm_DRUNA.Checked = True Then Call PutItemID(DRVOR, "tsm_DRUNA", "T") Else Call PutItemID(DRVOR, "tsm_DRUNA", "F")
      If Me.tsm_RESUM.Checked = True Then Call PutItemID(DRVOR, "tsm_RESUM", "T") Else Call PutItemID(DRVOR, "tsm_RESUM", "F")
      If Me.tsm_AZNETTO.Checked = True Then Call PutItemID(DRVOR, "tsm_AZNETTO", "T") Else Call PutItemID(DRVOR, "tsm_AZNETTO", "F")

      ' AUFTRAG
      If Me.tsm_AUF.Checked = True Then Call PutItemID(DRVOR, "tsm_AUF", "T") Else Call PutItemID(DRVOR, "tsm_AUF", "F")
      Call PutItemID(DRVOR, "AUF_LO", Me.tstb_AUF_LO.Text)
      Call PutItemID(DRVOR, "AUF_MA", Me.tstb_AUF_MA.Text)
      Call PutItemID(DRVOR, "AUF_TX", Me.tstb_AUF_TX.Text)

      If Me.tsm_TON.Checked = True Then
        Call PutItemID(DRVOR, "tsm_TON", "T")
      Else
        Call PutItemID(DRVOR, "tsm_TON", "F")
      End If
      If Me.tsm_TT.Checked = True Then
        Call PutItemID(DRVOR, "tsm_TT", "T")
      Else
        Call PutItemID(DRVOR, "tsm_TT", "F")
      End If

      If Me.tsm_ZB.Checked = True Then Call PutItemID(DRVOR, "tsm_ZB", "T") Else Call PutItemID(DRVOR, "tsm_ZB", "F")
      If Me.tsm_P13.Checked = True Then Call PutItemID(DRVOR, "tsm_P13", "T") Else Call PutItemID(DRVOR, "tsm_P13", "F")
      If Me.tsm_BAUS.Checked = True Then Call PutItemID(DRVOR, "tsm_BAUS", "T") Else Call PutItemID(DRVOR, "tsm_BAUS", "F")


      ' If both date items are checked, tsm_ZBA_DAT wins and "D" is stored. With neither checked,
      ' "O" is stored.
      If Me.tsm_ZBA_DAT.Checked = True Then
        Call PutItemID(DRVOR, "tsm_ZBA", "D")
      ElseIf Me.tsm_ZBA_DATU.Checked = True Then
        Call PutItemID(DRVOR, "tsm_ZBA", "U")
      Else
        Call PutItemID(DRVOR, "tsm_ZBA", "O")
      End If
      If Me.tsm_ZBA_NAME.Checked = True Then Call PutItemID(DRVOR, "tsm_ZBA_NAME", "T") Else Call PutItemID(DRVOR, "tsm_ZBA_NAME", "F")


      If Me.CB_WARTEN.Checked = True Then Call PutItemID(DRVOR, "CB_WARTEN", "T") Else Call PutItemID(DRVOR, "CB_WARTEN", "F")

      ' The first checked of PDF, VOR, DRD and DRW decides: P, V, D or W. If none is checked, no
      ' AUSGABE call is made.
      If Me.CB_PDF.Checked = True Then
        Call PutItemID(DRVOR, "AUSGABE", "P")
      ElseIf Me.CB_VOR.Checked = True Then
        Call PutItemID(DRVOR, "AUSGABE", "V")
      ElseIf Me.CB_DRD.Checked = True Then
        Call PutItemID(DRVOR, "AUSGABE", "D")
      ElseIf Me.CB_DRW.Checked = True Then
        Call PutItemID(DRVOR, "AUSGABE", "W")
      End If

      If Me.CB_PDF_1.Checked = True Then Call PutItemID(DRVOR, "CB_PDF_1", "T") Else Call PutItemID(DRVOR, "CB_PDF_1", "F")

      If Me.CB_DMS.Checked = True Then Call PutItemID(DRVOR, "CB_DMS", "T") Else Call PutItemID(DRVOR, "CB_DMS", "F")
      ' The value from tsm_ORG is stored under the key CB_ORG, not under the control's own name.
      If Me.tsm_ORG.Checked = True Then Call PutItemID(DRVOR, "CB_ORG", "T") Else Call PutItemID(DRVOR, "CB_ORG", "F")
      If Me.CB_BTL.Checked = True Then Call PutItemID(DRVOR, "CB_BTL", "T") Else Call PutItemID(DRVOR, "CB_BTL", "F")
      If Me.tsm_RNRVON.Checked = True Then Call PutItemID(DRVOR, "tsm_RNRVON", "T") Else Call PutItemID(DRVOR, "tsm_RNRVON", "F")

      If Me.CB_BA.Checked = True Then Call PutItemID(DRVOR, "BA", "T") Else Call PutItemID(DRVOR, "BA", "F")

      Call PutItemID(DRVOR, "Bauakte", iBSStr(Me.B_BA.Text).Trim)
      Call PutItemID(DRVOR, "PfadnameMail", Me.PfadnameMail)
      Call PutItemID(DRVOR, "PfadnameAnhang", Me.PfadnameAnhang)

      ' Offers (H_TYP "A") keep their subject under BETREFF_Angebot. Every other type uses
      ' BETREFF, so the two do not overwrite each other.
      If iBSStr(Me.H_TYP.Value).Trim = "A" Then
        Call PutItemID(DRVOR, "BETREFF_Angebot", Me.BT_OUTLOOK.Text)
      Else
        Call PutItemID(DRVOR, "BETREFF", Me.BT_OUTLOOK.Text)
      End If


      If Me.CB_EMAIL.Checked = True Then Call PutItemID(DRVOR, "CB_EMAIL", "T") Else Call PutItemID(DRVOR, "CB_EMAIL", "F")
      If Me.CB_ZUG.Checked = True Then Call PutItemID(DRVOR, "CB_ZUG", "T") Else Call PutItemID(DRVOR, "CB_ZUG", "F")
      If Me.CB_XRECHNUNG.Checked = True Then Call PutItemID(DRVOR, "CB_XRECHNUNG", "T") Else Call PutItemID(DRVOR, "CB_XRECHNUNG", "F")

      'BANKVERBINDUNG DRUCKEN
      Call PutItemID(DRVOR, "DD_BANK", Me.DD_BANK.Text)
      If Me.tsm_OUTLOOK.Checked = True Then Call PutItemID(DRVOR, "tsm_OUTLOOK", "T") Else Call PutItemID(DRVOR, "tsm_OUTLOOK", "F")

      If Me.tsm_Proto.Checked = True Then Call PutItemID(DRVOR, "tsm_Proto", "T") Else Call PutItemID(DRVOR, "tsm_Proto", "F")

      ' PROGRAMM and BENUTZER get the same values used in the filter, so the row keeps its key.
      row("DRVOR") = DRVOR
      row("PROGRAMM") = Me.Name
      row("BENUTZER") = AppVar.BENUTZER

      ' The row was only modified, so the builder's update command writes it.
      daKAVOR.Update(dtKAVOR)

    Catch exp As Exception
      Dim fm As New Fehlermeldung(New StackTrace, exp, False)
    Finally
      ' Disposal runs on every path, including the early Exit Sub.
      If Not cmdKAVOR Is Nothing Then
        cmdKAVOR.Dispose()
      End If
    End Try
  End Sub

End Class
