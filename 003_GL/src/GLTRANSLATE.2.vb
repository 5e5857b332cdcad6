' Wires the translation maintenance form's keyboard shortcuts, switches which controls are enabled
' for each form level in iBSEbene (1, 2 or 99), and prepares the lookup combos and the data
' adapter for the GLTRANSLATE table. INIT must run first: it sets up the grid, calls INIT_CBO to
' put the ART, SPRACHE, EBENE and PROGRAMM tables into dsPGM, and then builds the adapter and the
' empty GLTRANSLATE schema over the same dataset and the cnnPGMDBIBS connection. Ebene reads
' iBSEbene and iBSVariante and also reads and clears the VolltextSuche and KeineEvents flags. The
' key handlers trigger the form's buttons, so they honour whatever Ebene last enabled.
Imports combit.ListLabel27
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLTRANSLATE
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablendeklaration"
#End Region

#Region " udgAnzeige_BeforeColumnChooserDisplayed "
    ''' <summary>
    ''' The column chooser never opens: e.Cancel is set on the normal path and again in the error
    ''' path, so the chooser stays suppressed even if creating the helper throws.
    ''' </summary>
    Private Sub udgAnzeige_BeforeColumnChooserDisplayed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles udgAnzeige.BeforeColumnChooserDisplayed
        Try

#Disable Warning DeclarationExpressionBranchVariableNotUsed
            ' The object is only constructed with the grid and is not used afterwards, which is
            ' why the unused-variable warning is switched off around this line.
            Dim objInstanzLoeschen As New Loesche_alle_Filter(udgAnzeige)
#Enable Warning DeclarationExpressionBranchVariableNotUsed
            e.Cancel = True

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex)
            e.Cancel = True
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Keys that are not handled here, or whose target button is disabled, fall out of the Select
    ''' and go to the base class. If an exception is caught, the function ends without a Return and
    ''' so gives False.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        Try

            Select Case keyData
                Case Keys.F1
                    Dim HILFE As New telleRioGlobal
                    HILFE.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
                    Return True
                Case Keys.F2
                    ' F2 clicks the first context-menu item whose name starts with TSMIAUSWAHL,
                    ' compared in upper case; for example "tsmiAuswahlKunde" matches. If no item
                    ' matches, the key goes on to the base class.
                    If Me.ActiveControl.ContextMenuStrip IsNot Nothing Then
                        For f = 0 To Me.ActiveControl.ContextMenuStrip.Items.Count - 1
                            If Mid(Me.ActiveControl.ContextMenuStrip.Items(f).Name.ToUpper, 1, 11) = "TSMIAUSWAHL" Then
                                Me.ActiveControl.ContextMenuStrip.Items(f).PerformClick()
                                Return True
                            End If
                        Next
                    End If

                ' Checking Enabled keeps F8 and F9 in line with the state Ebene set, so saving is
                ' impossible on level 1, where both save buttons are off.
                Case Keys.F8
                    If Me.btnSpeichern.Enabled = True Then
                        Me.btnSpeichern.PerformClick()
                        Return True
                    End If

                Case Keys.F9
                    If Me.btnSpeichernNext.Enabled = True Then
                        Me.btnSpeichernNext.PerformClick()
                        Return True
                    End If

                ' F7 and Escape do the same thing and always click btnEnde, whose caption Ebene
                ' switches between "Ende" and "Abbruch".
                Case Keys.F7
                    Me.btnEnde.PerformClick()
                    Return True

                Case Keys.Escape
                    Me.btnEnde.PerformClick()
                    Return True
            End Select

            Return MyBase.ProcessDialogKey(keyData)


        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex)
        End Try
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        Try

            ' 256 and 260 are the Windows key-down and system-key-down messages, so Ctrl+F reacts
            ' only to a press, and only on level 1.
            If msg.Msg = 256 Or msg.Msg = 260 Then
                Select Case keyData
                    Case Keys.Control Or Keys.F
                        'Volltext-Suche
                        If Me.iBSEbene = 1 Then
                            Me.tsbSuchen.PerformClick()
                            Return True
                        End If
                End Select
            End If


            If keyData = Keys.Enter Then
                ' Only an Enter message whose LParam equals exactly this value is rewritten; any
                ' other Enter goes to the base class unchanged.
                If CInt(msg.LParam) = 18612225 Then
                    If letztesFeld = False Then
                        ' Before the last field, Enter becomes Tab. On the last field it is sent
                        ' as F8, which the F8 case in ProcessDialogKey turns into a click on
                        ' btnSpeichern if that button is enabled.
                        SendKeys.Send("{TAB}")
                        Return True
                    Else

                        SendKeys.Send("{F8}")
                        Return True
                    End If
                End If
            End If

            Return MyBase.ProcessCmdKey(msg, keyData)


        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex)
        End Try
    End Function

