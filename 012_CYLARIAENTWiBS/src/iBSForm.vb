''' <summary>
''' Base dialog for the program screens. Derived forms override iBSAdresse, iBSFunktion and
''' PanelClick, and use the helpers below for the status hint and the F2 indicator.
''' </summary>
Public Class iBSForm

    Public Enum iBSEnumVariante
        Ohne = 0
        Anzeigen = 1
        Erfassen = 2
        Aendern = 3
        Loeschen = 4
        Suchen = 99
        ' Weitere Namen der Bildschirme für dieselben Varianten
        Keine = Ohne
        unbekannt = Ohne
        UNDEFINED = Ohne
        telleRioUnbestimmt = Ohne
        So = Ohne
        Anzeige = Anzeigen
        Neu = Erfassen
        Aendern_speichern = Erfassen
        Neuanlage = Erfassen
        Hinzufuegen = Erfassen
        Einfuegen = Erfassen
        telleRioEinfuegen = Erfassen
        Neu_eintragen = Erfassen
        NeueingabeVariante = Erfassen
        iBSNeu = Erfassen
        Ne = Erfassen
        AUSNAHME = Erfassen
        Korrekturmodus = Erfassen
        Ändern = Aendern
        Aenderung = Aendern
        Änderung = Aendern
        Edit = Aendern
        Bearbeiten = Aendern
        AktualisierenVariante = Aendern
        iBSAendern = Aendern
        telleRioAendern = Aendern
        Ae = Aendern
        telleRioSuchen = Suchen
        READ = Suchen
        Be = Suchen
        ' Eigene Varianten der ELO-Masken
        Anzeigen_Kein_Neuer_Satz = 5
        Neu_Suchen = 6
    End Enum
    Public Enum iBSEnumArtF2Taste
        Ohne = 0
        F2 = 1
        AltF2 = 2
        ' Namen der Bildschirme nach ihrer F2-Funktion
        AutoMatch = F2
        BezeichnerSuche = F2
        kleinerWorkflow = F2
        e1_Standard = F2
        ZOOM = F2
        AddierenUeberAlleMarkierten = F2
        Suche = AltF2
    End Enum

    Dim m_Ebene As Integer                                      ' Ebene für Programmsteuerung
    Dim m_StartPosX As Integer                                  ' Startposition links
    Dim m_StartPosY As Integer                                  ' Startposition oben
    Dim m_ExakteBreite As Double                                ' Toleranzbereich numerischer Feldinhalt in %
    Dim m_Release As String                                     ' Programm-Merkmal
    Dim m_Variante As iBSEnumVariante                           ' Programm-Variante
    ''' <summary>
    ''' These defaults reach the controls only in Load. Setting the properties after Load leaves the
    ''' strip, progress bar and F2 panel as they are.
    ''' </summary>
    Dim m_MitStausStrip As Boolean = True                       ' Formular mit Statusanzeige
    Dim m_MitFortschritt As Boolean = False                     ' Formular mit Fortschrittsanzeige
    Dim m_ArtF2Taste As iBSEnumArtF2Taste = iBSEnumArtF2Taste.Ohne  ' Formular mit F2-Tasten
    ''' <summary>
    ''' Set only by the iBS_F2TasteEin overloads and cleared only by iBS_F2TasteAus. Read it through
    ''' iBSF2TasteEin.
    ''' </summary>
    Dim m_F2TasteEin As Boolean = False                             ' F2-Taste ein

    <System.ComponentModel.Description("Ebene, für Programmsteuerung"),
     System.ComponentModel.Browsable(False)
    >
    Public Property iBSEbene() As Integer
        Get
            iBSEbene = m_Ebene
        End Get
        Set(ByVal value As Integer)
            m_Ebene = value
        End Set
    End Property
    <System.ComponentModel.Description("Startposition links"),
     System.ComponentModel.Browsable(False)
    >
    Public Property StartPosX() As Integer
        Get
            StartPosX = m_StartPosX
        End Get
        Set(ByVal value As Integer)
            m_StartPosX = value
        End Set
    End Property
    <System.ComponentModel.Description("Startposition oben"),
     System.ComponentModel.Browsable(False)
    >
    Public Property StartPosY() As Integer
        Get
            StartPosY = m_StartPosY
        End Get
        Set(ByVal value As Integer)
            m_StartPosY = value
        End Set
    End Property
    <System.ComponentModel.Description("Text automatisch selektieren"),
     System.ComponentModel.Category("iBS-Merkmale")
    >
    Public Property iBSExakteBreite() As Double
        Get
            iBSExakteBreite = m_ExakteBreite
        End Get
        Set(ByVal value As Double)
            m_ExakteBreite = value
        End Set
    End Property
    <System.ComponentModel.Description("Programm-Release"),
     System.ComponentModel.Category("iBS-Merkmale")
   >
    Public Property iBSRelease() As String
        Get
            iBSRelease = m_Release
        End Get
        Set(ByVal value As String)
            m_Release = value
        End Set
    End Property
    <System.ComponentModel.Description("Variante"),
     System.ComponentModel.Browsable(False)
    >
    Public Property iBSVariante() As iBSEnumVariante
        Get
            iBSVariante = m_Variante
        End Get
        Set(ByVal value As iBSEnumVariante)
            m_Variante = value
        End Set
    End Property
    <System.ComponentModel.Description("StatusBar sichtbar"),
     System.ComponentModel.Category("iBS-Merkmale")
    >
    Public Property iBSMitStatusStrip() As Boolean
        Get
            iBSMitStatusStrip = m_MitStausStrip
        End Get
        Set(ByVal value As Boolean)
            m_MitStausStrip = value
        End Set
    End Property
    <System.ComponentModel.Description("Fortschrittsanzeige sichtbar"),
     System.ComponentModel.Category("iBS-Merkmale")
    >
    Public Property iBSMitFortschritt() As Boolean
        Get
            iBSMitFortschritt = m_MitFortschritt
        End Get
        Set(ByVal value As Boolean)
            m_MitFortschritt = value
        End Set
    End Property
    <System.ComponentModel.Description("Art der F2-Taste"),
     System.ComponentModel.Category("iBS-Merkmale")
    >
    Public Property iBSArtF2Taste() As iBSEnumArtF2Taste
        Get
            iBSArtF2Taste = m_ArtF2Taste
        End Get
        Set(ByVal value As iBSEnumArtF2Taste)
            m_ArtF2Taste = value
        End Set
    End Property
    <System.ComponentModel.Description("F2-Taste ein?"),
     System.ComponentModel.Browsable(False)
    >
    Public ReadOnly Property iBSF2TasteEin() As Boolean
        Get
            iBSF2TasteEin = m_F2TasteEin
        End Get
    End Property

    ''' <summary>
    ''' Setzt den Text im linken Panel der StatusStrip (Anzeige Hinweis)
    ''' </summary>
    ''' <param name="ue_Text">anzuzeigender Text im Panel1 der StausStrip</param>
    Public Sub iBS_SetStatusText(ByVal ue_Text As String)
        ' A hint always forces the status strip visible, even when iBSMitStatusStrip was False.
        ' The flag is updated too, so later reads match the screen.
        If Not m_MitStausStrip Then
            m_MitStausStrip = True
            iBS_StatusStrip.Visible = m_MitStausStrip
        End If
        ibs_tsslHinweis.Text = ue_Text
    End Sub

    ''' <summary>
    ''' Setzt die Breite des Panel1 im StatusStrip (Anzeige Hinweis)
    ''' </summary>
    ''' <param name="ue_Width">Breite (Default=Klassenmerkmal)</param>
    Public Sub iBS_SetStatusTextWidth(ByVal ue_Width As Integer)
        ' Zero or negative widths are ignored, so the panel keeps its current width (250 from the
        ' designer).
        If ue_Width > 0 Then
            ibs_tsslHinweis.Width = ue_Width
        End If
    End Sub
    ''' <summary>
    ''' Zeigt die 2. Funktinstaste(n)-Variante an
    ''' </summary>
    ''' <remarks>nicht ohne myF2Taste (Hilfe oder kein Kundenst)</remarks>
    Public Sub iBS_F2Taste(ByVal ue_ArtF2Taste As iBSEnumArtF2Taste)
        ' The kind is stored first, so a later iBS_F2TasteEin without a text shows the matching
        ' caption. Only width and visibility change here: 25 fits "F2" and 50 fits "Alt-F2".
        ' Caption and colour are left alone.
        iBSArtF2Taste = ue_ArtF2Taste
        Select Case ue_ArtF2Taste
            Case iBSEnumArtF2Taste.Ohne
                ibs_tsslF2.Visible = False
            Case iBSEnumArtF2Taste.F2
                ibs_tsslF2.Width = 25
                ibs_tsslF2.Visible = True
            Case iBSEnumArtF2Taste.AltF2
                ibs_tsslF2.Visible = True
                ibs_tsslF2.Width = 50
        End Select

    End Sub

    ''' <summary>
    ''' The panel stays visible and only looks empty. The back colour returns to the system Control
    ''' colour.
    ''' </summary>
    Public Sub iBS_F2TasteAus()
        ibs_tsslF2.Text = ""
        ibs_tsslF2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        m_F2TasteEin = False
    End Sub
    ''' <summary>
    ''' Zeigt entweder die normale Funktionstaste 2 an, oder die Version mit
    ''' der ALT-Taste
    ''' </summary>
    ''' <remarks>iBSArtF2Taste muss richtig besetzt sein!!</remarks>
    Public Sub iBS_F2TasteEin()
        ' iBSArtF2Taste must be F2 or AltF2 beforehand. With Ohne the old caption stays, but the
        ' colour and the flag still switch on.
        Select Case m_ArtF2Taste
            Case iBSEnumArtF2Taste.F2
                ibs_tsslF2.Text = "F2"
            Case iBSEnumArtF2Taste.AltF2
                ibs_tsslF2.Text = "Alt-F2"
        End Select
        ibs_tsslF2.BackColor = System.Drawing.Color.Gold
        m_F2TasteEin = True
    End Sub
    ''' <summary>
    ''' Zeigt die F2-Taste in einer beliebigen Version an 
    ''' </summary>
    ''' <param name="ue_Anzeige">Text, der in Panel eingetragen werden kann</param>
    Public Sub iBS_F2TasteEin(ByVal ue_Anzeige As String)
        ' The width is not adjusted here, so the caption has to fit the width set by iBS_F2Taste.
        ibs_tsslF2.Text = ue_Anzeige
        ibs_tsslF2.BackColor = System.Drawing.Color.Gold
        m_F2TasteEin = True

    End Sub

    ''' <summary>
    ''' Wird bei Adress-Anwahl ausgelöst. Individuell im Programm bestücken
    ''' </summary>
    ''' <param name="ue_RowNr">Satz-Nr aus der Forms-Übersicht</param>
    Public Overridable Sub iBSAdresse(ByVal ue_RowNr As Integer)

    End Sub
    ''' <summary>
    ''' Wird bei Funktions-Anwahl ausgelöst. Individuell im Programm bestücken
    ''' </summary>
    ''' <param name="ue_FKT">Funktionstaste zB SMOD;DMOD</param>
    Public Overridable Sub iBSFunktion(ByVal ue_FKT As String)

    End Sub

#Region " Panel "
    ''' <summary>
    ''' Empty hook. A derived form overrides it to react to a panel, identified by its tag.
    ''' </summary>
    Public Overridable Sub PanelClick(ByVal ue_TAG As String)
    End Sub
