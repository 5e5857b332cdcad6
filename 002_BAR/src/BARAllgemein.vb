' Holds the program-wide session state of BAR and the routines that refresh it when the company
' changes. AppVariable and AppFarben keep every value in Shared fields, so each New instance reads
' and writes the same state, including the instances the module and iBSFunktionen hold as fields;
' many AppVariable setters also copy the value into GL.iBSVariable.GLDLLVar. AppFarben.LeseFARBEN
' loads the colours and two display flags from the GLEINSTELL settings of AppVariable.BENUTZER, so
' the user must be set first. After FIRMA changes, FirmenWechsel_BenutzerFirma reloads company
' name, colour, admin flag and menu name, and FirmenWechsel_AusiBSMENU then applies them to the
' menu form. CheckDruDatNurBenutzer combines a print parameter and the user's ADFAUSER row to
' decide whether printing is limited to the user's own data.
Imports System.Data
Imports System.Data.Odbc
Imports GL.GLModule
Imports System.Windows.Forms
Imports System.IO

''' <summary>
''' All colour values live in Shared fields, so a colour loaded by LeseFARBEN through one instance
''' is visible through every other AppFarben instance.
''' </summary>
Public Class AppFarben
    ' -------------------------------------------------------------------------------------------
    ' AppFarben - Klasse zum Lesen der FARBEN aus der GL-Tabelle GLEINSTELL
    ' -------------------------------------------------------------------------------------------
    Dim AppVar As AppVariable = New AppVariable()
    '
    Private Shared AppF_SuchFeld As String = "Yellow"
    ''' <summary>
    ''' "_nothing_" is the start value for the zebra and group colours and also the fallback
    ''' LeseFARBEN passes for them, so callers get this marker text rather than an empty string when
    ''' no colour is configured.
    ''' </summary>
    Private Shared AppF_Ueber0 As String = "_nothing_"
    Private Shared AppF_Ueber1 As String = "_nothing_"
    Private Shared AppF_Zebra1 As String = "_nothing_"
    Private Shared AppF_Zebra2 As String = "_nothing_"
    Private Shared AppF_Summe As String = "Gold"
    ' -------------------------------------------------------------------------------------------
    Public Sub New()
    End Sub
    ' -------------------------------------------------------------------------------------------
    Public Sub New(ByVal ue_VB_EINST As String) ' von Login mit dem Einstellstring mit iBS_VB_EINST aufgerufen

        ' Only AppVariable.BENUTZER decides whose settings are read, so the user must already be
        ' stored in AppVariable when this constructor runs.
        LeseFARBEN(AppVar.BENUTZER)          ' Suchfarbe, Zebra usw. aus GLEINSTELL holen

    End Sub
    ' -------------------------------------------------------------------------------------------
    Public Sub LeseFARBEN(
        ByVal ue_BENUTZER As String
    )
        Dim dtGL_FARBEN As DataTable = New DataTable()
        Dim ue_FARBEN As String = ""
        Dim gl_returncode As Integer

        Dim DB_Zugriff As DB_Zugriff = New DB_Zugriff

        ' First looks for the FARBEN entry of this user; the row count, not gl_returncode, decides
        ' what happens next.
        DB_Zugriff.GET_GLEINSTELL(0, "FARBEN", "*", ue_BENUTZER,
                                   dtGL_FARBEN, gl_returncode)

        ' No user-specific entry: the lookup is repeated with "*" as the user, which gives the
        ' common entry that applies to all users.
        If dtGL_FARBEN.Rows.Count = 0 Then
            DB_Zugriff.GET_GLEINSTELL(0, "FARBEN", "*", "*",
                                       dtGL_FARBEN, gl_returncode)
        End If

        ' Only the DATEN column of the first row is used. If neither lookup found a row, ue_FARBEN
        ' stays empty and that empty string is what each LX_Wert call below parses.
        If dtGL_FARBEN.Rows.Count > 0 Then
            ue_FARBEN = dtGL_FARBEN.Rows(0).Item("DATEN").ToString()
        End If

        ' The third argument of each call is the fallback for that key and matches the start value
        ' of the Shared field it fills.
        AppF_Zebra1 = GL.GLModule.LX_Wert(ue_FARBEN, "ZEBRA1", "_nothing_")
        AppF_Zebra2 = GL.GLModule.LX_Wert(ue_FARBEN, "ZEBRA2", "_nothing_")
        AppF_Ueber0 = GL.GLModule.LX_Wert(ue_FARBEN, "UEBER0", "_nothing_")
        AppF_Ueber1 = GL.GLModule.LX_Wert(ue_FARBEN, "UEBER1", "_nothing_")
        AppF_Summe = GL.GLModule.LX_Wert(ue_FARBEN, "SUMME", "Gold")
        AppF_SuchFeld = GL.GLModule.LX_Wert(ue_FARBEN, "SUCHEN", "Yellow")

        ' Only the exact text "JA" turns the flag on; any other value, including the fallback
        ' "NEIN", switches it off. The result is written into AppVariable, not into this class.
        If GL.GLModule.LX_Wert(ue_FARBEN, "VOREINPDF", "NEIN") = "JA" Then
            AppVar.VoreinPDF = True
        Else
            AppVar.VoreinPDF = False
        End If

        ' Same rule as VOREINPDF: only "JA" sets SuchzeileInGrid, anything else clears it.
        If GL.GLModule.LX_Wert(ue_FARBEN, "SUCHZEILEINGRID", "NEIN") = "JA" Then
            AppVar.SuchzeileInGrid = True
        Else
            AppVar.SuchzeileInGrid = False
        End If

    End Sub


    ' -------------------------------------------------------------------------------------------
    ' Eigenschaften dieser Klasse
    '
    Property SuchFeld() As String          ' Farbe eines Suchfeldes
        Get
            Return AppF_SuchFeld
        End Get
        Set(ByVal value As String)
            ' Setters write the Shared field, so a colour set here applies to every instance until
            ' the next LeseFARBEN call overwrites it.
            AppF_SuchFeld = value
        End Set
    End Property

    Property Zebra1() As String            ' Zebra-Farbe 1
        Get
            Return AppF_Zebra1
        End Get
        Set(ByVal value As String)
            AppF_Zebra1 = value
        End Set
    End Property

    Property Zebra2() As String            ' Zebra-Farbe 2
        Get
            Return AppF_Zebra2
        End Get
        Set(ByVal value As String)
            AppF_Zebra2 = value
        End Set
    End Property

    Property Ueber0() As String            ' Gruppenfarbe 0
        Get
            Return AppF_Ueber0
        End Get
        Set(ByVal value As String)
            AppF_Ueber0 = value
        End Set
    End Property

    Property Ueber1() As String            ' Gruppenfarbe 1
        Get
            Return AppF_Ueber1
        End Get
        Set(ByVal value As String)
            AppF_Ueber1 = value
        End Set
    End Property

    Property Summe() As String             ' Summenfarbe
        Get
            Return AppF_Summe
        End Get
        Set(ByVal value As String)
            AppF_Summe = value
        End Set
    End Property

End Class
' #####################################################################################################
Public Class AppVariable
    ' -------------------------------------------------------------------------------------------
    ' Variable zur Geltungsbereichserweiterung für ein eigenes Programm
    ' -------------------------------------------------------------------------------------------
    Private Shared AppV_MENU As iBSMENU = Nothing
    ''' <summary>
    ''' Every backing field of AppVariable is Shared, so all instances, whether created with New()
    ''' or New("INIT"), share one set of values for the whole process.
    ''' </summary>
    Private Shared AppV_LOGIN_STATUS As String = ""   ' Status enthält die Liste der ausführbaren Programme
    Private Shared AppV_PROGRAMM As String = ""       ' Name des gerade laufenden Programms
    Private Shared AppV_VerfahrenVersion As String = ""

    ''' <summary>
    ''' No initialiser: LOGIN_XML returns Nothing, not an empty string, until it is assigned.
    ''' </summary>
    Private Shared AppV_LOGIN_XML As String
    '
    Private Shared AppV_DBIBS_DSN As String = ""
    Private Shared AppV_DBIBS_USER As String = ""
    Private Shared AppV_DBIBS_PWD As String = ""
    Private Shared AppV_DBIBS_DBTYP As String = ""
    '
    Private Shared AppV_KAIBS_DSN As String = ""
    Private Shared AppV_KAIBS_USER As String = ""
    Private Shared AppV_KAIBS_PWD As String = ""
    ''' <summary>
    ''' Fixed procedure code with no setter; INIT copies it to GLDLLVar and both ADFAUSER queries in
    ''' this file use it as their VERFAHREN filter.
    ''' </summary>
    Private Shared AppV_VERFAHREN As String = "KA"             ' Konstante
    '                                       
    Private Shared AppV_BENUTZER As String = ""
    Private Shared AppV_BENUTZERNAME As String = ""
    Private Shared AppV_ADMINISTRATOR As Boolean = False
    Private Shared AppV_LayoutVerwalten As Boolean = True
    '
    Private Shared AppV_FIRMA As Integer = 0
    Private Shared AppV_BEZ_FIRMA As String = ""
    Private Shared AppV_FIRMAFARBE As String = ""
    Private Shared AppV_FA_BEBU As Integer = 0
    '
    Private Shared AppV_MENNAME As String = "1"
    '
    Private Shared AppV_dsiBS As New DataSet
    ''' <summary>
    ''' The ADUSER and ADFAUSER queries in this file connect with cnnStrgDBIBS only; DSN, user and
    ''' password are kept as separate values.
    ''' </summary>
    Private Shared AppV_cnnStrgDBIBS As String = ""
    Private Shared AppV_cnnStrgKAIBS As String = ""
    '
    Private Shared AppV_KA_HOME As String = ""               ' Ab Firmenwechsel aus der Firma
    Private Shared AppV_GKA_TMP As String = ""            ' Aus GKA/tmp
    ''' <summary>
    ''' Also without initialiser, so IBS_HOME returns Nothing until set.
    ''' </summary>
    Private Shared AppV_IBS_HOME As String              ' initiale DBLIB-DLL oder Setting
    '
    Private Shared AppV_Sprache As String = "D"
    Private Shared AppV_PfadDruckDir As String = ""
    Private Shared AppV_PfadXLSVorlagen As String = ""
    Private Shared AppV_PfadDokumente As String = ""
    Private Shared AppV_PfadLLVorlagen As String = ""
    Private Shared AppV_PfadLL_DLL As String = ""
    Private Shared AppV_PfadVDaten As String = ""
    Private Shared AppV_PfadTemp As String = ""
    Private Shared AppV_DokuVerzeichnis As String = ""
    '
    Private Shared AppV_LL_MitDesigner As Boolean = False
    Private Shared AppV_LL_LicensingInfo As String = ""
    '
    Private Shared AppV_FIGRP As String = "GLOBAL"            ' Für MAGIC_GL1
    Private Shared AppV_FIGRP_SL_UST As String = "GLOBAL"     ' Für Zusammenfassene Meldung SL UST
    Private Shared AppV_FIGRP_ZB As String = "GLOBAL"         ' Für Zahlungsbedingungen
    '
    Private Shared AppV_dsVDaten As New DataSet
    '
    Private Shared AppV_BackgroundAktiv As Boolean = False
    Private Shared AppV_BackgroundAktivText As String = ""
    '
    Private Shared AppV_VoreinPDF As Boolean
    '
    Private Shared AppV_SuchzeileInGrid As Boolean

    Private Shared AppV_ArchivSystem As String = ""
    Private Shared AppV_ArchivSystemEXE As String = ""

    ' -------------------------------------------------------------------------------------------
    Public Sub New()        ' Standardkonstruktor
    End Sub
    ' -------------------------------------------------------------------------------------------
    Public Sub New(ByVal ue_art As String) ' Parameter INIT
        ' -------------------------------------------------------------------------------------------
        If ue_art = "INIT" Then
            Call GL.iBSVariable.InitGLDLLVar() ' Die globale Variable oGLVar in iBSGLVariable wird initialisiert
            ' Runs right after InitGLDLLVar because it writes into the GLDLLVar object that call
            ' prepares; setters below that mirror into GLDLLVar rely on the same object.
            GL.iBSVariable.GLDLLVar.VERFAHREN = AppV_VERFAHREN

            ' This is the only place the licensing text is assigned, since LL_LicensingInfo has no
            ' setter; if no INIT instance is ever created it stays empty.
            AppV_LL_LicensingInfo = "<LL_LICENSE_KEY>"

            GL.iBSVariable.GLDLLVar.LL_LicensingInfo = AppV_LL_LicensingInfo
        End If
    End Sub
    ' -------------------------------------------------------------------------------------------
    Property MENU() As iBSMENU                          ' Menu-Form
        Get
            Return AppV_MENU
        End Get
        Set(ByVal value As iBSMENU)
            AppV_MENU = value
        End Set
    End Property
    Property LOGIN_STATUS() As String                            ' Status enthält die Liste der ausführbaren Programme
        Get
            Return AppV_LOGIN_STATUS
        End Get
        Set(ByVal value As String)
            AppV_LOGIN_STATUS = value
        End Set
    End Property
    Property PROGRAMM() As String                               ' Name des gerade laufenden Programms
        Get
            Return AppV_PROGRAMM
        End Get
        Set(ByVal value As String)
            ' Stored upper-cased, e.g. "bar01" becomes "BAR01", so readers compare against
            ' upper-case names; a Nothing value would throw a NullReferenceException in ToUpper.
            AppV_PROGRAMM = value.ToUpper()
        End Set
    End Property
    Property VerfahrenVersion() As String
        Get
            Return AppV_VerfahrenVersion
        End Get
        Set(ByVal value As String)
            AppV_VerfahrenVersion = value
        End Set
    End Property
    Property LOGIN_XML() As String
        Get
            Return AppV_LOGIN_XML
        End Get
        Set(ByVal value As String)
            AppV_LOGIN_XML = value
        End Set
    End Property
    ''' <summary>
    ''' Shared, so it can be used as AppVariable.Sprache without an instance; the setter also pushes
    ''' the language into GLDLLVar.
    ''' </summary>
    Shared Property Sprache() As String
        Get
            Return AppV_Sprache
        End Get
        Set(ByVal value As String)
            AppV_Sprache = value
            GL.iBSVariable.GLDLLVar.Sprache = value

        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property DBIBS_DSN() As String
        Get
            Return AppV_DBIBS_DSN
        End Get
        Set(ByVal value As String)
            AppV_DBIBS_DSN = value
        End Set
    End Property
    Property DBIBS_USER() As String
        Get
            Return AppV_DBIBS_USER
        End Get
        Set(ByVal value As String)
            AppV_DBIBS_USER = value
            ' User and database type are mirrored into GLDLLVar, while DSN and password are kept
            ' only in this class.
            GL.iBSVariable.GLDLLVar.DBIBS_USER = value
        End Set
    End Property
    Property DBIBS_PWD() As String
        Get
            Return AppV_DBIBS_PWD
        End Get
        Set(ByVal value As String)
            AppV_DBIBS_PWD = value
        End Set
    End Property
    Property DBIBS_DBTYP() As String
        Get
            Return AppV_DBIBS_DBTYP
        End Get
        Set(ByVal value As String)
            AppV_DBIBS_DBTYP = value
            GL.iBSVariable.GLDLLVar.DBIBS_DBTYP = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property KAIBS_DSN() As String
        Get
            Return AppV_KAIBS_DSN
        End Get
        Set(ByVal value As String)
            AppV_KAIBS_DSN = value
        End Set
    End Property
    Property KAIBS_USER() As String
        Get
            Return AppV_KAIBS_USER
        End Get
        Set(ByVal value As String)
            AppV_KAIBS_USER = value
        End Set
    End Property
    Property KAIBS_PWD() As String
        Get
            Return AppV_KAIBS_PWD
        End Get
        Set(ByVal value As String)
            AppV_KAIBS_PWD = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Public ReadOnly Property VERFAHREN As String
        Get
            Return AppV_VERFAHREN
        End Get
    End Property
    ' -------------------------------------------------------------------------------------------
    Shared Property FIRMA() As Integer
        Get
            Return AppV_FIRMA
        End Get
        Set(ByVal value As Integer)
            AppV_FIRMA = value
            ' The iBSFirmenWechsel subs and the print check read FIRMA, so it must hold the new
            ' company before FirmenWechsel_BenutzerFirma is called.
            GL.iBSVariable.GLDLLVar.Firma = value
        End Set
    End Property
    Shared Property BEZ_FIRMA() As String
        Get
            Return AppV_BEZ_FIRMA
        End Get
        Set(ByVal value As String)
            AppV_BEZ_FIRMA = value
            ' Stored in GLDLLVar under the name Firmenname.
            GL.iBSVariable.GLDLLVar.Firmenname = value
        End Set
    End Property
    Property FirmaFarbe() As String
        Get
            Return AppV_FIRMAFARBE
        End Get
        Set(ByVal value As String)
            ' Holds a colour name as text; FirmenWechsel_AusiBSMENU turns it into a Color with
            ' Color.FromName.
            AppV_FIRMAFARBE = value
        End Set
    End Property
    Property FA_BEBU() As Integer
        Get
            Return AppV_FA_BEBU
        End Get
        Set(ByVal value As Integer)
            AppV_FA_BEBU = value
        End Set
    End Property
    Shared Property BENUTZER() As String
        Get
            Return AppV_BENUTZER
        End Get
        Set(ByVal value As String)
            AppV_BENUTZER = value
            ' The user name feeds LeseFARBEN and the ADUSER and ADFAUSER queries, besides being
            ' mirrored into GLDLLVar.
            GL.iBSVariable.GLDLLVar.Benutzer = value
        End Set
    End Property
    Shared Property BENUTZERNAME() As String
        Get
            Return AppV_BENUTZERNAME
        End Get
        Set(ByVal value As String)
            AppV_BENUTZERNAME = value
            GL.iBSVariable.GLDLLVar.Benutzername = value
        End Set
    End Property
    Shared Property ADMINISTRATOR() As Boolean
        Get
            Return AppV_ADMINISTRATOR
        End Get
        Set(ByVal value As Boolean)
            ' Not mirrored into GLDLLVar. FirmenWechsel_BenutzerFirma resets it to False and sets
            ' it again from ADUSER or ADFAUSER on each company switch.
            AppV_ADMINISTRATOR = value
        End Set
    End Property
    Shared Property LayoutVerwalten() As Boolean
        Get
            Return AppV_LayoutVerwalten
        End Get
        Set(ByVal value As Boolean)
            AppV_LayoutVerwalten = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property MENNAME() As String
        Get
            Return AppV_MENNAME
        End Get
        Set(ByVal value As String)
            AppV_MENNAME = value
            ' Either a bare file name or a rooted path; FirmenWechsel_AusiBSMENU chooses the menu
            ' loader by that difference.
            GL.iBSVariable.GLDLLVar.MENNAME = value
        End Set
    End Property
    Shared Property cnnStrgDBIBS() As String
        Get
            Return AppV_cnnStrgDBIBS
        End Get
        Set(ByVal value As String)
            AppV_cnnStrgDBIBS = value
            ' Only the DBIBS connection string reaches GLDLLVar; cnnStrgKAIBS below is kept only
            ' here.
            GL.iBSVariable.GLDLLVar.cnnStrgDBIBS = value
        End Set
    End Property
    '
    Shared Property cnnStrgKAIBS() As String
        Get
            Return AppV_cnnStrgKAIBS
        End Get
        Set(ByVal value As String)
            AppV_cnnStrgKAIBS = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property KA_HOME() As String
        Get
            Return AppV_KA_HOME
        End Get
        Set(ByVal value As String)
            AppV_KA_HOME = value
            ' Mirrored into GLDLLVar under a different name, Verfahren_HOME.
            GL.iBSVariable.GLDLLVar.Verfahren_HOME = value
        End Set
    End Property
    Property KA_TMP() As String
        Get
            Return AppV_GKA_TMP
        End Get
        Set(ByVal value As String)
            ' The property is named KA_TMP, but its backing field is AppV_GKA_TMP.
            AppV_GKA_TMP = value
        End Set
    End Property
    '
    Property IBS_HOME() As String
        Get
            Return AppV_IBS_HOME
        End Get
        Set(ByVal value As String)
            AppV_IBS_HOME = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property dsiBS() As DataSet
        Get
            Return AppV_dsiBS
        End Get
        Set(ByVal value As DataSet)
            AppV_dsiBS = value
            ' Assigns the DataSet reference, not a copy, so this class and GLDLLVar see later
            ' changes to the same object.
            GL.iBSVariable.GLDLLVar.dsIBS = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property PfadDruckDir() As String
        Get
            Return AppV_PfadDruckDir
        End Get
        Set(ByVal value As String)
            AppV_PfadDruckDir = value
            GL.iBSVariable.GLDLLVar.PfadDruckDir = value
        End Set
    End Property
    Property PfadXLSVorlagen() As String
        Get
            Return AppV_PfadXLSVorlagen
        End Get
        Set(ByVal value As String)
            AppV_PfadXLSVorlagen = value
            GL.iBSVariable.GLDLLVar.PfadXLSVorlagen = value
        End Set
    End Property
    Property PfadDokumente() As String
        Get
            Return AppV_PfadDokumente
        End Get
        Set(ByVal value As String)
            AppV_PfadDokumente = value
        End Set
    End Property
    Property PfadLLVorlagen() As String
        Get
            Return AppV_PfadLLVorlagen
        End Get
        Set(ByVal value As String)
            AppV_PfadLLVorlagen = value
            GL.iBSVariable.GLDLLVar.PfadLLVorlagen = value
        End Set
    End Property
    Property PfadLL_DLL() As String
        Get
            Return AppV_PfadLL_DLL
        End Get
        Set(ByVal value As String)
            AppV_PfadLL_DLL = value
        End Set
    End Property
    Property PfadVDaten() As String
        Get
            Return AppV_PfadVDaten
        End Get
        Set(ByVal value As String)
            AppV_PfadVDaten = value
        End Set
    End Property
    Property PfadTemp() As String
        Get
            Return AppV_PfadTemp
        End Get
        Set(ByVal value As String)
            AppV_PfadTemp = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property DokuVerzeichnis() As String
        Get
            Return AppV_DokuVerzeichnis
        End Get
        Set(ByVal value As String)
            AppV_DokuVerzeichnis = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property LL_MitDesigner() As Boolean
        Get
            Return AppV_LL_MitDesigner
        End Get
        Set(ByVal value As Boolean)
            AppV_LL_MitDesigner = value
        End Set
    End Property
    Public ReadOnly Property LL_LicensingInfo() As String
        Get
            ' Read-only; the only value it can return is the one set by the INIT constructor.
            Return AppV_LL_LicensingInfo
        End Get
    End Property
    ' -------------------------------------------------------------------------------------------
    Property FIGRP() As String
        Get
            Return AppV_FIGRP
        End Get
        Set(ByVal value As String)
            AppV_FIGRP = value
        End Set
    End Property
    Property FIGRP_SL_UST() As String
        Get
            Return AppV_FIGRP_SL_UST
        End Get
        Set(ByVal value As String)
            AppV_FIGRP_SL_UST = value
        End Set
    End Property
    '
    Property FIGRP_ZB() As String
        Get
            Return AppV_FIGRP_ZB
        End Get
        Set(ByVal value As String)
            AppV_FIGRP_ZB = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property dsVDaten() As DataSet
        Get
            Return AppV_dsVDaten
        End Get
        Set(ByVal value As DataSet)
            ' Starts as one empty DataSet that every instance shares until a setter replaces it.
            AppV_dsVDaten = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property BackgroundAktiv() As Boolean
        Get
            Return AppV_BackgroundAktiv
        End Get
        Set(ByVal value As Boolean)
            AppV_BackgroundAktiv = value
        End Set
    End Property
    Property BackgroundAktivText() As String
        Get
            Return AppV_BackgroundAktivText
        End Get
        Set(ByVal value As String)
            AppV_BackgroundAktivText = value
        End Set
    End Property
    '
    Property VoreinPDF() As Boolean
        Get
            Return AppV_VoreinPDF
        End Get
        Set(ByVal value As Boolean)
            AppV_VoreinPDF = value
        End Set
    End Property
    Property SuchzeileInGrid() As Boolean
        Get
            Return AppV_SuchzeileInGrid
        End Get
        Set(ByVal value As Boolean)
            AppV_SuchzeileInGrid = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
    Property ArchivSystem() As String
        Get
            Return AppV_ArchivSystem
        End Get
        Set(ByVal value As String)
            AppV_ArchivSystem = value
        End Set
    End Property
    Property ArchivSystemEXE() As String
        Get
            Return AppV_ArchivSystemEXE
        End Get
        Set(ByVal value As String)
            AppV_ArchivSystemEXE = value
        End Set
    End Property
    ' -------------------------------------------------------------------------------------------
End Class
' #####################################################################################################
Module iBSFirmenWechsel
    ''' <summary>
    ''' Module-level instance; because AppVariable state is Shared, the values set through it are
    ''' the ones the rest of the program sees.
    ''' </summary>
    Dim AppVar As AppVariable = New AppVariable()
    ' -------------------------------------------------------------------------------------------
    ' AppVar wird ab Login gefüllt und bei FirmenWechsel-Login geändert
    ' Ab iBS-Entwicklerportal wird der Firmenwechsel mit diesen Subs hier durchgeführt
    ' -------------------------------------------------------------------------------------------
    Friend Sub FirmenWechsel_BenutzerFirma()
        ' -------------------------------------------------------------------------------------------

        Dim ue_iBSConn As OdbcConnection = Nothing
        Dim ue_iBSCommand As OdbcCommand = Nothing
        Dim ue_iBSAdapter As OdbcDataAdapter = Nothing
        '
        Dim dsADUSER As New DataSet
        Dim dsADFAUSER As New DataSet
        '
        Dim ue_USERLEVEL As Integer


        ' The four values are cleared first, so if any later step fails the name, colour and menu
        ' name stay empty and ADMINISTRATOR stays False.
        Try
            ' ------------------------------------------------- Hole die Bezeichung und Farbe der Firma

            AppVar.BEZ_FIRMA = ""                      ' Bezeichnung Firma holen
            AppVar.FirmaFarbe = ""                     ' Farbe der Firma aus Firmenstamm holen
            AppVar.ADMINISTRATOR = False
            AppVar.MENNAME = ""

            ' With no company row for FIRMA, name and colour keep the empty values set just above.
            Dim dr As DataRow = GL.DBZugriff.GetGLFIRMA_1ROW(AppVar.FIRMA)
            If Not (dr Is Nothing) Then
                AppVar.BEZ_FIRMA = dr("BEZ1").ToString.TrimEnd
                ' The FARBE column is checked first because reading a column the table lacks
                ' throws an ArgumentException.
                If dr.Table.Columns.Contains("FARBE") Then
                    AppVar.FirmaFarbe = dr("FARBE").ToString
                End If
            End If


            ' The connection is never opened explicitly; DataAdapter.Fill opens a closed
            ' connection itself and closes it again afterwards.
            ue_iBSConn = New OdbcConnection(AppVar.cnnStrgDBIBS)

            ue_iBSCommand = New OdbcCommand
            ue_iBSCommand.Connection = ue_iBSConn
            ue_iBSCommand.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
            ue_iBSCommand.CommandType = CommandType.Text
            ' ODBC parameters are positional: each ? marker is bound in the order of
            ' Parameters.Add, not by name.
            ue_iBSCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            ue_iBSAdapter = New OdbcDataAdapter(ue_iBSCommand)
            ue_iBSAdapter.Fill(dsADUSER)
            ' The first command is disposed here because the variable is reused; the Finally block
            ' only reaches the second command.
            ue_iBSCommand.Dispose()

            ue_iBSCommand = New OdbcCommand
            ue_iBSCommand.Connection = ue_iBSConn
            ue_iBSCommand.CommandText = "SELECT * FROM ADFAUSER WHERE VERFAHREN = ?" &
                                        "   AND BENUTZER = ?" &
                                        "   AND FIRMA = ?"
            ue_iBSCommand.CommandType = CommandType.Text
            ' The order VERFAHREN, BENUTZER, FIRMA must match the three ? markers in the statement
            ' above.
            ue_iBSCommand.Parameters.Add("VERFAHREN", OdbcType.Char).Value = AppVar.VERFAHREN
            ue_iBSCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            ue_iBSCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA

            ue_iBSAdapter = New OdbcDataAdapter(ue_iBSCommand)
            ue_iBSAdapter.Fill(dsADFAUSER)

            ' ----------------------------------------------------- Administator auswerten
            If Not (dsADUSER Is Nothing) AndAlso dsADUSER.Tables(0).Rows.Count = 1 Then
                If iBSBool(dsADUSER.Tables(0).Rows(0)("KZ_ADMIN")) Then
                    AppVar.ADMINISTRATOR = True
                End If
            End If
            '
            If Not (dsADFAUSER Is Nothing) AndAlso dsADFAUSER.Tables(0).Rows.Count = 1 Then
                ' Second route: a USERLEVEL of 7 or more for this procedure and company, e.g. 7 or
                ' 9 grants admin and 6 does not. Either route alone sets the flag, and neither
                ' clears it.
                ue_USERLEVEL = iBSInt(dsADFAUSER.Tables(0).Rows(0)("USERLEVEL"))
                If Not ue_USERLEVEL < 7 Then
                    AppVar.ADMINISTRATOR = True
                End If
            End If

            ' ----------------------------------------------------- Menuname ermitteln

            If iBSStr(AppVar.MENNAME).Trim() = "" Then
                AppVar.MENNAME = "STANDARD"
            End If


            ' ----------------------------------------------------- Aufräumen
        Catch ex As Exception
            '
            Dim ue_StackTrace As New StackTrace(True)    ' nun haben wir den GANZEN Stack!
            ' The error and its full stack trace go to GL.Fehlermeldung; the sub then ends with
            ' whatever values were set before the failure.
            Dim ue_Fehlermeldung As New GL.Fehlermeldung(ue_StackTrace, ex, False)

        Finally
            ' Runs on success and on error alike; the connection is closed only if it is still
            ' open, and then disposed.
            dsADUSER.Dispose()
            dsADFAUSER.Dispose()

            If Not ue_iBSAdapter Is Nothing Then ue_iBSAdapter.Dispose()
            If Not ue_iBSCommand Is Nothing Then ue_iBSCommand.Dispose()

            If Not ue_iBSConn Is Nothing Then
                If ue_iBSConn.State = ConnectionState.Open Then
                    ue_iBSConn.Close()
                End If
                ue_iBSConn.Dispose()
            End If
        End Try
        ' -------------------------------------------------------------------------------------------
    End Sub
    ' -------------------------------------------------------------------------------------------
    Friend Sub FirmenWechsel_AusStartSettings()
        Try

        Catch ex As Exception
            '
            Dim ue_StackTrace As New StackTrace(True)    ' nun haben wir den GANZEN Stack!
            Dim ue_Fehlermeldung As New GL.Fehlermeldung(ue_StackTrace, ex, False)

        End Try
    End Sub
    ' -------------------------------------------------------------------------------------------
    Friend Sub FirmenWechsel_AusiBSMENU(ByVal ue_iBSMENU As iBSMENU)

        Try

            ' Shows the values FirmenWechsel_BenutzerFirma just loaded, so it must run after that
            ' sub. Format pads the company to three digits: FIRMA 5 with name Muster, DSN IBS and
            ' user ADM gives "iBS-BAR 005-Muster (IBS/ADM) [" followed by the version and "]".
            ue_iBSMENU.Text = "iBS-BAR " &
                Format(AppVar.FIRMA, "000") & "-" & AppVar.BEZ_FIRMA & " (" &
                AppVar.DBIBS_DSN & "/" & AppVar.BENUTZER & ") [" & AppVar.VerfahrenVersion & "]"

            Try
                ' Only a notice: with no menu name the code still continues to the menu loaders
                ' below.
                If Trim(AppVar.MENNAME) = "" Then
                    MessageBox.Show("Kein Menü zugewiesen", ue_iBSMENU.Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, ue_iBSMENU.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' A rooted MENNAME such as C:\Menus\bar.xml goes to LadenMenuAusXML, while a plain
            ' file name goes to LadenMenu.
            If System.IO.Path.IsPathRooted(AppVar.MENNAME) Then  ' Absoluter Pfad
                GL.GLiBSMenu.LadenMenuAusXML(ue_iBSMENU.tvwMenu)
            Else ' nur Dateiname
                Call GL.GLiBSMenu.LadenMenu(ue_iBSMENU.tvwMenu)
            End If

            ' Favourites are loaded into their own tree on every switch, separate from the main
            ' menu.
            Call GL.GLiBSMenu.LadenFavoriten(ue_iBSMENU.tvwFAV)

            ' The Administration entry is shown or hidden on every company switch, according to
            ' the admin flag of the new company.
            ue_iBSMENU.tsmiAdministration.Visible = AppVar.ADMINISTRATOR

            ' An empty FirmaFarbe sets the background to white, so the previous company's colour
            ' does not remain; Color.FromName does not throw on an unknown name.
            If AppVar.FirmaFarbe <> "" Then
                ue_iBSMENU.picIBS5.BackColor = Color.FromName(AppVar.FirmaFarbe)
            Else
                ue_iBSMENU.picIBS5.BackColor = Color.White
            End If

        Catch ex As Exception
            '
            Dim ue_StackTrace As New StackTrace(True)    ' nun haben wir den GANZEN Stack!
            ' Any failure is reported the same way and leaves the form as far as it was updated.
            Dim ue_Fehlermeldung As New GL.Fehlermeldung(ue_StackTrace, ex, False)

        End Try
    End Sub
    ' -------------------------------------------------------------------------------------------

End Module
' #####################################################################################################
Public Class iBSFunktionen
    ''' <summary>
    ''' Field instances only; all values they expose are the Shared program-wide state.
    ''' </summary>
    Dim AppVar As AppVariable = New AppVariable()
    Dim AppFarbe As AppFarben = New AppFarben()
    '
    ' -------------------------------------------------------------------------------------------
    Public Function CheckDruDatNurBenutzer() As Boolean
        ' -------------------------------------------------------------------------------------------
        ' Check, ob der angemeldete Benutzer die Daten aus ActView1 drucken darf
        ' -------------------------------------------------------------------------------------------
        Dim ue_nur_eigene As Boolean = False
        ' Returns True when the user may print only their own records. The result starts as False,
        ' the DRUCK/VOREIN parameter can turn it on, and ADFAUSER's USERLEVEL can then override it
        ' either way.
        Dim connODBC As OdbcConnection = Nothing
        Dim cmdODBC As New OdbcCommand
        Dim readODBC As OdbcDataReader = Nothing
        Dim ue_Eigene As String = Nothing
        '
        Dim DB_Zugriff As DB_Zugriff = New DB_Zugriff

        Dim dtGL_VOREIN As DataRow = Nothing
        Dim iBS As iBSFunktionen = New iBSFunktionen


        ' The company-level print parameter is read outside the Try, so exceptions from this
        ' lookup are not caught by the handler below.
        dtGL_VOREIN = DB_Zugriff.GET_GLPARAM_1ROW(AppVar.FIRMA, "DRUCK", "VOREIN")

        If Not dtGL_VOREIN Is Nothing AndAlso (
            Not dtGL_VOREIN("DATEN").ToString.Trim = "") Then
            '
            If GL.UFModule.GetItemID(dtGL_VOREIN("DATEN").ToString.Trim,
                    "ANZ_NUR_BENUTZER", ue_Eigene) Then   ' komplizierten String zerlegen und Element 'ANZ_NUR_BENUTZER' holen
                ' Only "T" for ANZ_NUR_BENUTZER restricts; a missing element or any other value
                ' keeps False.
                If ue_Eigene = "T" Then
                    ue_nur_eigene = True
                End If
            End If
        End If

        Try
            connODBC = New OdbcConnection(AppVar.cnnStrgDBIBS)
            cmdODBC.Connection = connODBC

            cmdODBC.Connection.Open()

            ' Same positional binding as in FirmenWechsel_BenutzerFirma: the parameters must be
            ' added in the order of the ? markers.
            cmdODBC.CommandText = "SELECT * FROM ADFAUSER WHERE VERFAHREN = ?" &
                                  "   AND BENUTZER = ?" &
                                  "   AND FIRMA = ?"
            cmdODBC.CommandType = CommandType.Text
            cmdODBC.Parameters.Clear()
            cmdODBC.Parameters.Add("VERFAHREN", OdbcType.Char).Value = AppVar.VERFAHREN
            cmdODBC.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA

            readODBC = cmdODBC.ExecuteReader()

            ' USERLEVEL "S" lifts the restriction and "X" forces it; any other value, or no row,
            ' keeps the parameter result. Example: parameter "T" with USERLEVEL "S" returns False.
            If readODBC.Read() Then
                If readODBC("USERLEVEL").ToString() = "S" Then
                    ue_nur_eigene = False
                ElseIf readODBC("USERLEVEL").ToString() = "X" Then
                    ue_nur_eigene = True
                End If
            End If

            readODBC.Close()

            cmdODBC.Connection.Close()

            cmdODBC.Dispose()
            connODBC.Dispose()

            Return ue_nur_eigene
        Catch ex As Exception
            If readODBC IsNot Nothing Then readODBC.Close()
            cmdODBC.Dispose()
            If connODBC IsNot Nothing Then connODBC.Dispose()
            MessageBox.Show("Fehler in CheckDruDatNurBenutzer. [" & ex.Message & "]",
                            "iBSFunktionen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After any database error the user is told, and the method returns True, the
            ' restrictive answer.
            Return True
        End Try
    End Function

End Class
''' <summary>
''' Plain pair of two strings; the two-argument constructor assigns through the ID and Wert
''' properties.
''' </summary>
Public Class SListe

    Private myID As String
    Private myWert As String

    Public Sub New()

    End Sub

    Public Sub New(ByVal iID As String, ByVal sWert As String)

        ID = iID
        Wert = sWert

    End Sub


    Public Property ID() As String
        Get
            Return Me.myID
        End Get
        Set(ByVal value As String)
            Me.myID = value
        End Set
    End Property

    Public Property Wert() As String
        Get
            Return Me.myWert
        End Get
        Set(ByVal value As String)
            Me.myWert = value
        End Set
    End Property

End Class
