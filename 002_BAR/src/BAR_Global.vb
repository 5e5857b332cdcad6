' Holds program-wide state as module fields, so every form and routine reads and writes the same
' values without passing them along. The state covers date and position ranges, company numbers,
' project and outline-number fields, display switches, colors and fonts, and ODBC adapters paired
' with DataTables. Partial Module merges this with the other parts of BAR_Global, and module
' members are visible across the project without qualification. Any code can therefore change
' these values at any time, so a field must be set before another routine relies on it. Field
' initializers run once, in declaration order, when the module is first used.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Module BAR_Global

    ''' <summary>
    ''' Both dates hold Date.MinValue until some routine assigns them.
    ''' </summary>
    Public DatumVon As Date
    Public DatumBis As Date

    Public LetztesProgramm As String

    ''' <summary>
    ''' In a VB.NET declaration list the trailing As Integer applies to every name, so all sixteen
    ''' company fields on these three lines are Integer and start at 0.
    ''' </summary>
    Public PR_FIRMA, SD_FIRMA, MA_FIRMA, KT_FIRMA, FA_FIRMA, US_FIRMA As Integer
    Public EH_FIRMA, ZB_FIRMA, PA_FIRMA, KA_FIRMA, LO_FIRMA, GE_FIRMA As Integer
    Public TL_FIRMA, GW_FIRMA, ST_FIRMA, UV_FIRMA As Integer

    ''' <summary>
    ''' The same list rule makes these seven fields Strings. They start as Nothing, not as an empty
    ''' string, so calling String methods on them before assignment throws NullReferenceException.
    ''' </summary>
    Public PROJEKT_NR, PROJEKT_REF, PROJEKT_AKT, PROJEKT_ANZ, PROZUF_NR, BAUHERR_ANZ, POSITION_REF As String
    Public Position_Von As String
    Public Position_Bis As String

    Public G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND As Integer
    Public G_DROZ, G_SAUS, G_SSTU, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND As String

    ''' <summary>
    ''' Decimal keeps exact base-10 values, which avoids the binary rounding Double would add when
    ''' these values are summed.
    ''' </summary>
    Public g_oz_kos, g_oz_std, g_oz_ep_ As Decimal

    Public POSUCH_OZ As String

    ''' <summary>
    ''' Without an As clause both fields are typed Object and start as Nothing. This compiles only
    ''' with Option Strict Off, and values read back from them are late-bound.
    ''' </summary>
    Public GEWERK_NR, GEWERK_BZ

    Public DollarStatus As Integer
    ''' <summary>
    ''' Stays Nothing until it is created elsewhere. An OdbcCommandBuilder derives the INSERT,
    ''' UPDATE and DELETE commands for the adapter it is attached to from that adapter's SELECT
    ''' command.
    ''' </summary>
    Public cbKABKOA As OdbcCommandBuilder

    ''' <summary>
    ''' A Const without As takes the type of its value, so CR and TAB are String constants usable in
    ''' concatenation.
    ''' </summary>
    Public Const CR = vbCrLf
    Public Const TAB = vbTab
    Public Const EURO As String = "€"
    Public Const SIGMA As String = "Σ"
    Public Const DELTA As String = "Δ"

    Public DAT_300 As Date
    Public RNR_300, BKR_300, LEI_300, ART_300 As String

    Public ActiveCellBorderThickness As Int32 = 3

    Public SUEIN_AKTIV As Boolean = False
    Public SUEIN_AB As Integer = 2
    Public CB_WV As Boolean = True
    Public DRUCKVORLAGEN As String = ""
    Public REB_BILDER As String = ""
    Public GRADEINGABEN As String = "1"
    Public RTF_AKTIV As Boolean = False
    Public AEPZONLY As Boolean = False
    Public AEPZ_NEUE_POSITIONEN As Boolean = False
    Public RTF_CPI As Integer = 11
    Public ALF_FNR As Integer = 0
    Public ZeitStempel As Boolean = False
    Public HeaderFarbe As Color
    Public F7Farbe As Color
    Public F8Farbe As Color
    Public WIFFarbe As Color
    ''' <summary>
    ''' FavoritenFarbe has a default, while the three colors declared just above it hold Color.Empty
    ''' until assigned.
    ''' </summary>
    Public FavoritenFarbe As Color = Color.Honeydew

    Public SCHRIST As String = "Regular"


    Public VerbindungsOffizier As String = ""
    Public SoundOnOff As Boolean = False
    Public TonProgrammEnde As String = ""
    Public TonProgrammFavorit As String = ""
    Public TonLogin As String = ""
    Public ASKText As String = ""
    Public StandardMenue As String = ""
    Public ProgrammVerzeichnis As String = ""
    Public ExcelVerzeichnis As String = ""
    Public POSUCH_Sort As String = ""
    Public ME310Adresse As String = ""
    Public AnzahlZielEP As Integer = 0
    Public SCREEN_HOR As Integer = 0
    Public SCREEN_VER As Integer = 0
    Public LetzteVariante As Integer = 0
    Public AnfangOderEnde As String = ""
    Public PunktAnzahl As Integer = 8
    Public PunktAnzahlBold As Boolean = False
    Public Nachtrag_Von As Integer = 0
    Public Nachtrag_Bis As Integer = 0
    Public FolgeProgramm As String = ""
    Public ABGABESUMME As Decimal = 0

    Public BAUAKTE As String = ""
    Public BAUAKTE_PR As String = ""

    ''' <summary>
    ''' Without an As clause PROGRAMM_INFO is an Object holding a String, so comparisons and
    ''' concatenation with it go through late binding.
    ''' </summary>
    Public PROGRAMM_INFO = ""

    Public OZAktuell As String = ""
    Public TLAktuell As Integer = 0
    Public AnzahlMO As Integer = 0
    Public AnzahlTL As Integer = 0
    Public AnzahlEK As Integer = 0
    Public Kürzel_WE As String = "EUR"

    Public FTAbi As Color = Color.Black
    Public FTAbs As Color = Color.DarkBlue
    Public FTAfx As String = "Microsoft Sans Serif"

    ''' <summary>
    ''' Each font is built once at module start-up and shared by every user of the module, so no
    ''' caller should dispose one. If a named family is not installed, the Font constructor falls
    ''' back to a default family instead of failing.
    ''' </summary>
    Public FTAf0 As New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
    Public FTAf1 As New Font("Broadway", 8, FontStyle.Regular)
    Public FTAf2 As New Font("Comic Sans MS", 8, FontStyle.Regular)
    Public FTAf3 As New Font("Old English Text MT", 8, FontStyle.Regular)
    Public FTAf4 As New Font("Forte", 8, FontStyle.Regular)
    Public FTAf5 As New Font("Segoe Script", 8, FontStyle.Regular)
    Public FTAf6 As New Font("Baskerville Old Face", 8, FontStyle.Regular)
    Public FTAf7 As New Font("Jokerman", 8, FontStyle.Regular)

    Public TMPDIR As String = ""

    ''' <summary>
    ''' Each adapter is created with no commands, so a SelectCommand with a connection must be
    ''' assigned before Fill is called. The tables start without columns until a Fill or other code
    ''' adds them.
    ''' </summary>
    Public daGLADRES As New OdbcDataAdapter
    Public dtGLADRES As New DataTable

    Public daKAUSER As New OdbcDataAdapter
    Public dtKAUSER As New DataTable

    Public daKAUSERE As New OdbcDataAdapter
    Public dtKAUSERE As New DataTable

    Public daKASSDA As New OdbcDataAdapter
    Public dtKASSDA As New DataTable
    Public daKASPST As New OdbcDataAdapter
    Public dtKASPST As New DataTable

    Public daKABKOA As New OdbcDataAdapter
    Public dtKABKOA As New DataTable

    Public daKABPOA As New OdbcDataAdapter
    Public dtKABPOA As New DataTable

    Public daKABPOV As New OdbcDataAdapter
    Public dtKABPOV As New DataTable

    Public daKABKOA_ALLE As New OdbcDataAdapter
    Public dtKABKOA_ALLE As New DataTable
    Public KABKOA_I As Integer = 0

    Public dtAUTAR As New DataTable
    ''' <summary>
    ''' dtAUTAR must stay declared above this line, because initializers run top to bottom; with the
    ''' order reversed, dtAUTAR would still be Nothing here and NewRow would throw. The row is
    ''' detached, built while the table has no columns, and is not part of dtAUTAR.Rows unless it is
    ''' added.
    ''' </summary>
    Public drAUTAR As DataRow = dtAUTAR.NewRow

    Public AutoArchiv As Boolean = False
    Public AutoBenutzer As Boolean = False
    Public VerboteneVarianten As String = ""

    Public ZEBRA_EIN As Boolean = True

    Public FASTVIEWER As String = ""
    Public SQL_DEVELOPER As String = ""

    Public PDFVIEWER As String = ""
    Public PDFVIEWER_USER As String = ""

    Public TOOLTIP_EIN As Boolean = True
    Public TT_DELAY As Integer = 500

    Public UST_300 As Integer = 0
    Public WORD_Aufruf As Boolean = False
    Public Gutschrift_300 As Boolean = False

    Public ScrollenAktiv As Boolean = False

    Public GibtsWasNeues As String = ""

    Public dtKOORDINATEN As New DataTable
    ''' <summary>
    ''' The same ordering rule applies as for drAUTAR: dtKOORDINATEN must be initialized before
    ''' NewRow runs here.
    ''' </summary>
    Public drKOORDINATEN As DataRow = dtKOORDINATEN.NewRow

    Public Ziel_MKZ As Integer = 3

    Public Summe_16 As Decimal = 0
    Public Summe_19 As Decimal = 0


    '' Ekontrolle ...

    Public FARBE_AKT_V As Color = Color.FromArgb(255, 0, 0, 255)
    ''' <summary>
    ''' Three-argument FromArgb gives an opaque RGB color, while the four-argument form puts alpha
    ''' first. So 230,230,230 here is a light gray, and the 255,0,0,255 above is fully opaque pure
    ''' blue.
    ''' </summary>
    Public FARBE_AKT_H As Color = Color.FromArgb(230, 230, 230)
    Public FARBE_ANZ_V As Color = Color.FromArgb(255, 0, 0, 255)
    Public FARBE_ANZ_H As Color = Color.FromArgb(255, 255, 255, 255)
    Public FARBE_WIF_V As Color = Color.FromArgb(255, 0, 0, 0)
    Public FARBE_WIF_H As Color = Color.FromArgb(255, 206, 206, 255)
    Public FARBE_PRO_V As Color = Color.FromArgb(255, 0, 0, 0)
    Public FARBE_PRO_H As Color = Color.FromArgb(255, 224, 224, 224)
    Public FARBE_NOTIZ_V As Color = Color.FromArgb(255, 0, 0, 0)
    Public FARBE_NOTIZ_H As Color = Color.FromArgb(255, 255, 255, 180)
    Public FARBE_HIL_V As Color = Color.FromArgb(255, 0, 0, 255)
    Public FARBE_HIL_H As Color = Color.FromArgb(255, 200, 200, 200)
    Public FARBE_HIR_V As Color = Color.FromArgb(255, 250, 0, 0)
    Public FARBE_HIR_H As Color = Color.FromArgb(255, 200, 200, 200)
    Public FARBE_HIG_V As Color = Color.FromArgb(255, 255, 255, 80)
    Public FARBE_HIG_H As Color = Color.FromArgb(255, 190, 190, 190)
    Public FARBE_HIS_V As Color = Color.FromArgb(255, 0, 0, 0)
    Public FARBE_HIS_H As Color = Color.FromArgb(255, 250, 0, 0)


    '' Anzeigen in art von Windows ...

    Public OZANZ_FARBE_V As Color = Color.FromArgb(255, 0, 0, 128)
    Public OZANZ_FARBE_H As Color = Color.FromArgb(255, 245, 245, 245)

    Public POANZ_FARBE_V1 As Color = Color.FromArgb(255, 0, 0, 128)
    Public POANZ_FARBE_H1 As Color = Color.FromArgb(255, 255, 255, 255)
    Public POANZ_FARBE_V2 As Color = Color.FromArgb(255, 0, 0, 128)
    Public POANZ_FARBE_H2 As Color = Color.FromArgb(255, 192, 192, 192)
    Public POANZ_FARBE_V3 As Color = Color.FromArgb(255, 0, 0, 128)
    Public POANZ_FARBE_H3 As Color = Color.FromArgb(255, 192, 192, 192)

    Public EKANZ_FARBE_V1 As Color = Color.FromArgb(255, 0, 0, 0)
    Public EKANZ_FARBE_H1 As Color = Color.FromArgb(255, 255, 255, 255)
    Public EKANZ_FARBE_V2 As Color = Color.FromArgb(255, 0, 0, 0)
    Public EKANZ_FARBE_H2 As Color = Color.FromArgb(255, 192, 192, 192)



    '' Anzeigen in art von Nutzn ...

    Public TLANZ_FARBE_V As Color = Color.FromArgb(255, 0, 0, 255)
    Public TLANZ_FARBE_H As Color = Color.FromArgb(255, 255, 255, 255)

    Public AKT_ZEILE_V As Color = Color.FromArgb(255, 0, 0, 255)
    Public AKT_ZEILE_H As Color = Color.FromArgb(192, 192, 192)

    Public F3_FARBE_V As Color = Color.FromArgb(255, 0, 0, 0)
    Public F3_FARBE_H As Color = Color.Gainsboro

    Public F7_FARBE_V As Color = Color.FromArgb(255, 0, 0, 0)
    Public F7_FARBE_H As Color = Color.FromArgb(192, 192, 192)

    Public F8_FARBE_V As Color = Color.FromArgb(255, 0, 0, 0)
    Public F8_FARBE_H As Color = Color.FromArgb(192, 192, 192)

    Public F12_FARBE_V As Color = Color.FromArgb(255, 0, 0, 0)
    ''' <summary>
    ''' As a three-argument RGB value, 255,128,128 means full red with half green and half blue, an
    ''' opaque light red.
    ''' </summary>
    Public F12_FARBE_H As Color = Color.FromArgb(255, 128, 128)

    Public STATUS_FARBE_V As Color = Color.FromArgb(255, 0, 0, 0)
    Public STATUS_FARBE_H As Color = Color.FromArgb(255, 128, 128)

    Public SAANZ_FARBE_V As Color = Color.FromArgb(255, 0, 0, 255)
    Public SAANZ_FARBE_H As Color = Color.FromArgb(255, 255, 255, 193)


    '' Zeile AKB Bis xx% abgerechnet ...

    Public UPB_FARBE_V As Color = Color.FromArgb(255, 0, 0, 0)
    Public UPB_FARBE_H As Color = Color.FromArgb(255, 128, 128)
    Public UPB_WiN As Boolean = True
    Public UPB_PAK As Boolean = True

    Public dtRA710 As New DataTable
    ''' <summary>
    ''' dtRA710 must be initialized before this NewRow call. The row starts detached and carries no
    ''' columns.
    ''' </summary>
    Public drRA710 As DataRow = dtRA710.NewRow
    Public H_RA710 As Integer = 0


End Module