#End Region

    ''' <summary>
    ''' Disposes the drop-downs of the form's tool strips and menus with their items. Mono disposes
    ''' no drop-down with its menu item, and a tool strip text box left in one is finalized after its
    ''' font (GDI+ Font.get_Height in the finalizer ends the program).
    ''' </summary>
    Private Shared Sub iBS_DropDownsEntsorgen(ByVal ue_Control As Control)
        For Each c As Control In ue_Control.Controls
            iBS_DropDownsEntsorgen(c)
        Next
        If TypeOf ue_Control Is ToolStrip Then iBS_DropDownsEntsorgen(CType(ue_Control, ToolStrip).Items)
    End Sub

    Private Shared Sub iBS_DropDownsEntsorgen(ByVal ue_Items As ToolStripItemCollection)
        For Each item As ToolStripItem In New ArrayList(ue_Items)
            Dim menue = TryCast(item, ToolStripDropDownItem)
            If menue IsNot Nothing AndAlso menue.HasDropDownItems Then
                iBS_DropDownsEntsorgen(menue.DropDownItems)
                menue.DropDown.Dispose()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mono toggles no CheckOnClick on a menu item with drop-down items of its own, neither on a click
    ''' nor on PerformClick, and raises only Click: a handler put before the form's Click handlers
    ''' (once, should Load come again) toggles it first, as Windows does. Mono also sizes a tool-strip
    ''' text box to its text (an empty one to 0): its box is held at the width the designer gave it.
    ''' </summary>
    Private Shared Sub iBS_UntermenuesUmschalten(ByVal ue_Control As Control)
        For Each c As Control In ue_Control.Controls
            iBS_UntermenuesUmschalten(c)
        Next
        If TypeOf ue_Control Is ToolStrip Then iBS_UntermenuesUmschalten(CType(ue_Control, ToolStrip).Items)
    End Sub

    Private Shared Sub iBS_UntermenuesUmschalten(ByVal ue_Items As ToolStripItemCollection)
        For Each item As ToolStripItem In ue_Items
            Dim feld = TryCast(item, ToolStripTextBox)
            If feld IsNot Nothing Then
                feld.AutoSize = False       ' Width then gives the designer's width, not the laid-out one
                feld.TextBox.MinimumSize = New Drawing.Size(feld.Width, 0)
                feld.TextBox.MaximumSize = feld.TextBox.MinimumSize
            End If
            Dim menue = TryCast(item, ToolStripMenuItem)
            If menue Is Nothing OrElse Not menue.HasDropDownItems Then Continue For
            iBS_UntermenuesUmschalten(menue.DropDownItems)
            If Not menue.CheckOnClick Then Continue For
            Dim ereignisse = CType(GetType(System.ComponentModel.Component).GetProperty("Events", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(menue), System.ComponentModel.EventHandlerList)
            Dim klick = GetType(ToolStripItem).GetField("ClickEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
            Dim umschalten As New EventHandler(AddressOf iBS_Umschalten)
            ereignisse.RemoveHandler(klick, umschalten)
            ereignisse(klick) = [Delegate].Combine(umschalten, ereignisse(klick))
        Next
    End Sub

    Private Shared Sub iBS_Umschalten(ByVal sender As Object, ByVal e As EventArgs)
        Dim menue = CType(sender, ToolStripMenuItem)
        If menue.HasDropDownItems Then menue.Checked = Not menue.Checked
    End Sub

    Private Sub iBSForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs after InitializeComponent of the derived form, so values set there decide what is
        ' shown.
        iBS_StatusStrip.Visible = m_MitStausStrip
        iBS_Fortschritt.Visible = m_MitFortschritt
        iBS_F2Taste(m_ArtF2Taste)
        If Type.GetType("Mono.Runtime") IsNot Nothing Then iBS_UntermenuesUmschalten(Me)

    End Sub


End Class
