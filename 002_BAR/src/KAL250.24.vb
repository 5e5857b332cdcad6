' Declares the state of a form that loads business data through two ODBC connections into many
' adapter and table pairs, sets control fonts, configures the DD_ART choice dropdown and drives
' printing. Load runs L_START and then translates the controls. The first Paint puts focus on
' DD_ART once, guarded by StartMerker, and Shown clears the status text. F5 stamps the selected
' print template with a comment and prints through L_DRUCKEN. F7 or Escape either cancels an
' active print or closes the form. FormClosed then releases the connections and notifies the menu,
' unless variant "250" is blocked.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports BAR.GL.iBSVariable
Imports BAR.BAR_Global
Imports BAR.GL
Imports BAR.KA
Imports combit.ListLabel27
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Runtime.InteropServices

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen..."
    '================================================================
    '===================>>> Stammberechtigungskarte <<<=============
    '================================================================
    '
    'Programmbezeichnung: KAL250  
    '================================================================
    '================================================================
    Private Me_Text As String = "250 Angebotsschreibung [15.05.2024]"
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''' <summary>
    ''' One of two connections kept open for the form's lifetime; both are closed only in
    ''' FormClosed, and only when variant "250" is not blocked.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private cnnPGMKAIBS As New Odbc.OdbcConnection

    Private x_pos As Integer = 0
    Private y_pos As Integer = 0


    Private daGLFIRMA As New OdbcDataAdapter
    Private dtGLFIRMA As New DataTable
    Private daGLRTFTEXT As New OdbcDataAdapter
    Private dtGLRTFTEXT As New DataTable
    Private daFISTAMM As New OdbcDataAdapter
    Private dtFISTAMM As New DataTable
    Private daGLADPOST As New OdbcDataAdapter
    Private dtGLADPOST As New DataTable
    Private daGLSL_UST As New OdbcDataAdapter
    Private dtGLSL_UST As New DataTable
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Private daKASTEX As New OdbcDataAdapter
    Private dtKASTEX As New DataTable
    Private daKABPRO As New OdbcDataAdapter
    Private dtKABPRO As New DataTable
    ''' <summary>
    ''' A command builder can generate insert, update and delete commands for its adapter; only the
    ''' KABPRO, KABPOS, KABPO1 and KABGOZ adapters are paired with one here.
    ''' </summary>
    Private cbKABPRO As New OdbcCommandBuilder
    Private daKABPRZ As New OdbcDataAdapter
    Private dtKABPRZ As New DataTable
    Private daKABPRN As New OdbcDataAdapter
    Private dtKABPRN As New DataTable
    Private daKABPRI As New OdbcDataAdapter
    Private dtKABPRI As New DataTable
    Private daKABPOS As New OdbcDataAdapter
    Private dtKABPOS As New DataTable
    Private cbKABPOS As New OdbcCommandBuilder
    Private daKABPO1 As New OdbcDataAdapter
    Private dtKABPO1 As New DataTable
    Private cbKABPO1 As New OdbcCommandBuilder
    Private daKABPOS_G As New OdbcDataAdapter
    Private dtKABPOS_G As New DataTable
    Private daKABTL As New OdbcDataAdapter
    Private dtKABTL As New DataTable
    Private daKABEKT As New OdbcDataAdapter
    Private dtKABEKT As New DataTable
    Private daKABMED As New OdbcDataAdapter
    Private dtKABMED As New DataTable
    Private daKASGEW As New OdbcDataAdapter
    Private dtKASGEW As New DataTable
    Private daKABGOZ As New OdbcDataAdapter
    Private dtKABGOZ As New DataTable
    Private cbKABGOZ As New OdbcCommandBuilder
    Private dtGW As New DataTable
    ''' <summary>
    ''' The row is created while the field initialises, so it takes dtGW's schema at that moment,
    ''' when the table has no columns yet.
    ''' </summary>
    Private drGW As DataRow = dtGW.NewRow


    '----------------> KAL200 Übernahme <--------------------------
    Private BAUAKTE_PROJEKT As String = ""
    Private P_TRE As Boolean = True
    ''' <summary>
    ''' True from construction until the first Paint, which clears it so the focus step there runs
    ''' exactly once.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private st5_akt As String = ""
    Private st4_akt As String = ""
    Private st3_akt As String = ""
    Private st2_akt As String = ""
    Private st1_akt As String = ""
    Private pos_akt As String = ""
    Private ind_akt As String = ""
    Private start_s5 As String = ""
    Private start_t5 As String = ""
    Private start_s4 As String = ""
    Private start_t4 As String = ""
    Private start_s3 As String = ""
    Private start_t3 As String = ""
    Private start_s2 As String = ""
    Private start_t2 As String = ""
    Private start_s1 As String = ""
    Private start_t1 As String = ""
    Private stufe1_fehlt As Boolean = False
    Private stufe2_fehlt As Boolean = False
    Private stufe3_fehlt As Boolean = False
    Private stufe4_fehlt As Boolean = False
    Private stufe5_fehlt As Boolean = False


    Private gp1 As Decimal = 0
    Private gp2 As Decimal = 0
    Private gp3 As Decimal = 0
    Private gp4 As Decimal = 0
    Private gp5 As Decimal = 0
    Private gpg As Decimal = 0
    Private gpn As Decimal = 0   ' jetzt NachlaßNachp
    Private gpn_org As Decimal = 0
    Private gpn_onl As Decimal = 0
    Private gpb As Decimal = 0
    Private gpm As Decimal = 0

    '================> EPAUF_NLA Ermitteln<===================
    Private epauf_knr(6) As String
    ''' <summary>
    ''' VB array bounds are inclusive, so these epauf arrays each hold seven elements, indices 0 to
    ''' 6.
    ''' </summary>
    Private epauf_kos(6) As Decimal
    Private epauf_stdaus As Boolean = False
    Private epauf_ver As String = ""
    Private epauf_vsu As Decimal = 0
    Private epauf_bez(6) As String


    Private mwst_satz As Decimal = 19
    Private NLStufe1 As Decimal = 0
    Private NLStufe2 As Decimal = 0
    Private NLStufe3 As Decimal = 0
    Private NLStufe4 As Decimal = 0
    Private NLStufe5 As Decimal = 0
    Private USStufe1 As Boolean = False
    Private USStufe2 As Boolean = False
    Private USStufe3 As Boolean = False
    Private USStufe4 As Boolean = False
    Private USStufe5 As Boolean = False

    Private Nachlass_Bez As String = ""
    Private Nachlass_Sum As Decimal = 0
    Private Nachlass_Pro As Decimal = 0
    Private poanz_merker As Integer = 0
    Private anzpo As Integer = 0
    Private AnzahlHinweise As Integer = 0
    Private AnzahlEP0 As Integer = 0
    Private AnzahlLV0 As Integer = 0

    Private LLDRUCK As DataSet = New DataSet
    Private LLDesignerAufrufen As Boolean = False


    ' Aktuelles Datum und aktuelle Uhrzeit

    Private Verbindung As String = "Position"
    Private bi_name1 As String = ""
    Private bh_name1 As String = ""
    Private pl_name1 As String = ""
    Private bi_name2 As String = ""
    Private bh_name2 As String = ""
    Private pl_name2 As String = ""
    Private bi_ort__ As String = ""
    Private bh_ort__ As String = ""
    Private pl_ort__ As String = ""
    Private bi_strase As String = ""
    Private bi_tel__ As String = ""
    Private bh_tel__ As String = ""
    Private pl_tel__ As String = ""
    Private bi_fax__ As String = ""
    Private bh_fax__ As String = ""
    Private pl_fax__ As String = ""
    Private bi_mail_ As String = ""
    Private bh_mail_ As String = ""
    Private pl_mail_ As String = ""

    Private mail_an As String = ""
    Private bh_anrede As String = ""
    Private bh_vname As String = ""
    Private bh_str As String = ""
    Private bh_plz As String = ""
    Private bh_lkz As String = ""
    Private bh_name3 As String = ""
    Private bh_name4 As String = ""

    ''' <summary>
    ''' Cleared after each print run and by F7, which uses it to tell whether to cancel a print or
    ''' close the form.
    ''' </summary>
    Private DruckenAktiv As Boolean = False
    Private ListeHtext As String = ""
    Private ListeAnfang As String = ""
    Private ListeEnde As String = ""
    Private dtKOPF As New DataTable
    Private dtPOSITION As New DataTable
    Private dtSTUSU As New DataTable
    Private dtANSCH As New DataTable
    Private dtPROTO As New DataTable
    Private drPROTO As DataRow = dtPROTO.NewRow
    Private dtBIETER As New DataTable

    Private AdressAuswahl(100) As String
    ''' <summary>
    ''' Holds eleven slots, 0 to 10; F5 fills slot 0 with the template name taken from DD_DV.
    ''' </summary>
    Private DruckVorlage(10) As String
    Private AnzahlAusdrucke As Integer = 0
    Private AnzahlMarkierterPositionen As Integer = 0
    Private Pfadname_Briefbogen As String = ""

    Private SummeZulage As Decimal = 0
    Private TextUeberschrift As String = ""
    Private IstKeinAuftrag As Boolean = True

    Private ad_text4 As String = ""
    Private ad_text5 As String = ""

    Private MerkerZulage As Boolean = True
    Private EPiWo As Boolean = False
    Private ZwiSum As Decimal = 0
    Private Anzahl_LVM As Integer = 0
    Private dtPOS As New DataTable
    Private drPOS As DataRow = dtPOS.NewRow
    Private EPAUF_RKA As String = ""
    Private Summe_NEP As Decimal = 0

    Private MerkerGewerk As String = ""

    Private ELO_KUBEZ1 As String = ""  ' Kurzbezeichnung1 von Eleman-Objekten
    Private ELO_KUBEZR As String = ""  ' Kurzbezeichnung1-Reverse von Eleman-Objekten
    Private ELO_ID As String = ""      ' ID1 von Eleman-Objekten

#End Region

#Region "Prozeduren..."

    ''' <summary>
    ''' Applies bold or regular 8-point Microsoft Sans Serif to the controls. "Bold" in SCHRIST
    ''' wins, and a checked tsm_SCHRIST forces bold otherwise. Only "Regular" with the item
    ''' unchecked gives regular, and any other SCHRIST value with the item unchecked leaves the
    ''' fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each b As Control In Me.Controls
                ' Me.Controls covers only the form's direct children, so H_FAK, H_UZEI1 and
                ' H_SEITE are assigned explicitly after each loop.
                b.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
            H_FAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            H_UZEI1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            H_SEITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Else

            If tsm_SCHRIST.Checked = True Then

                For Each b As Control In Me.Controls
                    b.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                Next

                H_FAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                H_UZEI1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                H_SEITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Else

                If SCHRIST = "Regular" Then

                    For Each b As Control In Me.Controls
                        b.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    Next
                    H_FAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    H_UZEI1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    H_SEITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shapes the first band of the DD_ART dropdown as a single level with one group, "T1". Every
    ''' column is made activate-only and placed in that group, and all columns except ART are
    ''' hidden. Any exception is passed to Fehlermeldung with the current stack frame instead of
    ''' propagating.
    ''' </summary>
    Private Sub DD_ART_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_ART.InitializeLayout
        ' Layout des Comboboxbandes ändern 
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' STILMÖGLICHKEITEN
            '************ BAND-Einstellungen * 

            band.LevelCount = 1  'nur eine Spalte soll hier gezeigt werden
            ' The group must exist before the column loop below assigns each column to
            ' band.Groups("T1").
            band.GroupHeadersVisible = False
            ' Groups
            band.Groups.Add("T1")


            e.Layout.GroupByBox.Hidden = True
            e.Layout.Bands(0).ColHeadersVisible = False
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            DD_ART.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
            DD_ART.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue

            ' Columns--------------------- 
            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each col In band.Columns

                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly

                col.Group = band.Groups("T1")
                ' The key is lowercased, so a column named "ART", "Art" or "art" all match this
                ' case.
                Select Case col.Key.ToLower
                    Case Is = "art"   ' ART
                        col.Header.Caption = "Wählen Sie die Angebotsart"
                        col.Header.ToolTipText = "Art: Angebot, Nebenangebot, Bietergemeinschaft..."

                        ' Gives the single visible column the dropdown's full width;
                        ' ResizeAllColumns above then fits it to the available space.
                        col.Width = DD_ART.Width

                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                        col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

                        col.Level = 0

                    Case Else
                        col.Hidden = True
                End Select

            Next

            ' Reihenfolge der sichtbaren Spalten festlegen
            Dim i As Integer = 0
            ' Looked up by the exact key "ART"; the lowercase match above only decides visibility
            ' and styling, not this lookup.
            e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = i
            i = i + 1

            ' Die Textfarbe der Nebengewerke rot färben
            ' Texthintergrund der LV-Kopfpositionen und LV-Ausgabepositionen einfärben
            Dim ZEILEN_FTAU_Y_N As Boolean = False
            Dim ZEILEN_FTAU_FARBE As Color = Color.Red

            ' With ZEILEN_FTAU_Y_N fixed at False, the loop runs without changing any row's
            ' colour.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.DD_ART.Rows
                If ZEILEN_FTAU_Y_N = True Then
                    row.Cells("TYP").Appearance.ForeColor = ZEILEN_FTAU_FARBE
                End If
            Next

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(0))
            Dim fehler As New Fehlermeldung(st, ex, False)

        End Try

    End Sub

    Private Sub KAL250_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Focus is set on the first paint rather than in Load, so DD_ART receives it once the form is
    ''' actually visible; every later repaint leaves immediately.
    ''' </summary>
    Private Sub KAL250_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If StartMerker = False Then
            Exit Sub
        Else
            StartMerker = False
            DD_ART.Focus()
        End If

    End Sub

    Private Sub KAL250_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' L_START runs before translation, so controls it creates or fills are translated as well.
        L_START()

        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' When "250" appears anywhere in VerboteneVarianten, the method returns at once, skipping the
    ''' button flash, L_SETZE_VG, the connection closes and the menu notification.
    ''' </summary>
    Private Sub KAL250_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If VerboteneVarianten.IndexOf("250") >= 0 Then
            Exit Sub
        End If
        ' Flashes F7 for 100 ms with a forced Refresh so the colour change is drawn before the
        ' pause.
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()

        Try
            ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
            If Not Me.Modal Then Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

            ' Only a non-modal form reports its end to AppVar.MENU through PGMEnde with the form's
            ' name. Any exception in this block is swallowed, so closing always completes.
            If Me.Modal = False Then
                If Not AppVar.MENU Is Nothing Then
                    With AppVar.MENU
                        .PGMEnde(Me.Name)
                    End With

                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    ''' <summary>
    ''' Routes F5, F7, Escape and F8 to the matching button by focusing it and calling PerformClick.
    ''' Returning True marks the key as handled. The Control and End keys, like every other key,
    ''' fall through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then ' Abbruch
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
            'Blättern zum ende


        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Return becomes a Tab only when the message's LParam equals this exact value; every other
    ''' Return press takes the normal base path.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Prints once per click with the template chosen in DD_DV. The count is reset to 0 and then
    ''' raised to 1 before L_DRUCKEN runs. Afterwards the print flag is cleared and the progress
    ''' display is switched off.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        ' Set before L_DRUCKEN so the print run sees it.
        LLDesignerAufrufen = True

        AnzahlAusdrucke = 0

        Dim BE As Color = F5.BackColor
        F5.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F5.BackColor = BE

        Try
            ' Splits on the "-->" marker and keeps the part before it, for example
            ' "ANGEBOT-->Text" gives "ANGEBOT"; a value without the marker is kept whole.
            Dim tempArray() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            Dim LLK As New GL.LLKommentar
            Dim p2 As String = ""
            ' Now is turned into a string in the current culture. The substrings take characters 0
            ' to 9 and 11 to 15, so a form such as "15.05.2024 14:30:00" yields "15.05.2024" and
            ' "14:30".
            Dim dt As String = DateTime.Now
            ' The history comment goes into <DRUCKVORLAGEN>\<text before "-->">.LST. Any
            ' failure here is swallowed, so printing continues without the stamp.
            LLK.SchreibeKommentar(BAR_Global.DRUCKVORLAGEN & "\" & tempArray(0) & ".LST",
                                  GL.iBSVariable.GLDLLVar.LL_LicensingInfo,
                            "[" & AppVar.BENUTZER & " · " & dt.Substring(0, 10) & " · " & dt.Substring(11, 5) & "]",
                              p2)
        Catch ex As Exception

        End Try
        ' Derives the template name again for printing. If the split throws, the raw DD_DV value
        ' is used instead, so printing still proceeds.
        Try
            DruckVorlage(0) = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)(0)
        Catch ex As Exception
            DruckVorlage(0) = DD_DV.Value
        End Try
        Me.AnzahlAusdrucke += 1

        L_DRUCKEN()

        Me.DruckenAktiv = False
        L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Flashes F7 for 100 ms. While a print is active, a press only clears DruckenAktiv and the
    ''' form stays open; otherwise it closes the form, which runs FormClosed.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        If DruckenAktiv = True Then
            DruckenAktiv = False

        Else
            Me.Close()
        End If
    End Sub

#End Region


End Class
