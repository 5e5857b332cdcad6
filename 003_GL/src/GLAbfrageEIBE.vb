' Drives an online query for an exemption certificate and keeps a history of such queries. The
' form opens a shared ODBC connection on load and, depending on EinAufrufArt, does one of two
' things. In the two query modes it may first look up tax data for EinIDENT, sends the request
' through HTTP_Request, spreads the returned XML into matching text editors and an ID/VALUE grid,
' and stores the raw XML as a new GLEIBEABFRAGE row. In the history mode it lists earlier rows,
' and double-clicking one replays its stored XML through the same Analyse path. Callers set the
' public Ein* fields before showing the form; in batch mode they read RausFehlercode and
' RausFehlercodeText afterwards.
Option Explicit On
Option Strict On

Imports System.Collections.Generic

Partial Public Class GLAbfrageEIBE

#Region " Typendeklarationen für Programm"
    ''' <summary>
    ''' Selects the run mode. Abfrage and AbfrageViaIDENT both send a live query, but only
    ''' AbfrageViaIDENT first looks up the tax data for EinIDENT. Bisher only shows stored queries
    ''' for EinIDENT.
    ''' </summary>
    Enum enumAufurfArt
        Abfrage
        Bisher
        AbfrageViaIDENT
    End Enum
#End Region

#Region " Variablendeklarationen " 


    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Single connection that every command in the form uses. It is opened in Load and closed in
    ''' FormClosing, so no query may run outside that window.
    ''' </summary>
    Private cnnPGM As New Odbc.OdbcConnection
    ''' <summary>
    ''' Its SelectCommand and its generated InsertCommand are set in InitPGM. SchreibeGLEIBEABFRAGE
    ''' relies on both to insert the new row.
    ''' </summary>
    Private daGLEIBEABFRAGE As New Odbc.OdbcDataAdapter
    Private dtGLEIBEABFRAGE As New DataTable
    ''' <summary>
    ''' Holds one ID/VALUE row per data node found by Analyse and is the DataSource of ugEIBE. Its
    ''' two columns are created in InitPGM.
    ''' </summary>
    Private dtEIBE As New DataTable

    ''' <summary>
    ''' AbfrageNr and FehlerCode are filled by Analyse from the nodes keyed ABFRAGE_NR and
    ''' FEHLER_CODE. SchreibeGLEIBEABFRAGE stores them, and in batch mode FehlerCode becomes
    ''' RausFehlercode.
    ''' </summary>
    Private AbfrageNr As String = ""
    Private FehlerCode As String = ""

    ''' <summary>
    ''' Maps the service's result codes to display texts. It is created in InitPGM, so it is Nothing
    ''' until InitPGM has run.
    ''' </summary>
    Private dictFehlercode As Dictionary(Of String, String)


    Public EinAufrufArt As enumAufurfArt = enumAufurfArt.Abfrage
    Public EinImBatch As Boolean = False
    Public RausFehlercode As String = ""
    Public RausFehlercodeText As String = ""

    Public EinIDENT As Long = 0
    ''' <summary>
    ''' Left at Nothing, this holds the default Date value. ErmittleAktuelleFreistellung then checks
    ''' against today's date instead.
    ''' </summary>
    Public EinPruefDatum As Date = Nothing
    ''' <summary>
    ''' Bundesland, SteuerNr and SicherheitsNr are sent with the live query. In AbfrageViaIDENT mode
    ''' they are overwritten from GLFREISTELLUNG before the request.
    ''' </summary>
    Public EinBundesland As Integer = 0
    Public EinSteuerNr As String = ""
    Public EinSicherheitsNr As String = ""
    Public EinEIBE_user As String = ""
    Public EinEIBE_key As String = ""

    ''' <summary>
    ''' Written to PROGRAMM_ANL only when it is not blank.
    ''' </summary>
    Public EinAufrufendesProgramm As String = ""


#End Region


#Region " Globale Tasten "

    ''' <summary>
    ''' Abarbeiten der globalen Funktionstasten 
    ''' </summary>
    ''' <param name="keyData">gedrückte Funktionstasten</param>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean


        If keyData = Keys.F1 Then
            Dim ibsGlobal As New telleRioGlobal
            ibsGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' F7 and Escape both go through the end button's click handler, so they close the form
            ' with DialogResult Cancel like a mouse click.
            btnEnde.PerformClick()
            Return True
        Else
            ' Alle anderen Tasten werden ganz normal abgearbeitet
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

#End Region

#Region " Globale Enter "

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        'Abarbeiten des Keydown-Events -> Return-Taste springt wie TAB ins nächste Control
        If keyData = Keys.Return Then

            ' Return is turned into TAB only when the message's LParam has exactly this value. Any
            ' other Return message falls through to the base handling.
            If CInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If

        End If

        ' Alle anderen Tasten werden ganz normal abgearbeitet
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

#End Region

#Region " Eigene subs "


    ''' <summary>
    ''' Walks the children of the document's first node. For each child that AnalyseWert resolves,
    ''' it uses the resolved node's first child as key and its second child as value. The value is
    ''' copied into a text editor named "ute" plus the lowercased key, if the form has one. It also
    ''' appends a row to dtEIBE and captures the query number and result code. Errors are reported
    ''' through Fehlermeldung and end the walk early, leaving any rows already added.
    ''' </summary>
    Private Sub Analyse(ByVal ue_doc As System.Xml.XmlDocument)

        Try
            Dim kn_XMLNode As System.Xml.XmlNode = ue_doc.ChildNodes(0)
            ' Keeps the whole text of the root node so that a right-click on the end button can
            ' show it.
            Inhalt_Innertext = kn_XMLNode.InnerText

            For inumCount As Int32 = 0 To kn_XMLNode.ChildNodes.Count - 1

                Dim XCN As System.Xml.XmlNode = kn_XMLNode.ChildNodes(inumCount)
                XCN = AnalyseWert(XCN)

                If Not XCN Is Nothing Then
                    Dim ute As CYLARIA.ENTW.iBS.iBSuTextEditor = Nothing

                    ' Kontrollelement suchen und ...
                    SucheControl(Me, XCN.ChildNodes(0).InnerText.ToLower, ute)

                    ' ... befüllen
                    If Not ute Is Nothing Then ute.Text = XCN.ChildNodes(1).InnerText
                    ' A row is added even when no matching text editor exists, so the grid shows
                    ' every pair the response contains.
                    dtEIBE.Rows.Add(XCN.ChildNodes(0).InnerText, XCN.ChildNodes(1).InnerText)

                    ' Key matching here ignores surrounding spaces and case. The stored value is
                    ' taken untrimmed.
                    Select Case XCN.ChildNodes(0).InnerText.Trim.ToUpper
                        Case "ABFRAGE_NR"
                            AbfrageNr = XCN.ChildNodes(1).InnerText()

                        Case "FEHLER_CODE"
                            FehlerCode = XCN.ChildNodes(1).InnerText()

                    End Select

                End If
            Next

        Catch ex As Exception
            Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Follows the first-child chain down from the given node until it reaches a node whose first
    ''' child is named "string" (ignoring case), and returns that node's parent. If the chain ends
    ''' first, it returns Nothing, so Analyse skips that entry. Any exception on the way is reported
    ''' and also yields Nothing.
    ''' </summary>
    Private Function AnalyseWert(ByVal ue_XMLNode As System.Xml.XmlNode) As System.Xml.XmlNode

        Try

            While Not ue_XMLNode.ChildNodes(0).Name.ToLower = "string"
                ue_XMLNode = ue_XMLNode.ChildNodes(0)
                If Not ue_XMLNode.HasChildNodes Then Return Nothing
            End While

            Return ue_XMLNode.ParentNode


        Catch ex As Exception
            Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Versucht für die EIBE-Abfrage eine BVV-Historie zu ermitteln. Sucht nach der letzten BVV im Berichtszeitraum.
    ''' Rückgabe True: BVV gefunden. Daten für die EIBE-Abfrage sind in globalen Variablen gespeichert.
    ''' Ansonsten False zurück.
    ''' </summary>
    ''' <returns></returns>
    Private Function ErmittleAktuelleFreistellung() As Boolean

        Dim ocmABFRAGE As Odbc.OdbcCommand = Nothing
        Dim odaABFRAGE As Odbc.OdbcDataAdapter = Nothing
        Dim dtABFRAGE As New DataTable

        Try

            ocmABFRAGE = New Odbc.OdbcCommand
            ocmABFRAGE.Connection = cnnPGM
            ' The ODBC driver binds the ? placeholders by position. The three parameters below
            ' must therefore be added in the order IDENT, GUELTIG_VON, GUELTIG_BIS, whatever names
            ' they get.
            ocmABFRAGE.CommandText = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = ? AND GUELTIG_VON <= ? AND GUELTIG_BIS >= ? AND ART = 'J' ORDER BY GUELTIG_VON DESC"
            ocmABFRAGE.CommandType = Data.CommandType.Text

            ocmABFRAGE.Parameters.Add("IDENT", Data.Odbc.OdbcType.Numeric).Value = EinIDENT
            ' Both range bounds get the same date, which selects certificates whose validity
            ' covers that day. With EinPruefDatum left unset, today is used instead.
            If EinPruefDatum > Nothing Then
                ocmABFRAGE.Parameters.Add("GUELTIG_VON", Data.Odbc.OdbcType.DateTime).Value = EinPruefDatum
                ocmABFRAGE.Parameters.Add("GUELTIG_BIS", Data.Odbc.OdbcType.DateTime).Value = EinPruefDatum
            Else
                ocmABFRAGE.Parameters.Add("GUELTIG_VON", Data.Odbc.OdbcType.DateTime).Value = Now.Date
                ocmABFRAGE.Parameters.Add("GUELTIG_BIS", Data.Odbc.OdbcType.DateTime).Value = Now.Date
            End If

            odaABFRAGE = New Odbc.OdbcDataAdapter(ocmABFRAGE)
            odaABFRAGE.Fill(dtABFRAGE)

            ' Because of the DESC ordering, row 0 is the covering certificate that started most
            ' recently. Its values replace the caller's tax fields.
            If dtABFRAGE.Rows.Count > 0 Then
                EinBundesland = iBSInt(dtABFRAGE.Rows(0).Item("BUNDESLAND"))
                EinSteuerNr = iBSStr(dtABFRAGE.Rows(0).Item("STEUER_NR"))
                EinSicherheitsNr = iBSStr(dtABFRAGE.Rows(0).Item("SICHERHEITS_NR"))
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Return False
        Finally
            ' The table, adapter and command are local to this lookup and are disposed even on
            ' failure. The shared connection stays open.
            dtABFRAGE.Dispose()
            If odaABFRAGE IsNot Nothing Then odaABFRAGE.Dispose()
            If ocmABFRAGE IsNot Nothing Then ocmABFRAGE.Dispose()
        End Try

    End Function

