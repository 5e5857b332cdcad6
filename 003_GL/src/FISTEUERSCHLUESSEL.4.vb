' Maintains tax keys stored in the GLSL_UST table, scoped either to the current company or to a
' named group. InitPGM reads the company's FIGLOBAL parameter record to choose that scope and
' publishes it to the shared GLDLLVar. It then fills the three combo boxes and builds the data
' adapter, whose generated insert, update and delete commands serve the grid's table dtHISL_UST.
' LadeHISL_UST relies on InitPGM having set the scope fields and created dtHISL_UST, and it
' refills the grid through the same adapter with a filtered select. Ebene switches controls
' between display, detail and search levels, and Init_Suchen recolours the main panel for
' searching.
#Region "Imports"
Imports System.Data
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
#End Region

Partial Public Class FISTEUERSCHLUESSEL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' iBS 3.0
    'Allgemeine Deklarationen für das Programm
    '---------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------
    ' Verwaltung der Ebenen
    '--------------------------------------------------
    Private Sub Ebene()
        Try
            ' Levels other than 1, 2 and 99 fall through and leave every control as it was.
            Select Case iBSEbene
                'Ebene 1: Anzeige
                Case 1
                    iBSVariante = iBSEnumVariante.Keine
                    ugAnzeige.Enabled = True
                    btnNeu.Enabled = True
                    tsmiMaskeNeuerSatz.Enabled = True
                    tsbNeu.Enabled = True
                    btnSpeichern.Enabled = False
                    tsmiMaskeSpeichern.Enabled = False
                    tsbSpeichern.Enabled = False
                    ' Deleting is offered only when the shared procedure code VERFAHREN is "FI";
                    ' the menu entry below copies the toolbar button's state.
                    If iBSVariable.GLDLLVar.VERFAHREN = "FI" Then
                        tsbLoeschen.Enabled = True
                    Else
                        tsbLoeschen.Enabled = False
                    End If
                    tsmiMaskeLoeschen.Enabled = tsbLoeschen.Enabled
                    uneSL_UST.ReadOnly = True
                    btnEnde.Text = "Ende"
                    btnSpeichern.Text = "OK"
                    'Ebene 2: Detail
                Case 2
                    ' A variant set to Neu before entering level 2 is kept; any other entry into
                    ' the detail level counts as a change of an existing key.
                    If iBSVariante = iBSEnumVariante.Keine Then
                        iBSVariante = iBSEnumVariante.Aendern
                    End If
                    btnNeu.Enabled = False
                    tsmiMaskeNeuerSatz.Enabled = False
                    tsbNeu.Enabled = False
                    ugAnzeige.Enabled = False
                    btnSpeichern.Enabled = True
                    tsmiMaskeSpeichern.Enabled = True
                    tsbSpeichern.Enabled = True
                    tsbLoeschen.Enabled = False
                    btnEnde.Text = "Abbruch"
                    btnSpeichern.Text = "OK"
                    ' Only a new record lets the user type the key number; when an existing record
                    ' is changed, the key stays read-only.
                    If iBSVariante = iBSEnumVariante.Neu Then
                        uneSL_UST.ReadOnly = False
                        uneSL_UST.Focus()
                    Else
                        uneSL_UST.ReadOnly = True
                    End If
                ' In search mode the save button is relabelled and becomes the trigger for the
                ' search, while the toolbar and menu save entries stay off.
                Case 99
                    iBSVariante = iBSEnumVariante.Suchen
                    btnNeu.Enabled = False
                    tsbNeu.Enabled = False
                    tsmiMaskeNeuerSatz.Enabled = False
                    tsbSpeichern.Enabled = False
                    tsmiMaskeSpeichern.Enabled = False
                    btnSpeichern.Enabled = True
                    btnSpeichern.Text = "Suchen"
                    tsbLoeschen.Enabled = False
                    tsmiMaskeLoeschen.Enabled = False
                    btnEnde.Text = "Abbruch"
                    uneSL_UST.ReadOnly = False
                    uneSL_UST.Select()
            End Select
        Catch Exp As Exception
            ' Errors are only reported through Fehlermeldung and not rethrown, so a failure can
            ' leave the controls half switched.
            Dim neuFehler As New Fehlermeldung(New StackTrace(), Exp)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------
    ' Prog.-Variable intialisieren
    '--------------------------------------------
    Private Function InitPGM() As Boolean

        ' Declared outside the Try so the Finally block can dispose whichever command was created
        ' last, even after an exception.
        Dim cmd As OdbcCommand = Nothing

        Try
            ' iBS 3.0
            ' Progr-Name, DB-Verbindung, Firma
            '---------------------------------------------------------------------
            ugAnzeige.iBSFirma = iBSVariable.GLDLLVar.Firma
            ugAnzeige.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
            ugAnzeige.iBSProgramm = Name.ToUpper
            ugAnzeige.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            '---------------------------------------------------------------------

            'iBS 3.0
            'Parameter prüfen
            '----------------------------------------------------------------
            cmd = New OdbcCommand
            cmd.Connection = cnnPGM
            ' Reads the company-wide parameter string; iBSStr turns the scalar result into a
            ' string for GetItemID.
            cmd.CommandText = "SELECT DATEN FROM FISTAMM WHERE FIRMA = ? " & _
                                                        "  AND IDENT = 'PARA' " & _
                                                        "  AND SO_NR = 'FIGLOBAL' " & _
                                                        "  AND BENUTZER = '*'"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            Dim cPARAG As String = iBSStr(cmd.ExecuteScalar)
            cmd.Dispose()
            ' The group name is taken only when both GLOBAL is "T" and SL_UST is "G"; otherwise
            ' FIGRP_SL_UST keeps the value it already had.
            If GetItemID(cPARAG, "GLOBAL") = "T" Then 'iBS Parameter
                If GetItemID(cPARAG, "SL_UST") = "G" Then 'Steuer-Schlüssel Gruppe
                    FIGRP_SL_UST = GetItemID(cPARAG, "SL_UST_GRP")
                End If
            End If
            ' Example: for company 5 with group "GLOBAL", keys are read under FIRMA 5; with any
            ' other group name they are read under FIRMA 0 and that group.
            If FIGRP_SL_UST = "GLOBAL" Then
                FIGRP_SL_UST_FIRMA = iBSVariable.GLDLLVar.Firma
            Else
                FIGRP_SL_UST_FIRMA = 0
            End If
            ' FISteuerschluesselKopieren, opened from here, copies from this company/group.
            iBSVariable.GLDLLVar.FIGRP_SL_UST = FIGRP_SL_UST
            iBSVariable.GLDLLVar.FIGRP_SL_UST_FIRMA = FIGRP_SL_UST_FIRMA
            ' Both tests are needed: when the current company is 0 and a group is named, the
            ' company test alone would match.
            If FIGRP_SL_UST_FIRMA = iBSVariable.GLDLLVar.Firma AndAlso _
                                               FIGRP_SL_UST = "GLOBAL" Then
                grpSL_UST.Text = "gültig für diese Firma"
            Else
                grpSL_UST.Text = "gültig für die Gruppe " & FIGRP_SL_UST
            End If
            '----------------------------------------------------------------

            'ucboART
            '-----------------------------------------------------------------------------------
            Dim dtART As New DataTable
            dtART.Columns.Add("ART", GetType(Integer))
            ' Selectable ART values are 1 to 6.
            For i As Integer = 1 To 6
                dtART.Rows.Add(i)
            Next
            ucboART.DataSource = dtART
            ucboART.DisplayMember = "ART"
            ucboART.ValueMember = "ART"
            '-----------------------------------------------------------------------------------

            'ucboRNG
            '---------------------------------------------------------------------------------------
            Dim dtRNG As New DataTable
            dtRNG.Columns.Add("RNG", GetType(Integer))
            ' Selectable RNG values are 0 to 3.
            For i As Integer = 0 To 3
                dtRNG.Rows.Add(i)
            Next
            ucboRNG.DataSource = dtRNG
            ucboRNG.DisplayMember = "RNG"
            ucboRNG.ValueMember = "RNG"
            '---------------------------------------------------------------------------------------

            'ucboZM_UMSATZART
            '---------------------------------------------------------------------------------------
            Dim dtZM_UMSATZART As New DataTable
            dtZM_UMSATZART.Columns.Add("ZM_UMSATZART", GetType(String))
            dtZM_UMSATZART.Columns.Add("TEXT", GetType(String))
            ' The empty first row lets the user leave the turnover type unset.
            dtZM_UMSATZART.Rows.Add("", "")
            dtZM_UMSATZART.Rows.Add("D", "Dreiecksgeschäft")
            dtZM_UMSATZART.Rows.Add("L", "Innergemeinschaftliche Lieferung")
            dtZM_UMSATZART.Rows.Add("S", "Sonstige Leistung")
            ucboZM_UMSATZART.DataSource = dtZM_UMSATZART
            ucboZM_UMSATZART.DisplayMember = "TEXT"
            ucboZM_UMSATZART.ValueMember = "ZM_UMSATZART"
            '---------------------------------------------------------------------------------------

            'Datenquelle für Grid
            '------------------------------------------------------------------------
            cmd = New OdbcCommand
            cmd.Connection = cnnPGM
            ' Filtering on FIRMA -1 lets Fill create the columns of dtGLSL_UST, and gives the
            ' command builder the table layout it needs.
            cmd.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = cmd
            Dim CommandBuilder As New OdbcCommandBuilder(daGLSL_UST)
            ' Passing True makes the generated commands name their parameters after the columns.
            daGLSL_UST.DeleteCommand = CommandBuilder.GetDeleteCommand(True)
            daGLSL_UST.InsertCommand = CommandBuilder.GetInsertCommand(True)
            daGLSL_UST.UpdateCommand = CommandBuilder.GetUpdateCommand(True)
            daGLSL_UST.Fill(dtGLSL_UST)
            ' Clone copies only the column layout, so the grid starts empty and is filled later by
            ' LadeHISL_UST.
            dtHISL_UST = dtGLSL_UST.Clone
            ugAnzeige.DataSource = dtHISL_UST
            '------------------------------------------------------------------------

            InitPGM = True
        Catch Exp As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace(), Exp)
            InitPGM = False
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Function
    '---------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------
    ' Initialisieren der Oberfläche für die Suche
    '--------------------------------------------------
    Private Sub Init_Suchen(ByVal ue_Funktion As String)
        Try
            Dim ColorBackGrd As Color
            ' Only the argument "SUCHEN" picks the configured search colour; any other value
            ' passes an empty colour to Farbe_ModAllg.
            If ue_Funktion = "SUCHEN" Then
                ColorBackGrd = Color.FromName(iBSVariable.GLDLLFarben.txtSuchFeld)
            Else
                ColorBackGrd = Nothing
            End If
            Farbe_ModAllg(panHauptBereich, ColorBackGrd)
        Catch exp As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace, exp)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------
    ' History-Tabelle laden
    '-----------------------------------
    Private Sub LadeHISL_UST()
        ' Kept outside the Try so Finally can dispose it on every path.
        Dim cmd As OdbcCommand = Nothing
        Dim cWHERE As String = ""
        Try
            'Grid leeren
            dtHISL_UST.Rows.Clear()
            cmd = New OdbcCommand
            cmd.Connection = cnnPGM
            ' ODBC parameters are positional, so they must be added in the same order as the
            ' question marks, including the optional ones appended below.
            cmd.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? " & _
              "  AND GRP = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = FIGRP_SL_UST_FIRMA
            cmd.Parameters.Add("GRP", OdbcType.Char).Value = FIGRP_SL_UST
            ' The key filter is applied only for a key above zero; an empty or zero field lists
            ' all keys of the scope.
            If iBSInt(uneSL_UST.Value) > 0 Then
                cWHERE &= " and SL_UST = ?"
                cmd.Parameters.Add("SL_UST", OdbcType.Int).Value = iBSInt(uneSL_UST.Value)
            End If
            If iBSStr(uteBEZ.Value).Trim <> "" Then
                ' Both sides are upper-cased so the description match ignores case.
                cWHERE &= " and UPPER(BEZ) LIKE ?"
                cmd.Parameters.Add("BEZ", OdbcType.Char).Value = LikeWert(uteBEZ.Value.ToString.ToUpper.TrimEnd)
            End If
            cmd.CommandText &= cWHERE
            cmd.CommandType = CommandType.Text
            ' Only the select command is replaced; the insert, update and delete commands built in
            ' InitPGM stay on the adapter.
            daGLSL_UST.SelectCommand = cmd
            ' Fill appends to the table that was cleared above, so the grid shows only this
            ' query's rows.
            daGLSL_UST.Fill(dtHISL_UST)
        Catch exp As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace(), exp)
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub
    '---------------------------------------------------------------------------------------

End Class
