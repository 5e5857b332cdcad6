' Part of the GLFIRMA form that handles keyboard shortcuts, switches the screen between browse
' (level 1), edit or new (level 2) and search (level 99), and sets up the data sources. InitPGM
' points the ODBC adapter at GLFIRMA, derives its insert, update and delete commands, and fills an
' edit table and a display table "Firmen" that the grid is bound to. It then loads the
' country-code list through LadeLKZ and binds it to the combo. Ebene reads the shared iBSEbene and
' iBSVariante state to enable controls, so callers set iBSEbene first, as EndeSuchen does.
' Exceptions in these methods, apart from the key handlers, go to Fehlermeldung and are not
' rethrown.
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports System.ComponentModel

Imports VB = Microsoft.VisualBasic


Partial Public Class GLFIRMA
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents TELLERIOLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel619 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel15 As CYLARIA.ENTW.iBS.iBSLabel

#Region " Events "

#Region " Tastenabläufe "
    ''' <summary>
    ''' Ctrl+F starts a search only at level 1. F1 opens help keyed by this form's name. F7 and
    ''' Escape both click btnEnde. F8 clicks save only at levels 2 and 99. Every other key, and
    ''' Ctrl+F or F8 at other levels, goes to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.F Or Keys.Control) Then
            If Me.iBSEbene = 1 Then
                tsbSuchen.PerformClick()
                Return True
            End If
        ElseIf keyData = Keys.F1 Then
            Dim m_Global As New telleRioGlobal
            m_Global.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F2 Then
            ' No True is returned here, so after TasteF2 the key still reaches
            ' MyBase.ProcessDialogKey.
            TasteF2()
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            If Me.iBSEbene = 2 Then
                ' At level 2 focus moves to the button before the click, while at level 99 the
                ' click happens without moving focus.
                btnSpeichern.Focus()
                btnSpeichern.PerformClick()
                Return True
            ElseIf Me.iBSEbene = 99 Then
                btnSpeichern.PerformClick()
                Return True
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                                               ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter whose LParam equals this exact value is turned into a Tab and
            ' consumed; every other Enter goes to the base handler.
            If CInt(msg.LParam) = 18612225 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

    ''' <summary>
    ''' Applies the enabled, read-only and caption state for the current iBSEbene; a level other
    ''' than 1, 2 or 99 changes nothing.
    ''' </summary>
    Private Sub Ebene()
        Try
            If iBSEbene = 1 Then
                ' Such- bzw. Anzeigemodus
                iBSVariante = iBSEnumVariante.keine
                ugAnzeige.Enabled = True
                btnNeu.Enabled = True
                tsbNeu.Enabled = True
                tsmiMaskeNeuerSatz.Enabled = True
                tsbLoeschen.Enabled = True
                tsmiMaskeLoeschen.Enabled = True
                btnSpeichern.Enabled = False
                tsbSpeichern.Enabled = False
                tsmiMaskeSpeichern.Enabled = False
                uneFIRMA.ReadOnly = True
                btnEnde.Text = "Ende"
                btnSpeichern.Text = "OK"

            ElseIf iBSEbene = 2 Then
                ' Eingabe- bzw. Änderungsmodus
                If iBSVariante = iBSEnumVariante.keine Then _
                   iBSVariante = iBSEnumVariante.Änderung
                ' At level 2 an iBSVariante already set by the caller, such as Neuanlage, is kept;
                ' only when none is set is it treated as Änderung.
                btnNeu.Enabled = False
                tsbNeu.Enabled = False
                tsmiMaskeNeuerSatz.Enabled = False
                ugAnzeige.Enabled = False
                btnSpeichern.Enabled = True
                tsbSpeichern.Enabled = True
                tsmiMaskeSpeichern.Enabled = True
                btnEnde.Text = "Abbruch"
                btnSpeichern.Text = "OK"
                ' The FIRMA key can be typed only for a new record; when an existing one is
                ' changed it stays read-only and delete remains available.
                If iBSVariante = iBSEnumVariante.Neuanlage Then
                    tsbLoeschen.Enabled = False
                    tsmiMaskeLoeschen.Enabled = False
                    uneFIRMA.ReadOnly = False
                    uneFIRMA.Focus()
                Else
                    tsbLoeschen.Enabled = True
                    tsmiMaskeLoeschen.Enabled = True
                    uneFIRMA.ReadOnly = True
                End If

            ElseIf iBSEbene = 99 Then
                ' In search mode FIRMA becomes editable as a criterion and the OK button is
                ' relabelled "Suchen".
                iBSVariante = iBSEnumVariante.Anzeige
                ugAnzeige.Enabled = False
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
                uneFIRMA.ReadOnly = False
                ' When KeineEvents is set, only the focus move is skipped; all control states
                ' above are already applied.
                If KeineEvents Then Exit Sub
                uteKBEZ.Focus()
            End If
        Catch ex As Exception
            Dim m_Error As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' With an empty result the form stays in search mode, re-clicking tsbSuchen when
    ''' ue_SucheEinstellen is True. Otherwise it restores colours, returns to level 1, readies the
    ''' grid and updates the statistics.
    ''' </summary>
    Private Sub EndeSuchen(ByVal ue_SucheEinstellen As Boolean)
        Try
            'Keine Daten gefunden?
            If Me.dtHIFIRMA.Rows.Count = 0 Then
                If ue_SucheEinstellen Then
                    tsbSuchen.PerformClick()
                End If
                Exit Sub
            End If

            ' Any value other than "SUCHEN" makes InitSuchen restore the window colour.
            InitSuchen("ABBRUCH")
            iBSEbene = 1     'Ab in die Such- bzw. Anzeigeebene

            Ebene()

            ' Das Raster von der Sortierung her in Ordnung bringen
            If ugAnzeige.Rows.Count > 0 Then
                ' The sort is reapplied and all rows collapsed before the first row is activated;
                ' activating it sets ActiveRow, which the next line relies on.
                ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(True)
                ugAnzeige.Rows.CollapseAll(False)
                ugAnzeige.Rows(0).Activated = True
                ugAnzeige.ActiveRow.Selected = True
            End If

            MacheStatistik()

        Catch ex As Exception
            Dim m_Error As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

#End Region

#Region " Methoden "
    ''' <summary>
    ''' Returns True when all sources are set up and False after any exception.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim m_odbcCommand As Odbc.OdbcCommand = Nothing
        Dim m_odbcCommandBuilder As Odbc.OdbcCommandBuilder
        Dim m_Int32Position As Int32 = 0
        Try
            utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel

            'Die Datenquellen initialisieren
            m_odbcCommand = New System.Data.Odbc.OdbcCommand
            m_odbcCommand.Connection = cnnPGMDBIBS
            ' The command builder derives its insert, update and delete commands from this select,
            ' and the fill with the FIRMA = -1 filter gives the table its columns.
            m_odbcCommand.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = -1"
            m_odbcCommand.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = m_odbcCommand
            m_odbcCommandBuilder = New System.Data.Odbc.OdbcCommandBuilder(daGLFIRMA)
            ' Passing True makes the generated parameters use column names.
            daGLFIRMA.InsertCommand = m_odbcCommandBuilder.GetInsertCommand(True)
            daGLFIRMA.UpdateCommand = m_odbcCommandBuilder.GetUpdateCommand(True)
            daGLFIRMA.DeleteCommand = m_odbcCommandBuilder.GetDeleteCommand(True)

            'DataTable initialisieren
            daGLFIRMA.Fill(dsPGM, "GLFIRMA")

            'Die Quelle dem zentralen DataTable zuweisen
            dtGLFIRMA = dsPGM.Tables("GLFIRMA")

            'Anzeige-View und Anzeige-Tabelle erzeugen
            m_odbcCommand.CommandText = dvHIFIRMA_Select & " WHERE FIRMA = -1"
            m_odbcCommand.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = m_odbcCommand

            'DataTable initialisieren
            daGLFIRMA.Fill(dsPGM, "Firmen")
            dtHIFIRMA = dsPGM.Tables("Firmen")
            ' dvHIFIRMA is a view over the display table, while the grid is bound to the table
            ' itself.
            dvHIFIRMA = New DataView(dtHIFIRMA)

            ' Die Tabelle dem Grid zuweisen
            ugAnzeige.DataSource = dtHIFIRMA

            ' Adding these columns again would fail on duplicate names, so a repeated InitPGM
            ' would end in the catch and return False.
            dtLKZ.Columns.Add("LKZ", GetType(String))
            dtLKZ.Columns.Add("T_LKZ", GetType(String))

            LadeLKZ()

            ' The list is filled before binding; the combo shows T_LKZ and stores LKZ as its
            ' value.
            ucboLKZ.DataSource = dtLKZ
            ucboLKZ.DisplayMember = "T_LKZ"
            ucboLKZ.ValueMember = "LKZ"

            Return True
        Catch ex As Exception
            Dim m_Error As New Fehlermeldung(New StackTrace, ex, False)
            Return False
        Finally
            If m_odbcCommand IsNot Nothing Then _
                m_odbcCommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' "SUCHEN" colours the main group and tab control yellow; any other value sets them to the
    ''' system window colour.
    ''' </summary>
    Private Sub InitSuchen(ByVal ue_Funktion As String)
        Try
            Dim m_FarbeClean As Color

            ' Formatvorlage wählen 
            If ue_Funktion = "SUCHEN" Then
                ' Suchfarbe 
                m_FarbeClean = Drawing.Color.FromName("Yellow")
            Else
                ' Teil-Standardfarbe
                m_FarbeClean = Drawing.Color.FromKnownColor(KnownColor.Window)
            End If

            Farbe_ModAllg(ugrpHaupt, m_FarbeClean)
            Farbe_ModAllg(utcPGM, m_FarbeClean)

        Catch ex As Exception
            Dim m_Error As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds dtLKZ from the "LAND" parameter for 0. Codes are read only when exactly one row has
    ''' SO_NR '#'. If there is no such row, more than one, or no table at all, the list stays empty.
    ''' </summary>
    Private Sub LadeLKZ()
        Dim m_dtHIPARAM As New DataTable
        Dim m_strLKZ As String = ""
        Dim m_strTLKZ As String = ""

        Try
            dtLKZ.Rows.Clear()

            m_dtHIPARAM = DBZugriff.GetGLPARAM(0, "LAND")
            If m_dtHIPARAM Is Nothing Then Exit Sub

            m_dtHIPARAM.DefaultView.RowFilter = "SO_NR='#'"

            If m_dtHIPARAM.DefaultView.Count = 1 Then
                Dim m_strDATEN As String = m_dtHIPARAM.DefaultView(0)("DATEN").ToString

                ' The loop ends only when m_strDATEN is blank, so it relies on each GetErstesItem
                ' call taking the first item off that string.
                Do Until m_strDATEN.Trim = ""
                    UFModule.GetErstesItem(m_strDATEN, m_strLKZ, m_strTLKZ)

                    ' Entries with a blank code are skipped; a blank text falls back to the code,
                    ' so code "X" without a text is shown as "X".
                    If m_strLKZ.TrimEnd <> "" Then
                        Dim m_dtrFIRMA As DataRow
                        m_dtrFIRMA = dtLKZ.NewRow
                        m_dtrFIRMA("LKZ") = m_strLKZ.TrimEnd
                        If m_strTLKZ.TrimEnd <> "" Then
                            m_dtrFIRMA("T_LKZ") = m_strTLKZ.TrimEnd
                        Else
                            m_dtrFIRMA("T_LKZ") = m_strLKZ.TrimEnd
                        End If
                        dtLKZ.Rows.Add(m_dtrFIRMA)

                    End If
                Loop
            End If

        Catch ex As Exception
            Dim m_Error As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            ' The parameter table is disposed here on every path, including the early exit and
            ' errors.
            If m_dtHIPARAM IsNot Nothing Then m_dtHIPARAM.Dispose()
        End Try
    End Sub

#End Region

End Class