#End Region

#Region " Eigene Funktionen "

    Private Function InitPGM() As Boolean

        Dim ocmTemp As Odbc.OdbcCommand = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor

            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel

            ' The texts are built on each call. Load looks up FehlerCode here for batch callers
            ' and reports any code not listed as an unknown error.
            dictFehlercode = New Dictionary(Of String, String)
            dictFehlercode.Add("000", "Datensatz gefunden")
            dictFehlercode.Add("111", "Kein Datensatz gespeichert")
            dictFehlercode.Add("112", "Daten zur einer Freistellungsbescheinigung liegen nicht vor")
            dictFehlercode.Add("113", "Die FSB wurde zurückgenommen")
            dictFehlercode.Add("999", "Datenbankfehler")

            ocmTemp = New Odbc.OdbcCommand
            ocmTemp.Connection = cnnPGM
            Select Case EinAufrufArt
                Case enumAufurfArt.Abfrage, enumAufurfArt.AbfrageViaIDENT
                    ' Filtering on IDENT = -1 loads the column schema that the new history row and
                    ' the command builder need, without loading the caller's history.
                    ocmTemp.CommandText = "SELECT * FROM GLEIBEABFRAGE WHERE IDENT = -1"

                Case enumAufurfArt.Bisher
                    ' In history mode the adapter loads every stored query for EinIDENT. These are
                    ' the rows ugBisher later lists.
                    ocmTemp.CommandText = "SELECT * FROM GLEIBEABFRAGE WHERE IDENT = ?"
                    ocmTemp.Parameters.Add("IDENT", Data.Odbc.OdbcType.Numeric).Value = EinIDENT

            End Select

            ocmTemp.CommandType = Data.CommandType.Text

            daGLEIBEABFRAGE.SelectCommand = ocmTemp

            Dim ocbTemp As New Odbc.OdbcCommandBuilder(daGLEIBEABFRAGE)
            ' The command builder derives the INSERT from the SelectCommand's schema. The select
            ' must therefore be assigned first, and Fill must not change it.
            daGLEIBEABFRAGE.InsertCommand = ocbTemp.GetInsertCommand(True)

            daGLEIBEABFRAGE.Fill(dtGLEIBEABFRAGE)

            dtEIBE.Columns.Add("ID", GetType(String))
            dtEIBE.Columns.Add("VALUE", GetType(String))

            ugEIBE.DataSource = dtEIBE


            ' Dies muss hier zwischengeschaltet werden
            Select Case EinAufrufArt
                Case enumAufurfArt.AbfrageViaIDENT
                    ' Must run before the request below, because it replaces the Bundesland, tax
                    ' number and security number that the request sends. Its result is not
                    ' checked. If nothing is found, the caller's own values are sent.
                    ErmittleAktuelleFreistellung()
            End Select

            Select Case EinAufrufArt

                Case enumAufurfArt.Abfrage, enumAufurfArt.AbfrageViaIDENT

                    Dim hTTP_Request As New HTTP_Request

                    Dim XMLDoc As System.Xml.XmlDocument = hTTP_Request.Eibe(EinEIBE_user, EinEIBE_key, EinBundesland, EinSteuerNr, EinSicherheitsNr)
                    Analyse(XMLDoc)

                    ' The raw response is saved after Analyse, so the row also carries the query
                    ' number and result code parsed from it. A failed save is only shown as a
                    ' message, and InitPGM still returns True.
                    If Not SchreibeGLEIBEABFRAGE(XMLDoc.OuterXml) Then

                        MessageBox.Show("Die Online-Abfrage konnte nicht gespeichert werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If

                Case enumAufurfArt.Bisher
                    ugBisher.DataSource = dtGLEIBEABFRAGE

            End Select

            Return True

        Catch ex As Exception
            Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function


    ''' <summary>
    ''' Clears the local copy so that the new row is the only one in the table. Rows removed by
    ''' Clear are not marked as deleted, so Update only inserts the new row and does not touch the
    ''' database rows already stored.
    ''' </summary>
    Private Function SchreibeGLEIBEABFRAGE(ByVal ue_Daten As String) As Boolean
        Try

            dtGLEIBEABFRAGE.Rows.Clear()
            Dim NEUE_ZEILE As DataRow = dtGLEIBEABFRAGE.NewRow

            ' The next number is MAX(LFDNR) + 1 read just before the insert. For example, a
            ' maximum of 41 gives 42.
            NEUE_ZEILE.Item("LFDNR") = SchreibeGLEIBEABFRAGE_NextLFDNR()
            NEUE_ZEILE.Item("IDENT") = EinIDENT
            NEUE_ZEILE.Item("BUNDESLAND") = EinBundesland
            NEUE_ZEILE.Item("STEUER_NR") = EinSteuerNr
            NEUE_ZEILE.Item("SICHERHEITS_NR") = EinSicherheitsNr
            NEUE_ZEILE.Item("ABFRAGE_NR") = AbfrageNr
            NEUE_ZEILE.Item("FEHLER_CODE") = FehlerCode
            NEUE_ZEILE.Item("DAT_ANL") = ZeitMarke()
            NEUE_ZEILE.Item("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
            NEUE_ZEILE.Item("DATEN") = ue_Daten

            If EinAufrufendesProgramm.Trim <> "" Then
                NEUE_ZEILE.Item("PROGRAMM_ANL") = EinAufrufendesProgramm
            End If

            dtGLEIBEABFRAGE.Rows.Add(NEUE_ZEILE)
            daGLEIBEABFRAGE.Update(dtGLEIBEABFRAGE)

            Return True

        Catch ex As Exception
            Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads the highest LFDNR over the whole table, not just this IDENT, and adds one. The command
    ''' is disposed in the outer Finally whether the read succeeds or fails.
    ''' </summary>
    Private Function SchreibeGLEIBEABFRAGE_NextLFDNR() As Int64
        Dim ocmTemp As Odbc.OdbcCommand = Nothing
        Try
            Try
                ocmTemp = New Odbc.OdbcCommand
                ocmTemp.Connection = cnnPGM
                ocmTemp.CommandText = "SELECT MAX(LFDNR) FROM GLEIBEABFRAGE"
                ocmTemp.CommandType = Data.CommandType.Text

                Return iBSLng(ocmTemp.ExecuteScalar) + 1

            Catch ex As Exception
                Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            End Try
        Finally
            If ocmTemp IsNot Nothing Then ocmTemp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Depth-first search of the control tree for a text editor named "ute" followed by the given
    ''' name, compared in lower case. The caller passes the name already lowercased. The ByRef
    ''' result doubles as the stop flag: once it is set, the recursive calls return at once. For
    ''' example, a control named "uteABFRAGE_NR" matches the name "abfrage_nr".
    ''' </summary>
    Private Sub SucheControl(ByVal ue_Control As Control, ByVal ue_Name As String, ByRef ue_UTE As CYLARIA.ENTW.iBS.iBSuTextEditor)

        If ue_UTE Is Nothing Then
            For Each ct As Control In ue_Control.Controls
                If Mid(ct.Name.ToLower, 1, 3) = "ute" AndAlso _
                    Mid(ct.Name.ToLower, 4) = ue_Name Then
                    ue_UTE = CType(ct, CYLARIA.ENTW.iBS.iBSuTextEditor)
                    Exit For
                End If
                ' The recursion descends into containers such as tabs and panels, so editors
                ' nested anywhere on the form are found.
                SucheControl(ct, ue_Name, ue_UTE)
            Next
        End If

    End Sub

#End Region

#Region " Initialisierung des Programms "
    Private Sub GLAbfrageEIBE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Cursor = Cursors.WaitCursor

            tipFTaste.SetToolTip(btnEnde, "F7")

            ' Both the connection string and the later history user come from the global settings
            ' object.
            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGM.Open()


            Select Case EinAufrufArt
                Case enumAufurfArt.Abfrage, enumAufurfArt.AbfrageViaIDENT
                    utcPGM.ActiveTab = utcPGM.Tabs("DATEN")
                    ' In query mode the history tab is hidden. In history mode the detail tabs
                    ' stay disabled until a history row is double-clicked.
                    utcPGM.Tabs("BISHER").Visible = False

                Case enumAufurfArt.Bisher
                    utcPGM.ActiveTab = utcPGM.Tabs("BISHER")
                    utcPGM.Tabs("DATEN").Enabled = False
                    utcPGM.Tabs("ROHDATEN").Enabled = False

            End Select

            utcPGM.ActiveTab.Selected = True

            ' Dies muss innerhalb der cursor-sprechblase ablaufen, damit bei bedingtem Batch-Einsatz
            ' der Batch abbrechen kann, OHNE eine Dialogbox anzuzeigen
            If Not InitPGM OrElse EinImBatch Then
                If EinImBatch Then
                    ' FehlerCode is whatever Analyse found. If no FEHLER_CODE node came back, or
                    ' InitPGM failed before the request, it stays empty, and the text becomes the
                    ' unknown-error text.
                    RausFehlercode = FehlerCode
                    If dictFehlercode.ContainsKey(RausFehlercode) Then
                        RausFehlercodeText = dictFehlercode.Item(RausFehlercode)
                    Else
                        RausFehlercodeText = "unbekannter Fehler"
                    End If
                End If

                ' DialogResult is OK on this path whether InitPGM succeeded or not. Batch callers
                ' have to check RausFehlercode instead.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                ' A form shown modelessly is disposed here, because closing it during Load does
                ' not go through the modal dialog's own cleanup.
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If


        Catch ex As Exception
            Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub

#End Region


    Private Sub GLAbfrageEIBE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cursor-Sanduhr auf Default setzen
        Me.Cursor = Cursors.Default
        ' Closes the connection opened in Load whether the form ends through the button, the keys
        ' or the early exit in Load.
        cnnPGM.Close()
    End Sub

#Region " Programmende "

    ''' <summary>
    ''' Programmende (Abbruch)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        ' Cancel marks a close by the user, unlike the OK set by the automatic close in Load.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

#End Region


    ''' <summary>
    ''' Lays out the ID/VALUE grid. Every cell is read-only, only the ID and VALUE columns are
    ''' shown, and the remaining width goes to VALUE.
    ''' </summary>
    Private Sub ugEIBE_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugEIBE.InitializeLayout

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True

        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

        ' Zellen-Rahmenlinie Farbe auf Silber
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        Dim intColPos As Int32

        ' alle Spalten nicht sichtbar schalten und dann im Select-Case rücksetzen
        For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns

            ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

            Select Case ugc.Key.ToString.ToUpper
                Case "ID"
                    ugc.Header.Caption = "ID"
                    ugc.Width = 80
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "VALUE"
                    ugc.Header.Caption = "VALUE"
                    ' A width of 1 works only together with ExtendLastColumn. VALUE is placed last
                    ' below, so it stretches to fill the grid.
                    ugc.Width = 1
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case Else
                    ugc.Hidden = True
            End Select
        Next

        intColPos = 0

        ' Spaltenreferenz erhält die Position 0 ...
        e.Layout.Bands(0).Columns.Item("ID").Header.VisiblePosition = intColPos
        intColPos += 1

        e.Layout.Bands(0).Columns.Item("VALUE").Header.VisiblePosition = intColPos
        intColPos += 1

    End Sub


    ''' <summary>
    ''' Replays a stored query. The saved XML in DATEN is parsed again, and dtEIBE is cleared first
    ''' so that the grid does not mix two queries. Analyse also overwrites AbfrageNr, FehlerCode,
    ''' the editors and the right-click text. The detail tabs are then enabled and the data tab is
    ''' shown. Invalid XML is reported through Fehlermeldung, and the view is left unchanged.
    ''' </summary>
    Private Sub ugBisher_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ugBisher.DoubleClickRow
        Try

            Dim XMLdoc As New System.Xml.XmlDocument
            XMLdoc.LoadXml(e.Row.Cells("DATEN").Value.ToString)
            dtEIBE.Rows.Clear()
            Analyse(XMLdoc)
            utcPGM.Tabs("DATEN").Enabled = True
            utcPGM.Tabs("ROHDATEN").Enabled = True
            utcPGM.ActiveTab = utcPGM.Tabs("DATEN")
            utcPGM.ActiveTab.Selected = True

        Catch ex As Exception
            Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the history grid. It sorts by DAT_ANL ascending, shows seven read-only columns in a
    ''' fixed order and hides the rest, including the stored XML in DATEN.
    ''' </summary>
    Private Sub ugBisher_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugBisher.InitializeLayout

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True

        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

        ' Zellen-Rahmenlinie Farbe auf Silber
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        Dim intColPos As Int32

        ' alle Spalten nicht sichtbar schalten und dann im Select-Case rücksetzen
        e.Layout.Bands(0).SortedColumns.Add("DAT_ANL", False)
        For Each ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns

            ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

            Select Case ugc.Key.ToString.ToUpper
                Case "STEUER_NR"
                    ugc.Header.Caption = "Steuer-Nr."
                    ugc.Width = 120
                    ' Setting MinWidth and MaxWidth equal to Width pins the column. Under
                    ' ResizeAllColumns, only the unpinned Sicherheits-Nr column, which starts at
                    ' width 1, absorbs the free space.
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "SICHERHEITS_NR"
                    ugc.Header.Caption = "Sicherheits-Nr."
                    ugc.Width = 1
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "ABFRAGE_NR"
                    ugc.Header.Caption = "Abfrage-Nr."
                    ugc.Width = 100
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "FEHLER_CODE"
                    ugc.Header.Caption = "F-Code"
                    ugc.Width = 50
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.ToolTipText = "Fehlercode"

                Case "DAT_ANL"
                    ugc.Header.Caption = "abgefragt am"
                    ugc.Width = 100
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ' DAT_ANL holds the ZeitMarke value written when the row was saved. It is
                    ' shown with minutes.
                    ugc.Format = "dd.MM.yyyy HH:mm"
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                Case "USER_ANL"
                    ugc.Header.Caption = "von"
                    ugc.Width = 80
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "PROGRAMM_ANL"
                    ugc.Header.Caption = "Programm"
                    ugc.Width = 80
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case Else
                    ugc.Hidden = True

            End Select

        Next

        intColPos = 0

        ' Reihenfolge
        e.Layout.Bands(0).Columns.Item("STEUER_NR").Header.VisiblePosition = intColPos
        intColPos += 1

        e.Layout.Bands(0).Columns.Item("SICHERHEITS_NR").Header.VisiblePosition = intColPos
        intColPos += 1

        e.Layout.Bands(0).Columns.Item("ABFRAGE_NR").Header.VisiblePosition = intColPos
        intColPos += 1

        e.Layout.Bands(0).Columns.Item("FEHLER_CODE").Header.VisiblePosition = intColPos
        intColPos += 1

        e.Layout.Bands(0).Columns.Item("DAT_ANL").Header.VisiblePosition = intColPos
        intColPos += 1

        e.Layout.Bands(0).Columns.Item("USER_ANL").Header.VisiblePosition = intColPos
        intColPos += 1

        e.Layout.Bands(0).Columns.Item("PROGRAMM_ANL").Header.VisiblePosition = intColPos
        intColPos += 1


    End Sub

    ''' <summary>
    ''' In history mode, returning to the history tab disables the detail tabs again. They can then
    ''' only be reached by double-clicking a row, which refills them.
    ''' </summary>
    Private Sub utcPGM_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles utcPGM.ActiveTabChanged
        Try
            Select Case EinAufrufArt
                Case enumAufurfArt.Bisher
                    If utcPGM.ActiveTab Is utcPGM.Tabs("BISHER") Then
                        utcPGM.Tabs("DATEN").Enabled = False
                        utcPGM.Tabs("ROHDATEN").Enabled = False
                    End If
            End Select
        Catch ex As Exception
            Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' A right-click on the end button shows the full text of the last analysed response, as long
    ''' as that text is not blank.
    ''' </summary>
    Private Sub btnEnde_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnEnde.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right AndAlso
               Inhalt_Innertext.Trim <> "" Then
                MessageBox.Show(Inhalt_Innertext)
            End If
        Catch ex As Exception
            Dim culFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Filled by Analyse from the root node. It stays empty until a response or a stored row has
    ''' been analysed.
    ''' </summary>
    Private Inhalt_Innertext As String = ""
End Class