#Region " Ebene "
    ''' <summary>
    ''' Any iBSEbene value other than 1, 2 or 99 leaves every control as it was.
    ''' </summary>
    Private Sub Ebene()
        Try
            ' Level 1 resets the variant to unbekannt, enables the grid and New, and disables both
            ' save buttons and all key fields except ucboArt.
            If Me.iBSEbene = 1 Then
                Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.unbekannt
                Me.udgAnzeige.Enabled = True
                Me.btnNeu.Enabled = True
                Me.tsbNeu.Enabled = True
                Me.tsmiMaskeNeuerSatz.Enabled = True
                Me.tsbSpeichern.Enabled = False
                Me.tsmiMaskeSpeichern.Enabled = False
                Me.btnSpeichern.Enabled = False
                Me.btnSpeichernNext.Enabled = False
                Me.tsbLoeschen.Enabled = True
                Me.tsmiMaskeLoeschen.Enabled = True

                Me.ucboArt.Enabled = True
                Me.ucboProgramm.Enabled = False
                Me.ucboProgramm.Enabled = False
                Me.uteID.Enabled = False
                Me.ucboSprache.Enabled = False
                Me.ucboEbene.Enabled = False

                ' VolltextSuche works as a one-shot flag: when it is set, focus is left where it
                ' is and the flag is cleared, so the next call focuses uteWert again.
                If VolltextSuche = False Then
                    Me.uteWert.Focus()
                Else
                    VolltextSuche = False
                End If


                Me.btnSpeichern.Text = "Speichern"
                Me.btnEnde.Text = "Ende"

            ElseIf Me.iBSEbene = 2 Then
                ' Entering level 2 with no variant chosen yet counts as editing an existing
                ' record; a variant of Neu set beforehand is kept.
                If Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.unbekannt Then
                    Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Aendern
                End If

                Me.udgAnzeige.Enabled = False
                Me.btnNeu.Enabled = False
                Me.tsbNeu.Enabled = False
                Me.tsmiMaskeNeuerSatz.Enabled = False
                Me.tsbSpeichern.Enabled = True
                Me.tsmiMaskeSpeichern.Enabled = True
                Me.btnSpeichern.Enabled = True
                Me.btnSpeichernNext.Enabled = True
                Me.btnEnde.Text = "Abbruch"

                ' For a new record, the key fields (Art, ID, language, level) can be edited and
                ' deleting is off. For an existing record, they are locked.
                If Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Neu Then
                    Me.tsbLoeschen.Enabled = False
                    Me.tsmiMaskeLoeschen.Enabled = False

                    Me.ucboArt.Enabled = True
                    Me.uteID.Enabled = True
                    Me.ucboSprache.Enabled = True
                    Me.ucboEbene.Enabled = True

                    ' Only MSG entries get a choice of program. Any other Art forces the program
                    ' to "*", the "alle Programme" row added in INIT_CBO, and locks it.
                    If Me.ucboArt.Value.ToString = "MSG" Then
                        Me.ucboProgramm.Enabled = True
                        Me.ucboProgramm.Focus()
                        Me.ucboProgramm.Select()
                    Else
                        Me.ucboProgramm.Value = "*"
                        Me.ucboProgramm.Enabled = False
                        Me.uteID.Focus()
                    End If


                Else
                    Me.tsbLoeschen.Enabled = True
                    Me.tsmiMaskeLoeschen.Enabled = True

                    Me.ucboArt.Enabled = False
                    Me.ucboProgramm.Enabled = False
                    Me.uteID.Enabled = False
                    Me.ucboSprache.Enabled = False
                    Me.ucboEbene.Enabled = False

                    If VolltextSuche = False Then
                        Me.uteWert.Focus()
                    Else
                        VolltextSuche = False
                    End If

                End If

            ElseIf Me.iBSEbene = 99 Then
                ' Level 99 turns btnSpeichern into a "Suchen" button and opens every key field, so
                ' the values can be entered as search criteria.
                Me.iBSVariante = CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Suchen
                Me.udgAnzeige.Enabled = False
                Me.btnNeu.Enabled = False
                Me.tsbNeu.Enabled = False
                Me.tsmiMaskeNeuerSatz.Enabled = False
                Me.tsbSpeichern.Enabled = False
                Me.tsmiMaskeSpeichern.Enabled = False
                Me.btnSpeichern.Enabled = True
                Me.btnSpeichernNext.Enabled = True
                Me.btnSpeichern.Text = "Suchen"

                Me.tsbLoeschen.Enabled = False
                Me.tsmiMaskeLoeschen.Enabled = False


                Me.btnEnde.Text = "Abbruch"

                Me.ucboArt.Enabled = True
                Me.ucboProgramm.Enabled = True
                Me.uteID.Enabled = True
                Me.ucboSprache.Enabled = True
                Me.ucboEbene.Enabled = True
                ' When KeineEvents is set, the focus is not moved to ucboArt.
                If KeineEvents Then
                Else
                    Me.ucboArt.Focus()
                    Me.ucboArt.Select()
                End If
            End If



        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex)
        End Try
    End Sub
#End Region

#Region " INIT_CBO "
    ''' <summary>
    ''' Each combo gets its own table in dsPGM, named after its ValueMember. Only ucboArt receives a
    ''' start value ("TEXT"). A second call on the same dataset fails at the first Tables.Add
    ''' because a table named ART already exists, and the catch reports it.
    ''' </summary>
    Private Sub INIT_CBO()
        Try
            Dim TABLE As DataTable

            TABLE = New DataTable
            TABLE.Columns.Add("ART", GetType(String))
            TABLE.Columns.Add("BEZ", GetType(String))

            Dim ROW As DataRow
            ROW = TABLE.NewRow
            ROW("ART") = "TEXT"
            ROW("BEZ") = "Texte"
            TABLE.Rows.Add(ROW)

            ROW = TABLE.NewRow
            ROW("ART") = "MSG"
            ROW("BEZ") = "Meldungen"
            TABLE.Rows.Add(ROW)

            TABLE.TableName = "ART"
            Me.dsPGM.Tables.Add(TABLE)
            Me.ucboArt.DataSource = dsPGM.Tables("ART")
            Me.ucboArt.ValueMember = "ART"
            Me.ucboArt.Value = "TEXT"

            TABLE = New DataTable
            TABLE.Columns.Add("SPRACHE", GetType(String))
            TABLE.Columns.Add("BEZ", GetType(String))

            ROW = TABLE.NewRow
            ROW("SPRACHE") = "D"
            ROW("BEZ") = "deutsch"
            TABLE.Rows.Add(ROW)

            ROW = TABLE.NewRow
            ROW("SPRACHE") = "F"
            ROW("BEZ") = "französ"
            TABLE.Rows.Add(ROW)

            ROW = TABLE.NewRow
            ROW("SPRACHE") = "P"
            ROW("BEZ") = "pälzisch"
            TABLE.Rows.Add(ROW)

            TABLE.TableName = "SPRACHE"
            Me.dsPGM.Tables.Add(TABLE)
            Me.ucboSprache.DataSource = dsPGM.Tables("SPRACHE")
            Me.ucboSprache.ValueMember = "SPRACHE"

            TABLE = New DataTable
            TABLE.Columns.Add("EBENE", GetType(String))
            TABLE.Columns.Add("BEZ", GetType(String))


            ROW = TABLE.NewRow
            ROW("EBENE") = "I"
            ROW("BEZ") = "Inst."
            TABLE.Rows.Add(ROW)

            ROW = TABLE.NewRow
            ROW("EBENE") = "U"
            ROW("BEZ") = "Benutzer"
            TABLE.Rows.Add(ROW)


            TABLE.TableName = "EBENE"
            Me.dsPGM.Tables.Add(TABLE)
            Me.ucboEbene.DataSource = dsPGM.Tables("EBENE")
            Me.ucboEbene.ValueMember = "EBENE"

            ' Programme anzeigen
            Dim MyCmd As New OdbcCommand

            Dim MySQLSelectStmt As String
            MySQLSelectStmt = Nothing
            MyCmd.Connection = cnnPGMDBIBS
            ' RTRIM removes trailing padding from the fixed-width columns, so that values compare
            ' equal to "*" and to the values stored in the combos.
            MySQLSelectStmt = " SELECT RTRIM(PROGRAMM)AS PROGRAMM, RTRIM(BEZ) AS BEZ  FROM ADPG ORDER BY RTRIM(PROGRAMM) "
            MyCmd.CommandText = MySQLSelectStmt
            MyCmd.CommandType = System.Data.CommandType.Text

            Dim sqlDA As New OdbcDataAdapter()
            sqlDA.SelectCommand = MyCmd
            ' Fill creates the PROGRAMM table in dsPGM from the query's columns. The adapter opens
            ' and closes cnnPGMDBIBS itself if it is closed.
            sqlDA.Fill(Me.dsPGM, "PROGRAMM")


            ' * Alle Programme als Auswahl anzeigen
            ROW = dsPGM.Tables("PROGRAMM").NewRow
            ' The "*" row is appended after the database rows, so it comes last in the bound list,
            ' despite the ORDER BY.
            ROW("PROGRAMM") = "*"
            ROW("BEZ") = "alle Programme"
            dsPGM.Tables("PROGRAMM").Rows.Add(ROW)

            Me.ucboProgramm.DataSource = Me.dsPGM.Tables("PROGRAMM")
            Me.ucboProgramm.ValueMember = "PROGRAMM"


        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The grid receives company 0, the current user, the form name and the connection string
    ''' before the combos and the adapter are prepared.
    ''' </summary>
    Private Sub INIT()
        Try

            Me.udgAnzeige.iBSFirma = 0
            Me.udgAnzeige.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
            Me.udgAnzeige.iBSProgramm = Me.Name
            Me.udgAnzeige.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' Formaenderung temporär nicht erlauben, Bereinigung nötig
            Me.udgAnzeige.AusKassenbuchExtern = True

            Me.INIT_CBO()

            Dim MyCmd As New OdbcCommand

            Dim MySQLSelectStmt As String

            MyCmd.Connection = cnnPGMDBIBS
            MyCmd.Parameters.Clear()

            MySQLSelectStmt = "SELECT * FROM GLTRANSLATE"

            MyCmd.CommandText = MySQLSelectStmt
            MyCmd.CommandType = System.Data.CommandType.Text

            Me.daGLTRANSLATE.SelectCommand = MyCmd
            ' The command builder derives insert, update and delete statements from the SELECT set
            ' just before it. Passing True names the parameters after the columns. Update and
            ' delete can only be generated if the table has a primary key or unique column.
            Dim builderIT As New OdbcCommandBuilder(daGLTRANSLATE)
            Me.daGLTRANSLATE.InsertCommand = builderIT.GetInsertCommand(True)
            Me.daGLTRANSLATE.UpdateCommand = builderIT.GetUpdateCommand(True)
            Me.daGLTRANSLATE.DeleteCommand = builderIT.GetDeleteCommand(True)

            ' FillSchema with SchemaType.Source creates two tables with the same columns and keys,
            ' GLTRANSLATE and GLTRANSLATE_EIN, but loads no rows. dvGLTRANSLATE therefore starts
            ' as an empty view over GLTRANSLATE.
            Me.daGLTRANSLATE.FillSchema(dsPGM, SchemaType.Source, "GLTRANSLATE")
            Me.daGLTRANSLATE.FillSchema(dsPGM, SchemaType.Source, "GLTRANSLATE_EIN")
            dvGLTRANSLATE = New DataView(dsPGM.Tables("GLTRANSLATE"))

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex)
        End Try
    End Sub

End Class
