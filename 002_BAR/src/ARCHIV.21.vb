' Windows form that archives projects; it holds two ODBC connections and, for each table it
' touches, an adapter, a DataTable and usually a command builder. OpenAdapter gives the FIBUCH and
' GLADRES adapters a select command on the DBIBS connection, and OpenAdapterKAIBS gives every
' other adapter one on the KAIBS connection. Load hands control to L_START. Helper pairs copy
' values between DataRow fields and combo or numeric editor controls, treating DBNull and zero as
' empty. Closing the form closes both connections, and L_MUSTER reorders the characters of a
' number by the digit pattern in MUSTER.
Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Projekt_aktuell As String = ""
    Dim Me_Text As String = "Projektarchivierung aktiv [21.03.2022]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

#Region "INIT"

#Region "DATENBANK"
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Each table below follows one pattern: an adapter, the DataTable it fills, for most an
    ''' OdbcCommandBuilder, and for many a Boolean flag that starts False.
    ''' </summary>
    Dim daFIBUCH As New Odbc.OdbcDataAdapter
    Dim dtFIBUCH As New DataTable
    Dim cbFIBUCH As New Odbc.OdbcCommandBuilder
    Dim FIBUCH_fehlt As Boolean = False

    ''' <summary>
    ''' KASFIT has an adapter and table only, with no command builder or flag.
    ''' </summary>
    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder


    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder
    Dim kabprz_fehlt As Boolean = False

    Dim daKABPRA As New Odbc.OdbcDataAdapter
    Dim dtKABPRA As New DataTable
    Dim cbKABPRA As New Odbc.OdbcCommandBuilder
    Dim kabpra_fehlt As Boolean = False

    Dim daKABPRB As New Odbc.OdbcDataAdapter
    Dim dtKABPRB As New DataTable
    Dim cbKABPRB As New Odbc.OdbcCommandBuilder
    Dim kabprb_fehlt As Boolean = False

    Dim daKABPRI As New Odbc.OdbcDataAdapter
    Dim dtKABPRI As New DataTable
    Dim cbKABPRI As New Odbc.OdbcCommandBuilder
    Dim kabpri_fehlt As Boolean = False

    Dim daKABPRN As New Odbc.OdbcDataAdapter
    Dim dtKABPRN As New DataTable
    Dim cbKABPRN As New Odbc.OdbcCommandBuilder
    Dim kabprn_fehlt As Boolean = False

    Dim daKABPRT As New Odbc.OdbcDataAdapter
    Dim dtKABPRT As New DataTable
    Dim cbKABPRT As New Odbc.OdbcCommandBuilder
    Dim kabprt_fehlt As Boolean = False

    Dim daKABPOA As New Odbc.OdbcDataAdapter
    Dim dtKABPOA As New DataTable
    Dim cbKABPOA As New Odbc.OdbcCommandBuilder
    Dim kabpoa_fehlt As Boolean = False

    Dim daKABKOA As New Odbc.OdbcDataAdapter
    Dim dtKABKOA As New DataTable
    Dim cbKABKOA As New Odbc.OdbcCommandBuilder
    Dim kabkoa_fehlt As Boolean = False

    Dim daKABKTR As New Odbc.OdbcDataAdapter
    Dim dtKABKTR As New DataTable
    Dim cbKABKTR As New Odbc.OdbcCommandBuilder
    Dim kabktr_fehlt As Boolean = False

    Dim daKABULV As New Odbc.OdbcDataAdapter
    Dim dtKABULV As New DataTable
    Dim cbKABULV As New Odbc.OdbcCommandBuilder
    Dim kabulv_fehlt As Boolean = False

    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As New Odbc.OdbcCommandBuilder

    Dim daOKABPOS As New Odbc.OdbcDataAdapter
    Dim dtOKABPOS As New DataTable
    Dim cbOKABPOS As New Odbc.OdbcCommandBuilder

    Dim daKABPON As New Odbc.OdbcDataAdapter
    Dim dtKABPON As New DataTable
    Dim cbKABPON As New Odbc.OdbcCommandBuilder
    Dim kabpon_fehlt As Boolean = False

    Dim daKABPOT As New Odbc.OdbcDataAdapter
    Dim dtKABPOT As New DataTable
    Dim cbKABPOT As New Odbc.OdbcCommandBuilder
    Dim kabpot_fehlt As Boolean = False

    Dim daKABPOV As New Odbc.OdbcDataAdapter
    Dim dtKABPOV As New DataTable
    Dim cbKABPOV As New Odbc.OdbcCommandBuilder
    Dim kabpov_fehlt As Boolean = False

    Dim daKABTL As New Odbc.OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim cbKABTL As New Odbc.OdbcCommandBuilder

    Dim daKABEKT As New Odbc.OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim cbKABEKT As New Odbc.OdbcCommandBuilder

    Dim daKABMEK As New Odbc.OdbcDataAdapter
    Dim dtKABMEK As New DataTable
    Dim cbKABMEK As New Odbc.OdbcCommandBuilder
    Dim kabmek_fehlt As Boolean = False

    Dim daKABMET As New Odbc.OdbcDataAdapter
    Dim dtKABMET As New DataTable
    Dim cbKABMET As New Odbc.OdbcCommandBuilder
    Dim kabmet_fehlt As Boolean = False

    Dim daKABMED As New Odbc.OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim cbKABMED As New Odbc.OdbcCommandBuilder
    Dim kabmed_fehlt As Boolean = False

    Dim daKABME4 As New Odbc.OdbcDataAdapter
    Dim dtKABME4 As New DataTable
    Dim cbKABME4 As New Odbc.OdbcCommandBuilder
    Dim kabme4_fehlt As Boolean = False

    Dim daKABKTM As New Odbc.OdbcDataAdapter
    Dim dtKABKTM As New DataTable
    Dim cbKABKTM As New Odbc.OdbcCommandBuilder
    Dim kabktm_fehlt As Boolean = False

    Dim daKABAUS As New Odbc.OdbcDataAdapter
    Dim dtKABAUS As New DataTable
    Dim cbKABAUS As New Odbc.OdbcCommandBuilder
    Dim kabaus_fehlt As Boolean = False

    Dim daKABGOZ As New Odbc.OdbcDataAdapter
    Dim dtKABGOZ As New DataTable
    Dim cbKABGOZ As New Odbc.OdbcCommandBuilder
    Dim kabgoz_fehlt As Boolean = False

    Dim daKABBIE As New Odbc.OdbcDataAdapter
    Dim dtKABBIE As New DataTable
    Dim cbKABBIE As New Odbc.OdbcCommandBuilder
    Dim kabbie_fehlt As Boolean = False

    Dim daGLADRES As New Odbc.OdbcDataAdapter
    Dim dtGLADRES As New DataTable
    Dim cbGLADRES As New Odbc.OdbcCommandBuilder


#End Region
    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    Dim AnzahlHinweise As Integer = 0

    Dim letztesFeld As Boolean = False
    ''' <summary>
    ''' Starts True; ARCHIV_Paint clears it on the first paint and never sets it back.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Private TMP_DAT As String = ""

#End Region

    ''' <summary>The DBIBS tables (FIBUCH, GLADRES) are read through the DBIBS connection.</summary>
    Private Sub OpenAdapter()
        ' Each adapter gets a new command that carries only the connection, so CommandText must be
        ' set before the adapter is filled.
        For Each da As Odbc.OdbcDataAdapter In {daFIBUCH, daGLADRES}
            da.SelectCommand = New Odbc.OdbcCommand With {.Connection = cnnPGMDBIBS}
        Next
    End Sub
    ''' <summary>All other tables are read through the KAIBS connection.</summary>
    Private Sub OpenAdapterKAIBS()
        ' These 27 adapters plus the two in OpenAdapter are every adapter field of the form, so a
        ' new table adapter has to be added to one of the two lists.
        For Each da As Odbc.OdbcDataAdapter In {daKASFIT, daKABPRO, daKABPRZ, daKABPRA, daKABPRB, daKABPRI, daKABPRN, daKABPRT, daKABPOA, daKABKOA, daKABKTR, daKABULV, daKABPOS, daOKABPOS, daKABPON, daKABPOT, daKABPOV, daKABTL, daKABEKT, daKABMEK, daKABMET, daKABMED, daKABME4, daKABKTM, daKABAUS, daKABGOZ, daKABBIE}
            da.SelectCommand = New Odbc.OdbcCommand With {.Connection = cnnPGMKAIBS}
        Next
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' All three cases are empty, so every key still goes to the base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Control
            Case Keys.F2
            Case Keys.Enter
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                ' Only an Enter whose message LParam equals this fixed value is turned into a Tab
                ' and swallowed; any other Enter, and every other key, reaches the base handler.
                If CInt(msg.LParam) = 20080415 Then
                    SendKeys.Send("{TAB}")
                    Return True
                End If
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' DBNull turns into "" through ToString, so a null field clears the combo; otherwise the value
    ''' is converted with CInt, so a stored 12 selects 12.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Both a null field and a stored 0 show as 0 here, unlike the Integer and Long loaders, which
    ''' leave the editor empty.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' A stored 0 and a null field both leave the editor empty, so 7 loads as 7 but 0 loads as
    ''' Nothing.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Same rule as DB2UNEInteger, using CLng, so values beyond the Integer range load intact.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Any non-Nothing combo value is written with CInt; with no value, the field gets DBNull when
    ''' ue_DBNull is True, otherwise ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Zero counts as empty: an editor showing 0 with ue_DBNull False and ue_Wert 5 writes 5, so a
    ''' 0 loaded by DB2UNEDouble is not necessarily saved back as 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' The non-zero test uses CDbl while the stored value uses CInt, so 0.4 passes the test and is
    ''' then written as 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        ' Here the test itself uses CLng, so 0.4 rounds to 0 and takes the DBNull or ue_Wert
        ' branch.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' All start-up work is delegated to L_START.
    ''' </summary>
    Private Sub ARCHIV_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()


    End Sub

    ''' <summary>
    ''' ART "AUS" hides the bar; any other value resets it to 0, shows it, sets Maximum to V_MAX and
    ''' uses a step of 1, with colours taken from BAR_Global unless the themed look is chosen.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            If BAR_Global.UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

    Private Sub ARCHIV_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Shown as a dialog, the form closes itself from Load; its callers dispose it after
        ' ShowDialog, which still needs it when that close happens before the dialog loop runs.
        If Not Modal Then MyBase.Dispose()
        ' Closing an already closed connection raises no error, so both closes run whatever state
        ' the connections are in.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub
    Private Sub ARCHIV_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub


    Private Sub ARCHIV_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub
    Private Sub ARCHIV_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' A one-shot marker: only the first paint changes it.
        If StartMerker = True Then
            StartMerker = False
        End If

    End Sub


#Region "Fieldvariables"

    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim liste As String = ""
    Dim spalte As String = ""
    Dim datum_ As String = ""
    Dim uhrzei As String = ""
    Dim betrag As String = ""
    Dim satz As String = ""
    Dim l As Integer = 0
    Dim akt_pr As String = ""
    Dim Satzart_Alt As String = ""
    Dim GewerkeNummer As Integer = 0
    Dim Projekt_überschreiben As Boolean = False

    ''' <summary>
    ''' Each digit of MUSTER names a 1-based position in _nr, and those characters are joined in
    ''' pattern order. With _nr "12345" and MUSTER "321" the loop builds "321", then the fourth read
    ''' of MUSTER throws and the catch stores "321"; the tail "45" is appended to give "32145".
    ''' </summary>
    Private Sub L_MUSTER(ByRef _nr As String)

        If MUSTER = "" Then Exit Sub
        Dim Tmp1 As String = _nr
        Dim _nr_neu As String = ""
        Try
            _nr_neu = ""
            Dim tmpZ As Integer = 0
            ' Up to 21 pattern positions are read. The loop usually ends through an exception: a
            ' short pattern, a digit past the end of _nr, a 0 (index -1) or a non-digit character
            ' all throw and stop it there.
            Do
                If _nr_neu = "" Then
                    _nr_neu = _nr.Substring(CInt(CDbl(MUSTER.Substring(tmpZ, 1)) - 1), 1)
                Else
                    _nr_neu = _nr_neu & _nr.Substring(CInt(CDbl(MUSTER.Substring(tmpZ, 1)) - 1), 1)
                End If
                tmpZ = tmpZ + 1
            Loop Until tmpZ > 20
        Catch ex As Exception
            ' _nr is replaced only here, with whatever was built before the exception.
            _nr = _nr_neu
        End Try
        ' Characters of the original beyond the length built so far are kept in their original
        ' order after the reordered part.
        If _nr.Length < Tmp1.Length Then
            _nr = _nr & Tmp1.Substring(_nr_neu.Length, Tmp1.Length - _nr_neu.Length)
        End If
    End Sub

#End Region

End Class
