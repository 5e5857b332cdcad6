' Loads one tax-key record from the GLSL_UST table into the form's editors, checks the edited
' values before they are saved, asks for a level-1 password and looks up account names.
' LeseGLSL_UST fills dtGLSL_UST through daGLSL_UST on the shared connection cnnPGM. It binds
' drGLSL_UST to the single matching row, or resets the form to defaults for a new key. It then
' refreshes the description fields through SACH_KTO_BEZ and BELA_BEZ. KeineEvents is True while
' the controls are written and is set back to False on every exit. Pruefungen ends with a Yes/No
' confirmation, and LikeWert turns user wildcards into SQL LIKE patterns.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS

Partial Public Class FISTEUERSCHLUESSEL
  Inherits iBSForm

#Region "Private Methods"

  ''' <summary>
  ''' Returns True after the form is filled, or reset when no single row matches, and False only
  ''' when an exception is raised and handed to Fehlermeldung. The row is keyed by
  ''' FIGRP_SL_UST_FIRMA, FIGRP_SL_UST and the given key number.
  ''' </summary>
  Private Function LeseGLSL_UST(ue_SL_UST As Integer) As Boolean

    Dim cmd As Odbc.OdbcCommand = Nothing

    Try

      ' Clearing first leaves only this query's rows in the table, so the Rows.Count test below
      ' reflects just this lookup.
      dtGLSL_UST.Rows.Clear()

      'c-Export
      unePROZ_AB.ReadOnly = False
      ' Both editors are made writable before loading and are locked again only in the found
      ' branch, so for a new key they stay editable.
      uneSATZ.ReadOnly = False

      ' Both are emptied here and set to the loaded values at the end of the found branch, so for
      ' a new key they stay empty.
      uosNUM6.iBSMerkmal01 = ""
      uosNUM3.iBSMerkmal01 = ""

      cmd = New Odbc.OdbcCommand
      cmd.Connection = cnnPGM

      cmd.CommandText = "SELECT * FROM GLSL_UST " + _
                        "WHERE FIRMA = ? " + _
                        "  AND GRP = ? " + _
                        "  AND SL_UST = ?"

      cmd.CommandType = CommandType.Text
      cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIGRP_SL_UST_FIRMA
      cmd.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = FIGRP_SL_UST
      cmd.Parameters.Add("SL_UST", Odbc.OdbcType.Int).Value = ue_SL_UST

      daGLSL_UST.SelectCommand = cmd
      daGLSL_UST.Fill(dtGLSL_UST)

      KeineEvents = True

      ' Only exactly one row counts as found; zero or several rows leave drGLSL_UST Nothing, and
      ' the form is reset as for a new key.
      If dtGLSL_UST.Rows.Count = 1 Then
        drGLSL_UST = dtGLSL_UST.Rows(0)
      Else
        drGLSL_UST = Nothing
      End If

      If drGLSL_UST Is Nothing = False Then

        uneSL_UST.Value = iBSInt(drGLSL_UST.Item("SL_UST"))

        uteBEZ.Text = iBSStr(drGLSL_UST.Item("BEZ")).TrimEnd()

        ' The Long helper is used for the account columns (KTO_*, NUM4) and the Integer helper for
        ' the other numeric columns.
        DB2UNELong(drGLSL_UST, "KTO_STEUER", uneKTO_STEUER)
        DB2UNEInteger(drGLSL_UST, "BELA_STEUER", uneBELA_STEUER)
        DB2UNEInteger(drGLSL_UST, "NUM1", uneNUM1)
        DB2UNELong(drGLSL_UST, "KTO_ANZ", uneKTO_ANZ)
        DB2UNEInteger(drGLSL_UST, "BELA_ANZ", uneBELA_ANZ)
        DB2UNELong(drGLSL_UST, "KTO_ANF", uneKTO_ANF)
        DB2UNEInteger(drGLSL_UST, "BELA_ANF", uneBELA_ANF)
        DB2UNELong(drGLSL_UST, "KTO_WERW_EUST", uneKTO_WERW_EUST)
        DB2UNEInteger(drGLSL_UST, "BELA_WERW_EUST", uneBELA_WERW_EUST)
        DB2UNELong(drGLSL_UST, "NUM4", uneNUM4)
        DB2UNEInteger(drGLSL_UST, "NUM5", uneNUM5)

        DB2UNELong(drGLSL_UST, "KTO_SKONTO", uneKTO_SKONTO)
        DB2UNEInteger(drGLSL_UST, "BELA_SKONTO", uneBELA_SKONTO)
        DB2UNELong(drGLSL_UST, "KTO_AB", uneKTO_AB)
        DB2UNEInteger(drGLSL_UST, "BELA_AB", uneBELA_AB)

        DB2UNEDouble(drGLSL_UST, "PROZ_AB", unePROZ_AB)
        DB2UNEDouble(drGLSL_UST, "SATZ", uneSATZ)

        ucboART.Value = iBSInt(drGLSL_UST.Item("ART"))
        ucboRNG.Value = iBSInt(drGLSL_UST.Item("RNG"))

        uosNUM2.Value = iBSInt(drGLSL_UST.Item("NUM2"))
        uosKZ_SPERRE.Value = iBSStr(drGLSL_UST.Item("KZ_SPERRE")).TrimEnd()

        uosNUM6.Value = iBSInt(drGLSL_UST.Item("NUM6"))
        uosNUM3.Value = iBSInt(drGLSL_UST.Item("NUM3"))

        DB2UNEInteger(drGLSL_UST, "KZ_VOR_BG", uneKZ_VOR_BG)
        DB2UNEInteger(drGLSL_UST, "KZ_VOR_BG_PAR17", uneKZ_VOR_BG_PAR17)
        DB2UNEInteger(drGLSL_UST, "KZ_VOR_MWST", uneKZ_VOR_MWST)
        DB2UNEInteger(drGLSL_UST, "KZ_VOR_VST", uneKZ_VOR_VST)
        DB2UNEInteger(drGLSL_UST, "KZ_VOR_VST_PAR17", uneKZ_VOR_VST_PAR17)

        ' KZ_VOR_ST and KZ_ERKL_ST are compared with the integer 1, while KZ_VOR_NUR_GRUNDLAGE and
        ' FUER_KASSENBUCH are compared with the text "J"; any other value clears the checkbox.
        If iBSInt(drGLSL_UST.Item("KZ_VOR_ST")) = 1 Then
          uchkKZ_VOR_ST.Checked = True
        Else
          uchkKZ_VOR_ST.Checked = False
        End If

        If iBSStr(drGLSL_UST.Item("KZ_VOR_NUR_GRUNDLAGE")) = "J" Then
          uchkKZ_VOR_NUR_GRUNDLAGE.Checked = True
        Else
          uchkKZ_VOR_NUR_GRUNDLAGE.Checked = False
        End If

        DB2UNEInteger(drGLSL_UST, "KZ_ERKL_BG", uneKZ_ERKL_BG)
        DB2UNEInteger(drGLSL_UST, "KZ_ERKL_MWST", uneKZ_ERKL_MWST)
        DB2UNEInteger(drGLSL_UST, "KZ_ERKL_VST", uneKZ_ERKL_VST)

        If iBSInt(drGLSL_UST.Item("KZ_ERKL_ST")) = 1 Then
          uchkKZ_ERKL_ST.Checked = True
        Else
          uchkKZ_ERKL_ST.Checked = False
        End If

        ucboZM_UMSATZART.Value = iBSStr(drGLSL_UST.Item("ZM_UMSATZART"))

        If iBSStr(drGLSL_UST.Item("FUER_KASSENBUCH")) = "J" Then
          uchkFUER_KASSENBUCH.Checked = True
        Else
          uchkFUER_KASSENBUCH.Checked = False
        End If

        'c-Export
        unePROZ_AB.ReadOnly = True
        uneSATZ.ReadOnly = True

        'JC-VRG-1284
        uosNUM6.iBSMerkmal01 = iBSStr(uosNUM6.Value)
        'JC-VRG-1292
        uosNUM3.iBSMerkmal01 = iBSStr(uosNUM3.Value)
      Else

        ' New-key defaults: editors are emptied, ART and RNG are 1, NUM2, NUM6 and NUM3 are 0,
        ' KZ_SPERRE is "N", KZ_ERKL_ST is checked and the other checkboxes are cleared.
        uneSL_UST.Value = Nothing
        uteBEZ.Value = Nothing
        uneKTO_STEUER.Value = Nothing
        uneBELA_STEUER.Value = Nothing
        uneNUM1.Value = Nothing
        uneKTO_ANZ.Value = Nothing
        uneBELA_ANZ.Value = Nothing
        uneKTO_ANF.Value = Nothing
        uneBELA_ANF.Value = Nothing
        uneKTO_WERW_EUST.Value = Nothing
        uneBELA_WERW_EUST.Value = Nothing
        uneNUM4.Value = Nothing
        uneNUM5.Value = Nothing

        uneKTO_SKONTO.Value = Nothing
        uneBELA_SKONTO.Value = Nothing
        uneKTO_AB.Value = Nothing
        uneBELA_AB.Value = Nothing

        unePROZ_AB.Value = Nothing
        uneSATZ.Value = Nothing

        'GL-160 Default hier auf 1  statt -1
        ucboART.Value = 1
        ucboRNG.Value = 1

        uosNUM2.Value = 0
        uosKZ_SPERRE.Value = "N"

        uosNUM6.Value = 0
        uosNUM3.Value = 0

        uneKZ_VOR_BG.Value = Nothing
        uneKZ_VOR_BG_PAR17.Value = Nothing
        uneKZ_VOR_MWST.Value = Nothing
        uneKZ_VOR_VST.Value = Nothing
        uneKZ_VOR_VST_PAR17.Value = Nothing
        uchkKZ_VOR_ST.Checked = False
        uchkKZ_VOR_NUR_GRUNDLAGE.Checked = False


        uneKZ_ERKL_BG.Value = Nothing
        uneKZ_ERKL_MWST.Value = Nothing
        uneKZ_ERKL_VST.Value = Nothing
        uchkKZ_ERKL_ST.Checked = True

        ucboZM_UMSATZART.Value = Nothing

        uchkFUER_KASSENBUCH.Checked = False

      End If

      ' Runs after both branches, so after a reset the descriptions are built from the emptied
      ' editors. SACH_KTO_BEZ then returns "" without a query, because the account is 0 or below.
      uteKTO_STEUER_BEZ.Value = SACH_KTO_BEZ(iBSLng(uneKTO_STEUER.Value))
      uteBELA_STEUER_BEZ.Value = BELA_BEZ(iBSInt(uneBELA_STEUER.Value))

      uteNUM1_BEZ.Value = BELA_BEZ(iBSInt(uneNUM1.Value))

      uteKTO_ANZ_BEZ.Value = SACH_KTO_BEZ(iBSLng(uneKTO_ANZ.Value))
      uteBELA_ANZ_BEZ.Value = BELA_BEZ(iBSInt(uneBELA_ANZ.Value))

      uteKTO_ANF_BEZ.Value = SACH_KTO_BEZ(iBSLng(uneKTO_ANF.Value))
      uteBELA_ANF_BEZ.Value = BELA_BEZ(iBSInt(uneBELA_ANF.Value))

      uteKTO_WERW_EUST_BEZ.Value = SACH_KTO_BEZ(iBSLng(uneKTO_WERW_EUST.Value))
      uteBELA_WERW_EUST_BEZ.Value = BELA_BEZ(iBSInt(uneBELA_WERW_EUST.Value))

      uteNUM4_BEZ.Value = SACH_KTO_BEZ(iBSLng(uneNUM4.Value))
      uteNUM5_BEZ.Value = BELA_BEZ(iBSInt(uneNUM5.Value))

      uteKTO_SKONTO_BEZ.Value = SACH_KTO_BEZ(iBSLng(uneKTO_SKONTO.Value))
      uteBELA_SKONTO_BEZ.Value = BELA_BEZ(iBSInt(uneBELA_SKONTO.Value))
      uteKTO_AB_BEZ.Value = SACH_KTO_BEZ(iBSLng(uneKTO_AB.Value))
      uteBELA_AB_BEZ.Value = BELA_BEZ(iBSInt(uneBELA_AB.Value))

      ' This is repeated in Finally, so an exception during loading cannot leave the flag True.
      KeineEvents = False

      Return True

    Catch ex As Exception
      Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
      Return False
    Finally
      KeineEvents = False
      ' The row filter is cleared on every exit, whether the load succeeded or failed.
      dtGLSL_UST.DefaultView.RowFilter = ""
      If cmd IsNot Nothing Then cmd.Dispose()
    End Try

  End Function

  ''' <summary>
  ''' Turns user input into a LIKE pattern: "MEI*" becomes "MEI%" and is kept as is, while "MEIER"
  ''' contains no % and becomes "%MEIER%". Input that already holds % is never wrapped.
  ''' </summary>
  Private Function LikeWert(ue_Wert As String) As String

    ue_Wert = ue_Wert.Replace("*", "%")

    If InStr(ue_Wert, "%") > 0 Then
      'nichts ändern
      Return ue_Wert
    Else
      '% rundherum
      Return "%" & ue_Wert & "%"
    End If

  End Function

  ''' <summary>
  ''' Shows the modal FibuPasswort dialog at Level1. Returns False when the dialog reports u_Abbruch
  ''' or an exception is raised, and True otherwise. The dialog is closed and disposed in Finally on
  ''' every path.
  ''' </summary>
  Private Function PW_OK() As Boolean

    Dim objPW As FibuPasswort = Nothing

    Try

      objPW = New FibuPasswort
      objPW.uteLevel.Text = "Passwort Level 1"
      objPW.u_Level = FibuPasswort.enumLevel.Level1

      objPW.ShowDialog()

      If objPW.u_Abbruch = True Then
        Return False
      Else
        Return True
      End If

    Catch ex As Exception
      Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
      Return False
    Finally
      If objPW Is Nothing = False Then
        objPW.Close()
        objPW.Dispose()
      End If
    End Try

  End Function

  ''' <summary>
  ''' The checks run in a fixed order and stop at the first failure, moving focus to that editor.
  ''' The key and the tax account must be above 0, the description must not be blank and the tax
  ''' booking type must be above 0.
  ''' </summary>
  Private Function Pruefungen() As Boolean

    Try

      If iBSLng(uneSL_UST.Value) <= 0 Then
        MessageBox.Show("Bitte einen Steuerschlüssel eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        uneSL_UST.Focus()
        Return False
      End If

      If iBSStr(uteBEZ.Text).Trim = "" Then
        MessageBox.Show("Bitte eine Bezeichnung eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        uteBEZ.Focus()
        Return False
      End If

      If iBSLng(uneKTO_STEUER.Value) <= 0 Then
        MessageBox.Show("Bitte ein Steuerkonto eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        uneKTO_STEUER.Focus()
        Return False
      End If

      If iBSInt(uneBELA_STEUER.Value) <= 0 Then
        MessageBox.Show("Bitte die Belegart für dir Steuer eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        uneBELA_STEUER.Focus()
        Return False
      End If

      Dim strMSG As String
      strMSG = "Soll der Steuerschlüssel wirklich geändert werden?"

      ' No is the default button, and any answer other than Yes returns False, so saving needs an
      ' explicit confirmation.
      If MessageBox.Show(strMSG, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                          MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
        Return False
      End If

      Return True

    Catch ex As Exception
      Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Returns the trimmed FISACH name of an account for firm iBSVariable.GLDLLVar.Firma. This firm
  ''' differs from FIGRP_SL_UST_FIRMA used when loading. Accounts of 0 or below give "" without a
  ''' query, and an exception also gives "".
  ''' </summary>
  Private Function SACH_KTO_BEZ(ue_KTO As Long) As String

    Dim cmd As Odbc.OdbcCommand = Nothing

    Try

      If ue_KTO <= 0 Then
        Return ""
      Else

        cmd = New Odbc.OdbcCommand

        cmd.Connection = cnnPGM

        cmd.CommandText = "SELECT RTRIM(BEZ)" & _
        " FROM FISACH" & _
        " WHERE FIRMA = ?" & _
        "   AND KTO = ?"

        cmd.CommandType = CommandType.Text

        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
        cmd.Parameters.Add("KTO", Odbc.OdbcType.Numeric).Value = ue_KTO

        ' ExecuteScalar needs cnnPGM to be open, and it reads only the first column of the first
        ' row.
        Return iBSStr(cmd.ExecuteScalar()).TrimEnd()

      End If

    Catch ex As Exception
      Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
      Return ""
    Finally
      If cmd IsNot Nothing Then cmd.Dispose()
    End Try

  End Function

#End Region

End Class
