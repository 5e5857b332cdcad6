' Links address rows of the GLADRES table, reached over cnnPGM, to address rows of ORADGR, reached
' over cnnSDS, one pair at a time. The Load handler opens the SDS connection, then the program
' connection, and then InitPGM sets up the adapters and fills both grids with addresses not yet
' linked. Activating a left-hand row filters the right-hand grid by name or phone. btnOK_Click
' marks the GLADRES row through LOCK_ID and inserts the link, plus an optional keyword row, under
' one transaction per connection. btnListeAnzeigen_Click lists the marked addresses with their SDS
' counterpart, and btnArbeitsliste_Click exports that list to an Excel file.
Option Explicit On 
Option Strict On

Imports CYLARIA.ENTW.iBS
Imports System.IO
Imports sev.DTA
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Infragistics.Documents.Excel

Partial Public Class GLZUORDIBSSDS

    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Connection to the database holding GLADRES and FIPERS. It is opened in the Load handler from
    ''' cnnStrgDBIBS and closed in FormClosing.
    ''' </summary>
    Private cnnPGM As New OdbcConnection
    ''' <summary>
    ''' Connection to the SDS tables, opened with user SDS in both branches of the Load handler.
    ''' Every query on it puts QualifizierungSDS before the table names.
    ''' </summary>
    Private cnnSDS As New OdbcConnection

    ''' <summary>
    ''' Transaction on cnnPGM, set only while btnOK_Click writes. It is reset to Nothing after
    ''' commit or rollback, so it never outlives one click.
    ''' </summary>
    Private transPGM As OdbcTransaction = Nothing

    ''' <summary>
    ''' Carries the GLADRES update command built in InitPGM. Its select is replaced by LadeGLADRES,
    ''' and btnOK_Click calls Update to write the LOCK_ID change.
    ''' </summary>
    Private daGLADRES As New OdbcDataAdapter
    Private dtGLADRES As New DataTable

    ''' <summary>
    ''' Only reads ORADGR for the right-hand grid. No command builder is attached, so nothing is
    ''' written back through it.
    ''' </summary>
    Private daORADGR As New OdbcDataAdapter
    Private dtORADGR As New DataTable

    ''' <summary>
    ''' Has only an insert command. btnOK_Click adds exactly one new link row per click and saves it
    ''' with this adapter.
    ''' </summary>
    Private daORADGR_API As New OdbcDataAdapter
    Private dtORADGR_API As New DataTable

    ''' <summary>
    ''' Insert-only, like daORADGR_API. It receives the keyword row in btnOK_Click when SDS_OKWPID
    ''' is not blank.
    ''' </summary>
    Private daORADKW As New OdbcDataAdapter
    Private dtORADKW As New DataTable

    ''' <summary>
    ''' Read once in InitPGM from ORKWGR for SDS_KEY 'IBS'. A blank value makes btnOK_Click skip the
    ''' ORADKW insert.
    ''' </summary>
    Private SDS_OKWPID As String = ""
    ''' <summary>
    ''' Backing table of ugListe. Its five columns are created in InitPGM. btnListeAnzeigen_Click
    ''' fills IDENT, NAME1 and STATUS from GLADRES, and the two SDS columns row by row.
    ''' </summary>
    Private dtListe As New DataTable

    ''' <summary>
    ''' Schema prefix put before every SDS table name. The Load handler replaces it with SDS_Praefix
    ''' when that is not blank, before InitPGM runs its first SDS query.
    ''' </summary>
    Private QualifizierungSDS As String = "SDS."
    ''' <summary>
    ''' Stays True until the Load handler has finished without an exception.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' F1 opens help for this form, F7 and Escape close it, and F8 moves focus to btnOK and clicks
    ''' it. F8 is then still handed to the base class, because only the first two branches return
    ''' True.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = System.Windows.Forms.Keys.F1 Then

            Dim myGlobal As New telleRioGlobal
            myGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)

            Return True

        ElseIf keyData = System.Windows.Forms.Keys.F7 OrElse keyData = System.Windows.Forms.Keys.Escape Then

            Me.Close()
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.F8 Then

            Me.btnOK.Focus()
            Me.btnOK.PerformClick()

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    ''' <summary>
    ''' Turns Enter into Tab, but only when the message's LParam equals the fixed value compared
    ''' below; every other key goes to the base handler. After an exception the function returns
    ''' False, the default of blnReturn, so the key counts as not handled.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim blnReturn As Boolean

        Try

            If keyData = System.Windows.Forms.Keys.Enter Then

                If msg.LParam.ToInt32() = 18612225 Then

                    SendKeys.Send("{TAB}")
                    blnReturn = True

                    ' Exit Try skips the base call, so this Enter is consumed and only the Tab
                    ' sent by SendKeys reaches the control.
                    Exit Try

                End If

            End If

            blnReturn = MyBase.ProcessCmdKey(msg, keyData)

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)

        End Try

        Return blnReturn

    End Function

    ''' <summary>
    ''' Empties only the two grid tables; the insert tables dtORADGR_API and dtORADKW keep their
    ''' rows.
    ''' </summary>
    Private Sub ClearDaten()

        Try

            dtGLADRES.Rows.Clear()
            dtORADGR.Rows.Clear()

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Must run after both connections are open and QualifizierungSDS is final. It reads the
    ''' keyword id, prepares each adapter with a query whose rows are not kept, and binds the grids.
    ''' It then loads the real data through LadeGLADRES and LadeORADGR and creates the dtListe
    ''' columns. It returns False after reporting any exception, which makes the Load handler close
    ''' the form.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim CMD As OdbcCommand = Nothing
        Dim CMB1, CMB2, CMB3 As OdbcCommandBuilder

        Try

            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
            CMD = New OdbcCommand

            CMD.Connection = cnnSDS
            CMD.CommandText = "SELECT SDS_OKWPID FROM " & QualifizierungSDS & "ORKWGR WHERE SDS_KEY = 'IBS'"
            SDS_OKWPID = iBSStr(CMD.ExecuteScalar).TrimEnd
            ' The trimmed keyword id is appended to the ugSDS caption, so the user sees which id
            ' btnOK_Click will attach.
            ugSDS.Text = ugSDS.Text & " (Kennwort IBS=" & SDS_OKWPID & ")"
            CMD.Dispose()

            CMD = New OdbcCommand
            CMD.Connection = cnnPGM
            ' Any rows returned here are cleared by LadeGLADRES, so this Fill mainly gives
            ' dtGLADRES its columns. The command builder derives the update command from this
            ' plain GLADRES select.
            CMD.CommandText = "SELECT * FROM GLADRES WHERE FIRMA = -1"
            CMD.CommandType = CommandType.Text
            daGLADRES = New OdbcDataAdapter(CMD)
            CMB1 = New OdbcCommandBuilder(daGLADRES)
            ' True makes the generated parameters take the column names. The command is fetched
            ' here, before LadeGLADRES swaps in its own select.
            daGLADRES.UpdateCommand = CMB1.GetUpdateCommand(True)
            daGLADRES.Fill(dtGLADRES)
            ' XANZ_FIPERS is a computed count delivered by the LadeGLADRES query. Creating it now
            ' as Integer gives the column a fixed type and makes it exist before ugIBS is bound,
            ' since ugIBS_InitializeLayout looks it up by key.
            dtGLADRES.Columns.Add("XANZ_FIPERS", GetType(Integer))
            CMD.Dispose()

            CMD = New OdbcCommand
            CMD.Connection = cnnSDS
            ' As with GLADRES, LadeORADGR clears whatever this returns; the Fill defines the
            ' columns that ugSDS_InitializeLayout expects.
            CMD.CommandText = "SELECT * FROM " & QualifizierungSDS & "ORADGR WHERE SDS_OADPID = 'HJWHJWHJW'"
            CMD.CommandType = CommandType.Text
            daORADGR = New OdbcDataAdapter(CMD)
            daORADGR.Fill(dtORADGR)
            CMD.Dispose()

            CMD = New OdbcCommand
            CMD.Connection = cnnSDS
            ' btnOK_Click clears this table before adding its row, so the Fill only gives
            ' dtORADGR_API the columns that the insert command and NewRow need.
            CMD.CommandText = "SELECT * FROM " & QualifizierungSDS & "ORADGR_API WHERE SDS_OADPID = 'HJWHJWHJW'"
            CMD.CommandType = CommandType.Text
            daORADGR_API = New OdbcDataAdapter(CMD)
            CMB2 = New OdbcCommandBuilder(daORADGR_API)
            daORADGR_API.InsertCommand = CMB2.GetInsertCommand(True)
            daORADGR_API.Fill(dtORADGR_API)
            CMD.Dispose()

            CMD = New OdbcCommand
            CMD.Connection = cnnSDS
            ' Same scheme as ORADGR_API: the Fill supplies the schema for NewRow and the generated
            ' insert, and the rows are cleared before each save.
            CMD.CommandText = "SELECT * FROM " & QualifizierungSDS & "ORADKW WHERE SDS_OADPID = 'HJWHJWHJW'"
            CMD.CommandType = CommandType.Text
            daORADKW = New OdbcDataAdapter(CMD)
            CMB3 = New OdbcCommandBuilder(daORADKW)
            daORADKW.InsertCommand = CMB3.GetInsertCommand(True)
            daORADKW.Fill(dtORADKW)

            ' Binding triggers the grids' InitializeLayout handlers, which need the columns filled
            ' in above.
            ugIBS.DataSource = dtGLADRES
            ugSDS.DataSource = dtORADGR

            ' Both loaders clear and refill the tables already bound, so the grids pick up the
            ' rows without rebinding.
            LadeGLADRES()
            LadeORADGR()

            ' Default comparison field for ugIBS_AfterRowActivate. NAME1 filters on SDS_NAME1 and
            ' TEL filters on SDS_TELEFON.
            uosAbgleichFeld.Value = "NAME1"

            ' Only IDENT, NAME1 and STATUS come from the list query; SDS_NAME1 and SDS_KEY stay
            ' empty until a matching link is found.
            dtListe.Columns.Add("IDENT", GetType(Int64))
            dtListe.Columns.Add("NAME1", GetType(String))
            dtListe.Columns.Add("SDS_NAME1", GetType(String))
            dtListe.Columns.Add("SDS_KEY", GetType(String))
            dtListe.Columns.Add("STATUS", GetType(String))

            ugListe.DataSource = dtListe

            Return True

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)
            Return False

        Finally

            ' The last command, on ORADKW, is not disposed inside the Try, so it is released here;
            ' the earlier ones were already disposed.
            If CMD IsNot Nothing Then CMD.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Reloads dtGLADRES with every address not yet carrying the LOCK_ID value set by btnOK_Click,
    ''' so linked addresses drop out. The STATUS test is a string comparison: NULL, 'A' or 'M' pass,
    ''' while 'N' or 'X' do not. XANZ_FIPERS counts the FIPERS rows whose IDENT_ADRESSE points at
    ''' the address, for example 0 for an address without accounts. Returns False after reporting an
    ''' error.
    ''' </summary>
    Private Function LadeGLADRES() As Boolean

        Dim CMD As OdbcCommand = Nothing

        Try

            dtGLADRES.Rows.Clear()

            CMD = New OdbcCommand
            CMD.Connection = cnnPGM
            CMD.CommandText = "SELECT GLADRES.*, " & _
                "(SELECT COUNT(*) FROM FIPERS WHERE FIPERS.IDENT_ADRESSE = GLADRES.IDENT) AS XANZ_FIPERS " & _
                "FROM GLADRES " & _
                "WHERE (GLADRES.LOCK_ID IS NULL OR GLADRES.LOCK_ID <> 836883) " & _
                "  AND (GLADRES.STATUS IS NULL OR GLADRES.STATUS <= 'M')"
            CMD.CommandType = CommandType.Text
            ' Replacing SelectCommand leaves the update command from InitPGM in place, so
            ' daGLADRES still writes through it in btnOK_Click.
            daGLADRES.SelectCommand = CMD
            daGLADRES.Fill(dtGLADRES)

            ' Clearing the selection and the active row after a reload keeps btnOK_Click from
            ' acting on a row the user has not chosen again.
            If ugIBS.Rows.Count > 0 Then

                ugIBS.Selected.Rows.Clear()
                ugIBS.ActiveRow = Nothing

            End If

            Return True

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Reloads dtORADGR with the SDS addresses whose SDS_OADPID does not yet appear in ORADGR_API.
    ''' This is the counterpart of the LOCK_ID test in LadeGLADRES: once btnOK_Click inserts a link,
    ''' that address is left out of the next load. Returns False after reporting an error.
    ''' </summary>
    Private Function LadeORADGR() As Boolean

        Dim CMD As OdbcCommand = Nothing

        Try

            dtORADGR.Rows.Clear()

            CMD = New OdbcCommand
            CMD.Connection = cnnSDS
            CMD.CommandText = "SELECT * FROM " & QualifizierungSDS & "ORADGR " & _
                "WHERE ORADGR.SDS_OADPID NOT IN " & _
                "(SELECT DISTINCT SDS_OADPID FROM " & QualifizierungSDS & "ORADGR_API)"
            CMD.CommandType = CommandType.Text
            daORADGR.SelectCommand = CMD
            daORADGR.Fill(dtORADGR)

            If ugSDS.Rows.Count > 0 Then

                ugSDS.Selected.Rows.Clear()
                ugSDS.ActiveRow = Nothing

            End If

            Return True

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Returns the next free SDS_NR in ORADKW for the given SDS_OADPID. With existing numbers 0, 1
    ''' and 2, the MAX is 2 and the result is 3. The ODBC driver binds the ? marker by position, so
    ''' the parameter name has no effect.
    ''' </summary>
    Private Function MAX_SDS_NR(ue_SDS_OADPID As String) As Integer

        Dim CMD As New OdbcCommand
        Dim erg As String = ""

        Try

            CMD.Connection = cnnSDS
            CMD.CommandText = "SELECT MAX(SDS_NR) FROM " & QualifizierungSDS & "ORADKW WHERE SDS_OADPID = ?"
            CMD.CommandType = CommandType.Text
            CMD.Parameters.Add("SDS_OADPID", OdbcType.Char).Value = ue_SDS_OADPID

            erg = iBSStr(CMD.ExecuteScalar)

            ' A blank result starts numbering at 0; after a reported error the function also
            ' returns 0.
            If erg.Trim = "" Then

                Return 0

            Else

                Return iBSInt(erg) + 1

            End If

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)
            Return 0

        Finally

            CMD.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Opens cnnSDS first, then sets the table prefix, then opens cnnPGM and runs InitPGM. Any
    ''' failure, or a cancelled password prompt, closes the form.
    ''' </summary>
    Private Sub GLZUORDIBSSDS_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim PWT As GLZuordiBSSDSPW = Nothing   'Passwort Eingabe Fenster
        Dim myCrypt As iBSCrypt

        Try

            ' StartPosX and StartPosY are applied only when MitMenueProgramm is set.
            If iBSVariable.GLDLLVar.MitMenueProgramm Then Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)

            ' The firm number is formatted to three digits before the title, for example firm 5
            ' gives 'Firma 005 : ' followed by the old title.
            Me.Text = "Firma " & Format(iBSVariable.GLDLLVar.Firma, "000") & " : " & Me.Text

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            myCrypt = New iBSCrypt

            ' The stored SDS password is decrypted with the argument SDS. If that yields no text,
            ' the user is asked for the password instead.
            myCrypt.Entschluesseln(True, iBSStr(iBSVariable.GLDLLVar.SDS_Passwort), "SDS")

            If myCrypt.DecryptedString <> "" Then

                cnnSDS.ConnectionString = "uid=SDS;" &
                                          "dsn=" & iBSVariable.GLDLLVar.DBIBS_DSN & ";" &
                                          "pwd=" & myCrypt.DecryptedString
                cnnSDS.Open()

            Else

                PWT = New GLZuordiBSSDSPW

                ' Cancelling the prompt closes the form without opening either connection.
                If PWT.ShowDialog = Windows.Forms.DialogResult.OK Then

                    cnnSDS.ConnectionString = "uid=SDS;dsn=" & iBSVariable.GLDLLVar.DBIBS_DSN & ";pwd=" & PWT.utePW.Text
                    cnnSDS.Open()

                Else

                    Me.Close()
                    Exit Sub

                End If

            End If

            ' Must happen before InitPGM, because every SDS query there and later is built from
            ' QualifizierungSDS.
            If iBSStr(iBSVariable.GLDLLVar.SDS_Praefix) <> "" Then QualifizierungSDS = iBSVariable.GLDLLVar.SDS_Praefix

            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGM.Open()

            If InitPGM() = False Then

                Me.Close()
                Exit Sub

            End If

            iBSTranslate.iBSTranslateControl(Me)

            KeineEvents = False

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)
            Me.Close()

        Finally

            ' The prompt is disposed whether the connection opened, failed or was cancelled.
            If PWT IsNot Nothing Then

                PWT.Close()
                PWT.Dispose()

            End If

        End Try

    End Sub
    ''' <summary>
    ''' Tells the owner through myPGMEnde only for a non-modal form, then closes both connections.
    ''' Close also runs when Load ended early and a connection never opened, which OdbcConnection
    ''' permits.
    ''' </summary>
    Private Sub GLZUORDIBSSDS_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Me.Modal = False Then

            If myPGMEnde IsNot Nothing Then myPGMEnde.Invoke(Me.Name)

        End If

        cnnSDS.Close()
        cnnPGM.Close()

    End Sub

    ''' <summary>
    ''' Sends F1 to the form so ProcessDialogKey opens the help, keeping a single path for help.
    ''' </summary>
    Private Sub tsmiHilfeHilfe_Click(sender As System.Object, e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        SendKeys.Send("{F1}")
    End Sub

    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Narrows ugSDS to likely matches for the address just activated in ugIBS. All old filters are
    ''' cleared first, then one Contains condition is added on the SDS column chosen by
    ''' uosAbgleichFeld. For example, a NAME1 of 'Alpha  ' keeps only SDS rows whose SDS_NAME1
    ''' contains 'Alpha'. Any other field value leaves ugSDS unfiltered.
    ''' </summary>
    Private Sub ugIBS_AfterRowActivate(sender As Object, e As System.EventArgs) Handles ugIBS.AfterRowActivate

        Dim myFeld As String

        Try

            ' The filter row holds no address data and is skipped, as is the case with no active
            ' row.
            If ugIBS.ActiveRow Is Nothing OrElse ugIBS.ActiveRow.IsFilterRow = True Then Return

            ugSDS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()

            myFeld = iBSStr(uosAbgleichFeld.Value)

            Select Case myFeld

                Case "NAME1"

                    ugSDS.DisplayLayout.Bands(0).ColumnFilters("SDS_NAME1").FilterConditions.Add(FilterComparisionOperator.Contains,
                                                                                                 iBSStr(ugIBS.ActiveRow.Cells("NAME1").Value).Trim)
                Case "TEL"

                    ugSDS.DisplayLayout.Bands(0).ColumnFilters("SDS_TELEFON").FilterConditions.Add(FilterComparisionOperator.Contains,
                                                                                                   iBSStr(ugIBS.ActiveRow.Cells("TEL").Value).Trim)

            End Select

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Styles ugIBS with read-only cells, single-row selection, a filter row, sorting by NAME1, and
    ''' a value list that shows STATUS codes as text. Only the ten columns named in the Select Case
    ''' are visible; all others are hidden and kept out of the column chooser.
    ''' </summary>
    Private Sub ugIBS_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugIBS.InitializeLayout

        Dim UGN As CYLARIA.ENTW.iBS.iBSuGrid
        Dim ValueList1 As New Infragistics.Win.ValueList
        Dim Caption, Item, Daten As String
        Dim i As Integer
        Dim dtr As DataRow

        Caption = ""
        Item = ""

        UGN = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem

        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = AutoFitStyle.None
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize

        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        iBSuGrid_InitializeFilterRow(UGN)

        e.Layout.Bands(0).SortedColumns.Add("NAME1", False) 'ascending
        e.Layout.Bands(0).ScrollTipField = "NAME1"

        ' The ADR_STATUS parameter row supplies the status texts; without such a row no value list
        ' entries are added.
        dtr = DBZugriff.GetGLPARAM_1ROW(0, "ADR_STATUS", "*")

        If Not dtr Is Nothing Then

            Daten = dtr.Item("DATEN").ToString

            ' The loop ends only when Daten is blank, so each GetErstesItem call has to take its
            ' first entry off Daten and return it split into Caption and Item.
            Do While Daten.Trim <> ""

                GetErstesItem(Daten, Caption, Item)

                ' Keeps codes from 'A' to 'Z' in string order that have non-blank text. 'B' and
                ' 'AB' pass, while '1' and 'ZZ' do not.
                If Caption.Trim >= "A" AndAlso Caption.Trim <= "Z" AndAlso Item.Trim <> "" Then

                    ' The trimmed code is the stored value, and Item is the text displayed for it.
                    ValueList1.ValueListItems.Add(Caption.Trim, Item.TrimEnd)

                End If

            Loop

        End If

        For Each UGC As UltraGridColumn In e.Layout.Bands(0).Columns

            UGC.CellActivation = Activation.NoEdit

            Select Case UGC.Key.ToLower

                Case "ident"

                    UGC.Header.Caption = "Adr.Nr."
                    UGC.Width = 60
                    UGC.Format = "0"
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Adress-Nr."

                Case "name1"

                    UGC.Header.Caption = "Name 1"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Name 1"

                Case "name2"

                    UGC.Header.Caption = "Name 2"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Name 2"

                Case "str"

                    UGC.Header.Caption = "Straße"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Straße"

                Case "plz_str"

                    UGC.Header.Caption = "PLZ"
                    UGC.Width = 60
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Postleitzahl"

                Case "ort"

                    UGC.Header.Caption = "Ort"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Ort"

                Case "tel"

                    UGC.Header.Caption = "Telefon"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Telefon"

                Case "mc"

                    UGC.Header.Caption = "Matchcode"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Matchcode"

                Case "status"

                    UGC.Header.Caption = "Status"
                    UGC.Width = 100
                    UGC.ValueList = ValueList1
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Status"

                Case "xanz_fipers"

                    UGC.Header.Caption = "Anz.Konten"
                    UGC.Width = 60
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Anzahl zugeordneter Fibu-Konten"

                Case Else

                    UGC.Hidden = True
                    UGC.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

            End Select

        Next

        ' Positions are handed out in order 0, 1, 2 and so on, so the visible columns appear as
        ' listed. Each key must exist in dtGLADRES.
        i = 0

        e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("NAME2").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("STR").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("PLZ_STR").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("ORT").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("TEL").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("MC").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("STATUS").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("XANZ_FIPERS").Header.VisiblePosition = i : i += 1

        ' Fixing IDENT keeps the address number in view while scrolling sideways.
        e.Layout.Bands(0).Columns("IDENT").Header.Fixed = True

    End Sub
    ''' <summary>
    ''' Gives the SDS grid the same styling as ugIBS, sorted by SDS_NAME1. Its eight named columns
    ''' are visible, and SDS_OADPID is fixed at the left.
    ''' </summary>
    Private Sub ugSDS_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugSDS.InitializeLayout

        Dim UGN As CYLARIA.ENTW.iBS.iBSuGrid
        Dim i As Integer

        UGN = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem

        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = AutoFitStyle.None
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize

        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        iBSuGrid_InitializeFilterRow(UGN)

        e.Layout.Bands(0).SortedColumns.Add("SDS_NAME1", False) 'ascending
        e.Layout.Bands(0).ScrollTipField = "SDS_NAME1"

        For Each UGC As UltraGridColumn In e.Layout.Bands(0).Columns

            UGC.CellActivation = Activation.NoEdit

            Select Case UGC.Key.ToLower

                Case "sds_oadpid"

                    UGC.Header.Caption = "Adr.Nr."
                    UGC.Width = 100
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Adress-Nr."

                Case "sds_name1"

                    UGC.Header.Caption = "Name 1"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Name 1"

                Case "sds_name2"

                    UGC.Header.Caption = "Name 2"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Name 2"

                Case "sds_str"

                    UGC.Header.Caption = "Straße"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Straße"

                Case "sds_plz"

                    UGC.Header.Caption = "PLZ"
                    UGC.Width = 60
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Postleitzahl"

                Case "sds_ort"

                    UGC.Header.Caption = "Ort"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Ort"

                Case "sds_telefon"

                    UGC.Header.Caption = "Telefon"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Telefon"

                Case "sds_key"

                    UGC.Header.Caption = "Kennung"
                    UGC.Width = 150
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Kennung"

                Case Else

                    UGC.Hidden = True
                    UGC.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

            End Select

        Next

        i = 0

        ' Each key must exist in dtORADGR, which takes its columns from the ORADGR select in
        ' InitPGM and LadeORADGR.
        e.Layout.Bands(0).Columns("SDS_OADPID").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("SDS_NAME1").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("SDS_NAME2").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("SDS_STR").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("SDS_PLZ").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("SDS_ORT").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("SDS_TELEFON").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("SDS_KEY").Header.VisiblePosition = i : i += 1

        e.Layout.Bands(0).Columns("SDS_OADPID").Header.Fixed = True

    End Sub

    ''' <summary>
    ''' Shared by all three grids. The row-selector header button, which shows the filter image,
    ''' never opens the column chooser. The event is cancelled, also after an error, and a
    ''' Loesche_alle_Filter is created for the grid that raised it.
    ''' </summary>
    Private Sub ugFelder_BeforeColumnChooserDisplayed(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles ugIBS.BeforeColumnChooserDisplayed, ugSDS.BeforeColumnChooserDisplayed, ugListe.BeforeColumnChooserDisplayed

        Try

            Dim ugn As CYLARIA.ENTW.iBS.iBSuGrid
            Dim lof As Loesche_alle_Filter

            ugn = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
            lof = New Loesche_alle_Filter(ugn)

            e.Cancel = True

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)
            e.Cancel = True

        End Try

    End Sub

    ''' <summary>
    ''' A right click activates and selects the data row under the mouse, so handlers reading
    ''' ugIBS.ActiveRow, such as tsmiSFKT_FibuKonten_Click, act on the clicked row. Empty rows and
    ''' summary rows are ignored.
    ''' </summary>
    Private Sub ugIBS_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ugIBS.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim UIE As Infragistics.Win.UIElement = ugIBS.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
            If UIE IsNot Nothing Then

                Dim UGR As UltraGridRow = TryCast(UIE.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)
                If UGR IsNot Nothing Then

                    If UGR.IsEmptyRow = False AndAlso UGR.IsSummaryRow = False Then

                        UGR.Activated = True
                        UGR.Selected = True

                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the account dialog for the active ugIBS row, passing its IDENT, NAME1 and MC. Without
    ''' an active row nothing happens. The dialog is disposed in Finally, even after an error.
    ''' </summary>
    Private Sub tsmiSFKT_FibuKonten_Click(sender As Object, e As System.EventArgs) Handles tsmiSFKT_FibuKonten.Click

        Dim frmKonten As GLADRESSENKONTEN = Nothing

        Try

            If ugIBS.ActiveRow Is Nothing Then Exit Sub

            frmKonten = New GLADRESSENKONTEN
            frmKonten.EinIDENT = iBSLng(ugIBS.ActiveRow.Cells("IDENT").Value)
            frmKonten.EinNAME1 = iBSStr(ugIBS.ActiveRow.Cells("NAME1").Value).TrimEnd
            frmKonten.EinMC = iBSStr(ugIBS.ActiveRow.Cells("MC").Value).TrimEnd
            frmKonten.ShowDialog()

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)

        Finally

            If frmKonten IsNot Nothing Then

                frmKonten.Close()
                frmKonten.Dispose()

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Links the active ugIBS address to the active ugSDS address. Both rows must be real, visible
    ''' data rows; otherwise a message asks for one choice in each grid.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        Dim transSDS As OdbcTransaction = Nothing

        Try

            If ugIBS.ActiveRow Is Nothing OrElse ugIBS.ActiveRow.IsFilterRow = True OrElse ugIBS.ActiveRow.IsFilteredOut = True OrElse ugSDS.ActiveRow Is Nothing OrElse ugSDS.ActiveRow.IsFilterRow = True OrElse ugSDS.ActiveRow.IsFilteredOut = True Then

                MessageBox.Show("Bitte in beiden Tabellen jeweils eine Adresse auswählen!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            End If

            ' The LOCK_ID value marks the GLADRES row as linked. LadeGLADRES excludes rows with
            ' it, and btnListeAnzeigen_Click selects on it.
            ugIBS.ActiveRow.Cells("LOCK_ID").Value = 836883
            ' Update commits the cell edit into the DataRow and leaves it as the only modified row
            ' in dtGLADRES, so daGLADRES.Update writes just this address.
            ugIBS.ActiveRow.Update()

            ' Clearing first ensures that only the new link is in the table when Update runs.
            dtORADGR_API.Rows.Clear()

            Dim drADR_API As DataRow = dtORADGR_API.NewRow

            drADR_API.Item("SDS_OADPID") = iBSStr(ugSDS.ActiveRow.Cells("SDS_OADPID").Value)
            ' SDS_IDENT is 'I' followed by the iBS number, so IDENT 4711 gives 'I4711'.
            ' btnListeAnzeigen_Click searches with the same format.
            drADR_API.Item("SDS_IDENT") = "I" & iBSStr(ugIBS.ActiveRow.Cells("IDENT").Value)
            dtORADGR_API.Rows.Add(drADR_API)

            ' Cleared for the same reason as dtORADGR_API, so at most the one new keyword row is
            ' inserted.
            dtORADKW.Rows.Clear()

            If SDS_OKWPID.Trim <> "" Then

                Dim drKW As DataRow = dtORADKW.NewRow
                drKW.Item("SDS_OADPID") = iBSStr(ugSDS.ActiveRow.Cells("SDS_OADPID").Value)
                ' The next free number for this SDS address, computed by MAX_SDS_NR on cnnSDS
                ' before the transactions start.
                drKW.Item("SDS_NR") = MAX_SDS_NR(iBSStr(ugSDS.ActiveRow.Cells("SDS_OADPID").Value))
                drKW.Item("SDS_OKWPID") = SDS_OKWPID
                dtORADKW.Rows.Add(drKW)

            End If

            ' The writes run in this order: the lock in GLADRES, then the link, then the keyword.
            ' An exception in a later step rolls back the earlier writes and is reported.
            transPGM = cnnPGM.BeginTransaction
            transSDS = cnnSDS.BeginTransaction
            ' Each adapter command gets the transaction of its own connection; ODBC refuses to run
            ' a command on a connection with a pending transaction unless that transaction is set
            ' on the command.
            daGLADRES.UpdateCommand.Transaction = transPGM
            daORADGR_API.InsertCommand.Transaction = transSDS
            daORADKW.InsertCommand.Transaction = transSDS
            daGLADRES.Update(dtGLADRES)
            daORADGR_API.Update(dtORADGR_API)
            daORADKW.Update(dtORADKW)
            ' The SDS transaction is committed before the program database transaction.
            transSDS.Commit()
            transSDS = Nothing
            transPGM.Commit()
            transPGM = Nothing

            ' Hiding the two rows removes them from view without a reload; a later reload leaves
            ' them out anyway through LOCK_ID and ORADGR_API.
            ugIBS.ActiveRow.Hidden = True
            ugSDS.ActiveRow.Hidden = True

            MessageBox.Show("Adressen wurden zugeordnet.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception

            If transSDS IsNot Nothing Then transSDS.Rollback()
            If transPGM IsNot Nothing Then transPGM.Rollback()
            transSDS = Nothing
            transPGM = Nothing
            ' RejectChanges drops the LOCK_ID edit if dtGLADRES still holds it as a pending
            ' change.
            dtGLADRES.RejectChanges()
            Dim myError As New Fehlermeldung(New StackTrace, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the worklist of all addresses marked by btnOK_Click. One query on GLADRES fills
    ''' dtListe, then one SDS query per row looks up the linked SDS address. Unless uchkMitInaktiv
    ''' is checked, the same STATUS test as in LadeGLADRES applies. Errors are reported and leave
    ''' the rows filled so far.
    ''' </summary>
    Private Sub btnListeAnzeigen_Click(sender As System.Object, e As System.EventArgs) Handles btnListeAnzeigen.Click

        Dim CMD As OdbcCommand = Nothing               'Das Command für den Datenbereich
        Dim da As OdbcDataAdapter = Nothing            'Adapter zum Verknüpfen der Befehle/Daten mit der Datenbank
        Dim daSDS As OdbcDataAdapter = Nothing         'Adapter zum Verknüpfen der Befehle/Daten mit der Datenbank
        Dim dtSDS As New DataTable

        Try

            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the queries start.
            Windows.Forms.Application.DoEvents()

            dtListe.Rows.Clear()

            CMD = New OdbcCommand

            CMD.Connection = cnnPGM
            CMD.CommandText = "SELECT GLADRES.IDENT, RTRIM(GLADRES.NAME1) AS NAME1, " & _
                              "RTRIM(GLADRES.STATUS) AS STATUS " & _
                              "FROM GLADRES " & _
                              "WHERE GLADRES.LOCK_ID = 836883"
            If uchkMitInaktiv.Checked = False Then

                CMD.CommandText = CMD.CommandText & " AND (GLADRES.STATUS IS NULL OR GLADRES.STATUS <= 'M')"

            End If

            CMD.CommandType = CommandType.Text

            da = New OdbcDataAdapter(CMD)

            ' Fill maps the three selected columns onto the dtListe columns of the same names;
            ' SDS_NAME1 and SDS_KEY stay empty for now.
            da.Fill(dtListe)

            CMD.Dispose()

            For Each dr As DataRow In dtListe.Rows

                CMD = New OdbcCommand

                CMD.Connection = cnnSDS
                CMD.CommandText = "SELECT RTRIM(ORADGR.SDS_KEY) AS SDS_KEY, " & _
                                  "RTRIM(ORADGR.SDS_NAME1) AS SDS_NAME1 " & _
                                  "FROM " & QualifizierungSDS & "ORADGR " & _
                                  "LEFT JOIN " & QualifizierungSDS & "ORADGR_API ON ORADGR_API.SDS_OADPID = ORADGR.SDS_OADPID " & _
                                  "WHERE ORADGR_API.SDS_IDENT = ?"
                CMD.CommandType = CommandType.Text
                ' The search key has the 'I' plus IDENT form written by btnOK_Click.
                CMD.Parameters.Add("SDS_IDENT", OdbcType.Char).Value = "I" & iBSLng(dr.Item("IDENT"))

                daSDS = New OdbcDataAdapter(CMD)

                daSDS.Fill(dtSDS)

                ' Names are copied only when exactly one linked SDS address is found; none or
                ' several leave the two columns empty.
                If dtSDS.Rows.Count = 1 Then

                    dr.Item("SDS_NAME1") = iBSStr(dtSDS.Rows(0).Item("SDS_NAME1"))
                    dr.Item("SDS_KEY") = iBSStr(dtSDS.Rows(0).Item("SDS_KEY"))

                End If

                CMD.Dispose()
                daSDS.Dispose()
                ' dtSDS is reused for every row and Fill appends to it, so it must be emptied
                ' before the next lookup.
                dtSDS.Rows.Clear()

            Next

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)

        Finally

            Me.Cursor = Cursors.Default

            If da IsNot Nothing Then da.Dispose()

            If CMD IsNot Nothing Then CMD.Dispose()

        End Try

    End Sub
    ''' <summary>
    ''' Styles ugListe like the other grids, sorted by NAME1, with the same ADR_STATUS value list on
    ''' STATUS. The five dtListe columns are shown in a fixed order, starting with IDENT.
    ''' </summary>
    Private Sub ugListe_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugListe.InitializeLayout

        Dim UGN As CYLARIA.ENTW.iBS.iBSuGrid
        Dim ValueList1 As New Infragistics.Win.ValueList
        Dim Caption, Item, Daten As String
        Dim i As Integer
        Dim dtr As DataRow

        Caption = ""
        Item = ""

        UGN = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem

        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = AutoFitStyle.None
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize

        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        iBSuGrid_InitializeFilterRow(UGN)

        e.Layout.Bands(0).SortedColumns.Add("NAME1", False) 'ascending
        e.Layout.Bands(0).ScrollTipField = "NAME1"

        dtr = DBZugriff.GetGLPARAM_1ROW(0, "ADR_STATUS", "*")

        If Not dtr Is Nothing Then

            Daten = dtr.Item("DATEN").ToString

            Do While Daten.Trim <> ""

                GetErstesItem(Daten, Caption, Item)

                If Caption.Trim >= "A" AndAlso Caption.Trim <= "Z" AndAlso Item.Trim <> "" Then

                    ValueList1.ValueListItems.Add(Caption.Trim, Item.TrimEnd)

                End If

            Loop

        End If

        For Each UGC As UltraGridColumn In e.Layout.Bands(0).Columns

            UGC.CellActivation = Activation.NoEdit

            Select Case UGC.Key.ToLower

                Case "ident"

                    UGC.Header.Caption = "Adr.Nr. iBS"
                    UGC.Width = 80
                    UGC.Format = "0"
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "name1"

                    UGC.Header.Caption = "Name 1 iBS"
                    UGC.Width = 200
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "sds_name1"

                    UGC.Header.Caption = "Name 1 SDS"
                    UGC.Width = 200
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "sds_key"

                    UGC.Header.Caption = "Kennung SDS"
                    UGC.Width = 200
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Kennung SDS"

                Case "status"

                    UGC.Header.Caption = "Status iBS"
                    UGC.Width = 100
                    ' STATUS is shown through the status texts read above, not as the raw code.
                    UGC.ValueList = ValueList1
                    UGC.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    UGC.Header.ToolTipText = "Status iBS"

                Case Else

                    UGC.Hidden = True
                    UGC.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

            End Select

        Next

        i = 0

        e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("SDS_NAME1").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("SDS_KEY").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("STATUS").Header.VisiblePosition = i : i += 1

    End Sub

    ''' <summary>
    ''' Exports ugListe to a single worksheet and opens the saved file with the program that Windows
    ''' associates with .XLS.
    ''' </summary>
    Private Sub btnArbeitsliste_Click(sender As System.Object, e As System.EventArgs) Handles btnArbeitsliste.Click

        Dim wkb As New Workbook
        Dim sheet1 As Worksheet = Nothing

        Dim dtm As Date = ZeitMarke()
        Dim FileOutputName As String

        Try

            Me.Cursor = Cursors.WaitCursor

            sheet1 = wkb.Worksheets.Add("Zuordnung_iBS_SDS")

            xlsAusgabe.Export(ugListe, sheet1)

            ' GetTempFileName creates an empty .tmp file to reserve a unique name. That file is
            ' deleted, and its name is reused with the .XLS extension in the same folder.
            FileOutputName = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(FileOutputName)
            FileOutputName = System.IO.Path.GetDirectoryName(FileOutputName) & "\" & System.IO.Path.GetFileNameWithoutExtension(FileOutputName) & ".XLS"

            wkb.Save(FileOutputName, Nothing)

            Process.Start(FileOutputName)

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)

        Finally

            sheet1 = Nothing
            wkb = Nothing

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Switching between with and without inactive addresses empties the list, so it never shows
    ''' rows gathered under the other setting. btnListeAnzeigen must be pressed again.
    ''' </summary>
    Private Sub uchkMitInaktiv_CheckedChanged(sender As Object, e As System.EventArgs) Handles uchkMitInaktiv.CheckedChanged

        Try

            dtListe.Rows.Clear()

        Catch ex As Exception

            Dim myError As New Fehlermeldung(New StackTrace, ex)

        End Try

    End Sub
End Class
