' Extends the Infragistics UltraGrid with column layouts that are saved per company, program and
' user, plus highlight colours for the active cell and rows. Layouts are stored in GLCFG_GRID
' under a key of FIRMA, PROGRAMM, BENUTZER, GRIDNAME and LAYOUTNAME. The text keys are uppercased,
' GRIDNAME falls back to the control's Name and LAYOUTNAME falls back to "*". iBSLayoutLaden reads
' the XML in DATEN and applies it band by band, iBSLayoutSpeichern writes the current layout back,
' and iBSLayoutLoeschen removes the row. When iBSLayoutVerwalten is set, right-clicking a header
' opens a menu that calls these routines and a company listing. The connection string and key
' properties must be set before any of these database routines run.
Imports System.IO
Imports System.Data.Odbc
Imports System.ComponentModel

<ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Public Class iBSuGrid
    Inherits Infragistics.Win.UltraWinGrid.UltraGrid

    <Description("Hilfe_Merkmal"), Category("iBS")>
    Public Property iBSHilfe_Einsprung() As String
        Get
            Return m_Hilfe_Einsprung
        End Get
        Set(ByVal s As String)
            m_Hilfe_Einsprung = s
        End Set
    End Property
    Private m_Hilfe_Einsprung As String

    <Description("Merkmal01 zur freien Verwednung"), Category("iBS"), DefaultValue("")>
    Public Property iBSMerkmal01() As String
        Get
            Return m_Merkmal01
        End Get
        Set(ByVal s As String)
            m_Merkmal01 = s
        End Set
    End Property
    Private m_Merkmal01 As String

    <Description("Merkmal02 zur freien Verwendung"), Category("iBS"), DefaultValue("")>
    Public Property iBSMerkmal02() As String
        Get
            Return m_Merkmal02
        End Get
        Set(ByVal Value As String)
            m_Merkmal02 = Value
        End Set
    End Property
    Private m_Merkmal02 As String

    <Description("Kann über dieses Feld gesucht werden"), Category("iBS"), DefaultValue(False)>
    Public Property iBSSuchFeld() As Boolean
        Get
            Return m_SuchFeld
        End Get
        Set(ByVal Value As Boolean)
            m_SuchFeld = Value
        End Set
    End Property
    Private m_SuchFeld As Boolean

    ''' <summary>
    ''' Gates the right-click layout menu in iBSuGrid_MouseDown; when False the menu never appears,
    ''' although iBSLayoutLaden can still be called directly.
    ''' </summary>
    <Description("Kann das Layout verwaltet und gespeichert werden"), Category("iBS"), DefaultValue(False)>
    Public Property iBSLayoutVerwalten() As Boolean
        Get
            Return m_LayoutVerwalten
        End Get
        Set(ByVal Value As Boolean)
            m_LayoutVerwalten = Value
        End Set
    End Property
    Private m_LayoutVerwalten As Boolean = False

    ''' <summary>
    ''' Company part of the layout key. Loading matches both 0 and this value and prefers the
    ''' non-zero row; saving and deleting use this value unless the firm-independent variant (FIRMA
    ''' 0) is chosen.
    ''' </summary>
    <Description("unter dieser Firma wird das Layout abgelegt [0=Firmen-unabhängig]"), Browsable(False), DefaultValue(0)>
    Public Property iBSFirma() As Integer
        Get
            Return m_Firma
        End Get
        Set(ByVal Value As Integer)
            m_Firma = Value
        End Set
    End Property
    Private m_Firma As Integer = 0

    ''' <summary>
    ''' Stored and matched uppercased; the SQL compares it with plain equality, so a value of "*"
    ''' matches only rows that were stored with "*".
    ''' </summary>
    <Description("unter diesem Benutzer wird das Layout abgelegt [*=Benutzer-unabhängig]"), Browsable(False), DefaultValue("")>
    Public Property iBSBenutzer() As String
        Get
            Return m_Benutzer
        End Get
        Set(ByVal Value As String)
            m_Benutzer = Value
        End Set
    End Property
    Private m_Benutzer As String = ""

    ''' <summary>
    ''' Uppercased before every query and insert, so the stored key is case-insensitive from the
    ''' grid's side.
    ''' </summary>
    <Description("unter diesem Programm wird das Layout abgelegt"), Browsable(False), DefaultValue("")>
    Public Property iBSProgramm() As String
        Get
            Return m_Programm
        End Get
        Set(ByVal Value As String)
            m_Programm = Value
        End Set
    End Property
    Private m_Programm As String = ""

    ''' <summary>
    ''' When empty, every query and insert uses the control's Name, uppercased, as GRIDNAME.
    ''' </summary>
    <Description("abw. Name des Grids"), Browsable(False), DefaultValue("")>
    Public Property iBSGridName() As String
        Get
            Return m_GridName
        End Get
        Set(ByVal Value As String)
            m_GridName = Value
        End Set
    End Property
    Private m_GridName As String = ""

    ''' <summary>
    ''' When empty, the literal "*" is used as LAYOUTNAME in every query and insert.
    ''' </summary>
    <Description("abw. Name des Layouts"), Browsable(False), DefaultValue("")>
    Public Property iBSLayoutName() As String
        Get
            Return m_LayoutName
        End Get
        Set(ByVal Value As String)
            m_LayoutName = Value
        End Set
    End Property
    Private m_LayoutName As String = ""

    ''' <summary>
    ''' Each database routine opens its own OdbcConnection from this string and closes and disposes
    ''' it in its Finally block.
    ''' </summary>
    <Description("ConnectionString für den Datenzugriff"), Browsable(False), DefaultValue("")>
    Public Property iBSConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal Value As String)
            m_ConnectionString = Value
        End Set
    End Property
    Private m_ConnectionString As String = ""

    ''' <summary>
    ''' Back colour the active cell had before the highlight was applied; it is restored on
    ''' deactivate or leave and then reset to Color.Empty.
    ''' </summary>
    Private _ColorBeiEnter As System.Drawing.Color = Color.Empty
    ''' <summary>
    ''' When True, the three cell-highlight handlers (activate, deactivate, leave) do nothing for
    ''' this grid.
    ''' </summary>
    <Description("Aktiv-Farbe bei diesem Feld nicht verwenden"), Category("iBS"), DefaultValue(False)>
    Public Property OhneAktivFarbe() As Boolean
        Get
            Return m_OhneAktivFarbe
        End Get
        Set(ByVal Value As Boolean)
            m_OhneAktivFarbe = Value
        End Set
    End Property
    Private m_OhneAktivFarbe As Boolean

    ''' <summary>
    ''' When True, the context menu leaves out the column chooser and the current-company save and
    ''' delete entries, keeping only the firm-independent save and delete entries and the company
    ''' listing.
    ''' </summary>
    <Description("Aufruf aus externem Kassenbuch"), Browsable(False), DefaultValue(False)>
    Public Property AusKassenbuchExtern() As Boolean
        Get
            Return m_AusKassenbuchExtern
        End Get
        Set(ByVal Value As Boolean)
            m_AusKassenbuchExtern = Value
        End Set
    End Property
    Private m_AusKassenbuchExtern As Boolean = False

    ' The most recently shown context menu, kept until the next one is shown or the grid is disposed.
    Private m_KontextMenu As ContextMenu = Nothing

    ''' <summary>
    ''' Public entry point for applying a stored layout. It must run after the grid's bands and
    ''' columns exist, because only columns whose keys already exist are changed. It returns
    ''' silently when no row or a NULL DATEN is found; any other error is shown in a message box
    ''' instead of being thrown.
    ''' </summary>
    Public Sub iBSLayoutLaden()
        Dim conWarenwirtschaft As OdbcConnection = Nothing
        Dim cmdWarenwirtschaft As OdbcCommand = Nothing
        Dim dsLayout As New DataSet()
        Dim intGridBand As Integer = 0
        Dim strKey As String = ""
        Dim objLayoutdaten As Object = Nothing
        Dim strLayoutdaten As String = ""
        Dim txtLayoutdaten As StringReader

        Try
            conWarenwirtschaft = New OdbcConnection(iBSConnectionString)
            conWarenwirtschaft.Open()

            cmdWarenwirtschaft = New OdbcCommand
            cmdWarenwirtschaft.Connection = conWarenwirtschaft

            'Daten holen
            cmdWarenwirtschaft.CommandText = _
              "SELECT DATEN FROM GLCFG_GRID " & _
              "WHERE (FIRMA = 0 OR FIRMA = ?) " & _
              "  AND PROGRAMM = ? " & _
              "  AND BENUTZER = ? " & _
              "  AND GRIDNAME = ? " & _
              "  AND LAYOUTNAME = ? " & _
              "ORDER BY FIRMA DESC"
            ' ODBC parameters are positional, so the Add order must match the order of the ?
            ' markers: FIRMA, PROGRAMM, BENUTZER, GRIDNAME, LAYOUTNAME. The same order is repeated
            ' in the delete and save queries.
            cmdWarenwirtschaft.Parameters.Add("FIRMA", OdbcType.Numeric).Value = iBSFirma
            cmdWarenwirtschaft.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = iBSProgramm.ToUpper
            cmdWarenwirtschaft.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSBenutzer.ToUpper
            If iBSGridName = "" Then
                cmdWarenwirtschaft.Parameters.Add("GRIDNAME", OdbcType.VarChar).Value = Name.ToUpper
            Else
                cmdWarenwirtschaft.Parameters.Add("GRIDNAME", OdbcType.VarChar).Value = iBSGridName.ToUpper
            End If
            If iBSLayoutName = "" Then
                cmdWarenwirtschaft.Parameters.Add("LAYOUTNAME", OdbcType.VarChar).Value = "*"
            Else
                cmdWarenwirtschaft.Parameters.Add("LAYOUTNAME", OdbcType.VarChar).Value = iBSLayoutName.ToUpper
            End If
            ' ExecuteScalar returns DATEN from the first row only, and ORDER BY FIRMA DESC puts a
            ' company-specific row ahead of the FIRMA 0 row. Example: with iBSFirma = 5 and rows
            ' for 0 and 5, the layout for 5 is applied; with only row 0 stored, the
            ' firm-independent layout is used.
            objLayoutdaten = cmdWarenwirtschaft.ExecuteScalar()

            If objLayoutdaten Is Nothing OrElse objLayoutdaten Is System.DBNull.Value Then
                Exit Sub
            Else
                ' The implicit conversion from Object to String compiles only with Option Strict
                ' Off.
                strLayoutdaten = objLayoutdaten
            End If

            txtLayoutdaten = New StringReader(strLayoutdaten)
            ' XmlReadMode.Auto picks up the inline schema written by iBSLayoutSpeichern, so
            ' POSITION, WIDTH and HIDDEN come back typed. Each DataTable stands for one band, in
            ' band order.
            dsLayout.ReadXml(txtLayoutdaten, XmlReadMode.Auto)

            'die ganzen Spalten durchlaufen, ihre Einstellungen
            'holen und zuweisen.

            intGridBand = 0
            For Each tblLayout As DataTable In dsLayout.Tables
                ' Rows are applied in ascending POSITION order, so visible positions are assigned
                ' from left to right.
                tblLayout.DefaultView.Sort = "POSITION ASC"
                For i As Integer = 0 To tblLayout.DefaultView.Count - 1
                    Dim drLayout As DataRow = tblLayout.DefaultView.Item(i).Row
                    ' Tables are matched to bands by index only; band keys are neither stored nor
                    ' checked.
                    With Me.DisplayLayout.Bands(intGridBand)
                        strKey = drLayout("KEY")
                        ' Keys in the saved layout that no longer exist in the grid are skipped,
                        ' and grid columns missing from the layout keep their current settings.
                        If .Columns.Exists(strKey) Then
                            .Columns(strKey).Header.VisiblePosition = drLayout("POSITION")
                            .Columns(strKey).Width = drLayout("WIDTH")
                            'ÄA 2017-26
                            If Not .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True Then
                                .Columns(strKey).Hidden = drLayout("HIDDEN")
                            End If
                        End If

                    End With

                Next

                ' Example: a grid with 2 bands and a layout with 3 tables applies tables 0 and 1;
                ' intGridBand then becomes 2, which exceeds Bands.Count - 1 = 1, and the loop
                ' ends.
                intGridBand = intGridBand + 1

                'wenn die Anzahl der Bänder im Dataset größer als die Anzahl im Grid ist, die Funktion verlassen
                If intGridBand > Me.DisplayLayout.Bands.Count - 1 Then
                    Exit For
                End If
            Next


        Catch ex As Exception
            ' The error is reported to the user and swallowed, so callers get no sign that loading
            ' failed.
            MessageBox.Show("Fehler in iBSLayoutLaden:" + vbCrLf + ex.Message, Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not cmdWarenwirtschaft Is Nothing Then
                cmdWarenwirtschaft.Dispose()
            End If
            If Not conWarenwirtschaft Is Nothing Then
                If conWarenwirtschaft.State <> ConnectionState.Closed Then conWarenwirtschaft.Close()
                conWarenwirtschaft.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the layout row that exactly matches the current key. ue_FA000 True targets the
    ''' firm-independent row (FIRMA 0) instead of iBSFirma. Because FIRMA is compared exactly,
    ''' deleting for the current company leaves any FIRMA 0 row in place, and the next
    ''' iBSLayoutLaden falls back to it. The grid's on-screen layout is not changed.
    ''' </summary>
    Private Sub iBSLayoutLoeschen(ByVal ue_FA000 As Boolean)
        Dim conWarenwirtschaft As OdbcConnection = Nothing
        Dim cmdWarenwirtschaft As OdbcCommand = Nothing

        Try
            conWarenwirtschaft = New OdbcConnection(iBSConnectionString)
            conWarenwirtschaft.Open()

            cmdWarenwirtschaft = New OdbcCommand
            cmdWarenwirtschaft.Connection = conWarenwirtschaft

            ' Uses the same key columns and parameter order as the load query; when no row
            ' matches, nothing is deleted and no message is shown.
            cmdWarenwirtschaft.CommandText = _
                        "DELETE FROM GLCFG_GRID " & _
              "WHERE FIRMA = ?   AND PROGRAMM = ?   AND BENUTZER = ?   AND GRIDNAME = ?   AND LAYOUTNAME = ?"
            If ue_FA000 Then
                cmdWarenwirtschaft.Parameters.Add("FIRMA", OdbcType.Numeric).Value = 0
            Else
                cmdWarenwirtschaft.Parameters.Add("FIRMA", OdbcType.Numeric).Value = iBSFirma
            End If
            cmdWarenwirtschaft.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = iBSProgramm.ToUpper
            cmdWarenwirtschaft.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSBenutzer.ToUpper
            If iBSGridName = "" Then
                cmdWarenwirtschaft.Parameters.Add("GRIDNAME", OdbcType.VarChar).Value = Name.ToUpper
            Else
                cmdWarenwirtschaft.Parameters.Add("GRIDNAME", OdbcType.VarChar).Value = iBSGridName.ToUpper
            End If
            If iBSLayoutName = "" Then
                cmdWarenwirtschaft.Parameters.Add("LAYOUTNAME", OdbcType.VarChar).Value = "*"
            Else
                cmdWarenwirtschaft.Parameters.Add("LAYOUTNAME", OdbcType.VarChar).Value = iBSLayoutName.ToUpper
            End If
            cmdWarenwirtschaft.ExecuteNonQuery()


        Catch ex As Exception
            MessageBox.Show("Fehler in iBSLayoutLoeschen:" + vbCrLf + ex.Message, Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not cmdWarenwirtschaft Is Nothing Then
                cmdWarenwirtschaft.Dispose()
            End If
            If Not conWarenwirtschaft Is Nothing Then
                If conWarenwirtschaft.State <> ConnectionState.Closed Then conWarenwirtschaft.Close()
                conWarenwirtschaft.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Serialises each band's column key, visible position, width and hidden flag to XML with
    ''' schema, then inserts or updates the DATEN column of the matching GLCFG_GRID row. ue_FA000
    ''' True stores the layout under FIRMA 0, so every company can fall back to it.
    ''' </summary>
    Private Sub iBSLayoutSpeichern(ByVal ue_FA000 As Boolean)
        Dim conWarenwirtschaft As OdbcConnection = Nothing
        Dim cmdWarenwirtschaft As OdbcCommand = Nothing
        Dim daWarenwirtschaft As OdbcDataAdapter = Nothing
        Dim tblWarenwirtschaft As DataTable = Nothing
        Dim cbWarenwirtschaft As OdbcCommandBuilder = Nothing
        Dim dsLayout As New DataSet
        Dim tblLayout As DataTable = Nothing
        Dim drLayout As DataRow = Nothing
        Dim intGridBand As Integer = 0
        Dim intColumn As Integer = 0

        Try
            'die LayoutInformationen aus dem Grid speichern
            intGridBand = 0
            ' One DataTable per band is added to dsLayout in band order, which iBSLayoutLaden
            ' relies on when it maps tables back to bands by index.
            For Each oBand As Infragistics.Win.UltraWinGrid.UltraGridBand In Me.DisplayLayout.Bands
                tblLayout = New DataTable
                tblLayout.Columns.Add("KEY", GetType(String))
                tblLayout.Columns.Add("POSITION", GetType(Integer))
                tblLayout.Columns.Add("WIDTH", GetType(Integer))
                tblLayout.Columns.Add("HIDDEN", GetType(Boolean))
                tblLayout.Columns.Add("FIXED", GetType(Boolean))
                dsLayout.Tables.Add(tblLayout)

                intColumn = 0 'Spalte
                ' intColumn tracks oColumn's index, so reading through
                ' Bands(intGridBand).Columns(intColumn) reaches the same column as oColumn.
                For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In oBand.Columns
                    With dsLayout.Tables(intGridBand)
                        drLayout = .NewRow()
                        'KEY, POSITION, WIDTH, HIDDEN
                        With Me.DisplayLayout.Bands(intGridBand)
                            drLayout("KEY") = .Columns(intColumn).Key
                            drLayout("POSITION") = .Columns(intColumn).Header.VisiblePosition
                            drLayout("WIDTH") = .Columns(intColumn).Width
                            drLayout("HIDDEN") = .Columns(intColumn).Hidden
                        End With
                        .Rows.Add(drLayout)
                    End With
                    intColumn = intColumn + 1
                Next oColumn
                intGridBand = intGridBand + 1
            Next oBand

            Dim intldat As StringWriter = New StringWriter
            ' WriteSchema embeds the column types, so iBSLayoutLaden reads POSITION and WIDTH back
            ' as Integer and HIDDEN as Boolean.
            dsLayout.WriteXml(intldat, XmlWriteMode.WriteSchema)

            'evtl. bestehendes Layout holen
            conWarenwirtschaft = New OdbcConnection(iBSConnectionString)
            conWarenwirtschaft.Open()

            cmdWarenwirtschaft = New OdbcCommand
            cmdWarenwirtschaft.Connection = conWarenwirtschaft

            ' The same five-part key as the delete query, with FIRMA compared exactly, so saving
            ' for a company never overwrites the FIRMA 0 row and the reverse.
            cmdWarenwirtschaft.CommandText = _
              "SELECT * FROM GLCFG_GRID " & _
              "WHERE FIRMA = ? " & _
              "  AND PROGRAMM = ? " & _
              "  AND BENUTZER = ? " & _
              "  AND GRIDNAME = ? " & _
              "  AND LAYOUTNAME = ?"
            If ue_FA000 Then
                cmdWarenwirtschaft.Parameters.Add("FIRMA", OdbcType.Numeric).Value = 0
            Else
                cmdWarenwirtschaft.Parameters.Add("FIRMA", OdbcType.Numeric).Value = iBSFirma
            End If
            cmdWarenwirtschaft.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = iBSProgramm.ToUpper
            cmdWarenwirtschaft.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSBenutzer.ToUpper
            If iBSGridName = "" Then
                cmdWarenwirtschaft.Parameters.Add("GRIDNAME", OdbcType.VarChar).Value = Name.ToUpper
            Else
                cmdWarenwirtschaft.Parameters.Add("GRIDNAME", OdbcType.VarChar).Value = iBSGridName.ToUpper
            End If
            If iBSLayoutName = "" Then
                cmdWarenwirtschaft.Parameters.Add("LAYOUTNAME", OdbcType.VarChar).Value = "*"
            Else
                cmdWarenwirtschaft.Parameters.Add("LAYOUTNAME", OdbcType.VarChar).Value = iBSLayoutName.ToUpper
            End If

            daWarenwirtschaft = New OdbcDataAdapter
            daWarenwirtschaft.SelectCommand = cmdWarenwirtschaft
            ' AddWithKey loads the table's key information into the DataTable; OdbcCommandBuilder
            ' builds its INSERT and UPDATE from this SELECT, which needs a primary key or unique
            ' column to find the row.
            daWarenwirtschaft.MissingSchemaAction = MissingSchemaAction.AddWithKey

            tblWarenwirtschaft = New DataTable
            daWarenwirtschaft.Fill(tblWarenwirtschaft)

            'ggf. einen neuen Datensatz anlegen
            If tblWarenwirtschaft.Rows.Count = 0 Then
                drLayout = tblWarenwirtschaft.NewRow()
                If ue_FA000 Then
                    drLayout("FIRMA") = 0
                Else
                    drLayout("FIRMA") = iBSFirma
                End If
                drLayout("PROGRAMM") = iBSProgramm.ToUpper
                drLayout("BENUTZER") = iBSBenutzer.ToUpper
                If iBSGridName = "" Then
                    drLayout("GRIDNAME") = Name.ToUpper
                Else
                    drLayout("GRIDNAME") = iBSGridName.ToUpper
                End If
                If iBSLayoutName = "" Then
                    drLayout("LAYOUTNAME") = "*"
                Else
                    drLayout("LAYOUTNAME") = iBSLayoutName.ToUpper
                End If
                tblWarenwirtschaft.Rows.Add(drLayout)
            End If

            ' Only DATEN is written, and only on the first fetched row.
            tblWarenwirtschaft.Rows(0)("DATEN") = intldat.ToString

            ' The builder has to exist before Update, because constructing it with
            ' daWarenwirtschaft is what supplies the adapter with insert and update commands.
            cbWarenwirtschaft = New OdbcCommandBuilder(daWarenwirtschaft)

            daWarenwirtschaft.Update(tblWarenwirtschaft)

        Catch ex As Exception
            MessageBox.Show("Fehler in iBSLayoutSpeichern:" + vbCrLf + ex.Message, Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not tblWarenwirtschaft Is Nothing Then
                tblWarenwirtschaft.Dispose()
            End If
            If Not tblLayout Is Nothing Then
                tblLayout.Dispose()
            End If
            If Not daWarenwirtschaft Is Nothing Then
                daWarenwirtschaft.Dispose()
            End If
            If Not dsLayout Is Nothing Then
                dsLayout.Dispose()
            End If
            dsLayout.Dispose()
            If Not cbWarenwirtschaft Is Nothing Then
                cbWarenwirtschaft.Dispose()
            End If
            If Not cmdWarenwirtschaft Is Nothing Then
                cmdWarenwirtschaft.Dispose()
            End If
            If Not conWarenwirtschaft Is Nothing Then
                If conWarenwirtschaft.State <> ConnectionState.Closed Then conWarenwirtschaft.Close()
                conWarenwirtschaft.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens a modal column chooser for band 0 only, listing columns in grid order; DisposeOnClose
    ''' frees the dialog when it closes. Columns hidden here change the grid only until a layout is
    ''' saved.
    ''' </summary>
    Private Sub iBSSpaltenEinAus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ccd As Infragistics.Win.UltraWinGrid.ColumnChooserDialog = _
          New Infragistics.Win.UltraWinGrid.ColumnChooserDialog(1)
        ccd.ColumnChooserControl.SourceGrid = Me
        ccd.ColumnChooserControl.CurrentBand = Me.DisplayLayout.Bands(0)
        ccd.DisposeOnClose = Infragistics.Win.DefaultableBoolean.True
        ccd.ColumnChooserControl.ColumnDisplayOrder = Infragistics.Win.UltraWinGrid.ColumnDisplayOrder.SameAsGrid
        ccd.ShowDialog()
    End Sub

    ''' <summary>
    ''' Menu handler: saves under the current company (iBSFirma).
    ''' </summary>
    Private Sub iBSLayoutSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        iBSLayoutSpeichern(False)
    End Sub

    ''' <summary>
    ''' Menu handler: saves under FIRMA 0, the firm-independent layout.
    ''' </summary>
    Private Sub iBSLayoutSpeichern000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        iBSLayoutSpeichern(True)
    End Sub

    ''' <summary>
    ''' Menu handler: deletes the row stored for the current company only.
    ''' </summary>
    Private Sub iBSLayoutLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        iBSLayoutLoeschen(False)
    End Sub

    ''' <summary>
    ''' Menu handler: deletes the FIRMA 0 row only.
    ''' </summary>
    Private Sub iBSLayoutLoeschen000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        iBSLayoutLoeschen(True)
    End Sub

    ''' <summary>
    ''' Lists every company that has a layout for this program, user, grid and layout name,
    ''' regardless of iBSFirma. The LEFT OUTER JOIN keeps layout rows whose company has no GLFIRMA
    ''' entry.
    ''' </summary>
    Private Sub iBSLayoutInWelchenFirmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim conWarenwirtschaft As OdbcConnection = Nothing
        Dim cmdWarenwirtschaft As OdbcCommand = Nothing
        Dim daWarenwirtschaft As OdbcDataAdapter = Nothing
        Dim tblWarenwirtschaft As New DataTable

        Try
            conWarenwirtschaft = New OdbcConnection(iBSConnectionString)
            conWarenwirtschaft.Open()

            cmdWarenwirtschaft = New OdbcCommand
            cmdWarenwirtschaft.Connection = conWarenwirtschaft

            cmdWarenwirtschaft.CommandText = _
              "SELECT " & _
              "GLCFG_GRID.FIRMA, " & _
              "RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1 " & _
              "FROM GLCFG_GRID " & _
              "LEFT OUTER JOIN GLFIRMA ON GLFIRMA.FIRMA = GLCFG_GRID.FIRMA " & _
              "WHERE GLCFG_GRID.PROGRAMM = ? " & _
              "  AND GLCFG_GRID.BENUTZER = ? " & _
              "  AND GLCFG_GRID.GRIDNAME = ? " & _
              "  AND GLCFG_GRID.LAYOUTNAME = ? " & _
              "ORDER BY GLCFG_GRID.FIRMA ASC"
            cmdWarenwirtschaft.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = iBSProgramm.ToUpper
            cmdWarenwirtschaft.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSBenutzer.ToUpper
            If iBSGridName = "" Then
                cmdWarenwirtschaft.Parameters.Add("GRIDNAME", OdbcType.VarChar).Value = Name.ToUpper
            Else
                cmdWarenwirtschaft.Parameters.Add("GRIDNAME", OdbcType.VarChar).Value = iBSGridName.ToUpper
            End If
            If iBSLayoutName = "" Then
                cmdWarenwirtschaft.Parameters.Add("LAYOUTNAME", OdbcType.VarChar).Value = "*"
            Else
                cmdWarenwirtschaft.Parameters.Add("LAYOUTNAME", OdbcType.VarChar).Value = iBSLayoutName.ToUpper
            End If

            daWarenwirtschaft = New OdbcDataAdapter(cmdWarenwirtschaft)
            daWarenwirtschaft.Fill(tblWarenwirtschaft)

            Dim strMessage As String = ""
            ' Chooses the text by row count: no rows, exactly one company (singular wording), or
            ' several companies (plural wording).
            If tblWarenwirtschaft.Rows.Count = 0 Then
                strMessage = "Es gibt noch keine Spalteneinstellungen."
            Else
                If tblWarenwirtschaft.Rows.Count = 1 Then
                    strMessage = "Es gibt Spalteneinstellungen für die folgende Firma:"
                Else
                    strMessage = "Es gibt Spalteneinstellungen in folgenden Firmen:"
                End If
                strMessage = strMessage & vbCrLf
                For i As Integer = 0 To tblWarenwirtschaft.Rows.Count - 1
                    ' The company number is padded to three digits, so FIRMA 7 appears as "007 - "
                    ' followed by the company name; FIRMA 0 is labelled as firm-independent
                    ' instead of showing a name.
                    strMessage = strMessage & CInt(tblWarenwirtschaft.Rows(i)("FIRMA")).ToString("000") & " - "
                    If CInt(tblWarenwirtschaft.Rows(i)("FIRMA")) = 0 Then
                        strMessage = strMessage & "firmenunabhängig"
                    Else
                        ' ToString turns a NULL name from the outer join into an empty string, so
                        ' the line still prints.
                        strMessage = strMessage & tblWarenwirtschaft.Rows(i)("GLFIRMA_BEZ1").ToString()
                    End If
                    strMessage = strMessage & vbCrLf
                Next
            End If

            MessageBox.Show(strMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Fehler in iBSLayoutInWelchenFirmen:" + vbCrLf + ex.Message, Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tblWarenwirtschaft.Dispose()
            If Not daWarenwirtschaft Is Nothing Then
                daWarenwirtschaft.Dispose()
            End If
            If Not cmdWarenwirtschaft Is Nothing Then
                cmdWarenwirtschaft.Dispose()
            End If
            If Not conWarenwirtschaft Is Nothing Then
                If conWarenwirtschaft.State <> ConnectionState.Closed Then conWarenwirtschaft.Close()
                conWarenwirtschaft.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Saves the newly active cell's own back colour and paints the global highlight colour over
    ''' it. Both global settings are read from iBSWCVariable.WCVar each time, so a change there
    ''' applies from the next activation.
    ''' </summary>
    Private Sub iBSuGrid_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.AfterCellActivate
        If Me.OhneAktivFarbe = False Then
            If iBSWCVariable.WCVar.MitAktivFarbe AndAlso
                iBSWCVariable.WCVar.AktivFarbe <> Color.Empty Then
                _ColorBeiEnter = Me.ActiveCell.Appearance.BackColor
                Me.ActiveCell.Appearance.BackColor = iBSWCVariable.WCVar.AktivFarbe
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts back the colour saved on activation before the cell loses activation, then clears the
    ''' saved value so it cannot be reused for another cell.
    ''' </summary>
    Private Sub iBSuGrid_BeforeCellDeactivate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.BeforeCellDeactivate
        If Me.OhneAktivFarbe = False Then
            If iBSWCVariable.WCVar.MitAktivFarbe AndAlso
                iBSWCVariable.WCVar.AktivFarbe <> Color.Empty Then
                Me.ActiveCell.Appearance.BackColor = _ColorBeiEnter
                _ColorBeiEnter = Color.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the global new-row and active-row colours into the layout's Override defaults
    ''' whenever the layout is initialised; each colour is skipped when it is disabled or
    ''' Color.Empty.
    ''' </summary>
    Private Sub iBSuGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Me.InitializeLayout
        If iBSWCVariable.WCVar.MitNewRowFarbe AndAlso
             iBSWCVariable.WCVar.NewRowFarbe <> Color.Empty Then
            Me.DisplayLayout.Override.AddRowAppearance.BackColor = iBSWCVariable.WCVar.NewRowFarbe
            Me.DisplayLayout.Override.TemplateAddRowAppearance.BackColor = iBSWCVariable.WCVar.NewRowFarbe
        End If
        If iBSWCVariable.WCVar.MitActiveRowFarbe AndAlso
            iBSWCVariable.WCVar.ActiveRowFarbe <> Color.Empty Then
            Me.DisplayLayout.Override.ActiveRowAppearance.BackColor = iBSWCVariable.WCVar.ActiveRowFarbe
        End If
    End Sub

    ''' <summary>
    ''' Performs the same restore as BeforeCellDeactivate when focus leaves the grid while a cell is
    ''' still active; the ActiveCell check covers a grid with no active cell.
    ''' </summary>
    Private Sub iBSuGrid_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        'ÄA 2017-18
        If Me.OhneAktivFarbe = False AndAlso Me.ActiveCell IsNot Nothing Then
            If iBSWCVariable.WCVar.MitAktivFarbe AndAlso
                iBSWCVariable.WCVar.AktivFarbe <> Color.Empty Then
                Me.ActiveCell.Appearance.BackColor = _ColorBeiEnter
                _ColorBeiEnter = Color.Empty
            End If
        End If
    End Sub

    'Ä 2018-7
    Private Sub iBSuGrid_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        'ÄA 2017-26
        If m_LayoutVerwalten = False Then
            ' Without layout management, mouse-downs get no extra handling at all.
            Exit Sub
        End If

        ' Only right-clicks on a column header or the row-selector header open the menu; a
        ' right-click elsewhere just clears the active cell.
        If e.Button = Windows.Forms.MouseButtons.Right Then 'right-click
            Me.ActiveCell = Nothing

            'find the element located at the current location 
            Dim el As Infragistics.Win.UIElement
            ' sender is the grid itself, accessed late-bound; ElementFromPoint returns the
            ' innermost UI element under the mouse position.
            el = sender.DisplayLayout.UIElement.ElementFromPoint(e.Location)

            'find the column or row header if there is one at the current location
            If el IsNot Nothing Then
                Dim chUIElement As Infragistics.Win.UltraWinGrid.HeaderUIElement
                Dim rshUIElement As Infragistics.Win.UltraWinGrid.RowSelectorHeaderUIElement
                ' GetAncestor walks up from that element to an enclosing header of either kind;
                ' each variable is Nothing when the click was not inside that kind of header.
                chUIElement = CType(el.GetAncestor(GetType(Infragistics.Win.UltraWinGrid.HeaderUIElement)), Infragistics.Win.UltraWinGrid.HeaderUIElement)
                rshUIElement = CType(el.GetAncestor(GetType(Infragistics.Win.UltraWinGrid.RowSelectorHeaderUIElement)), Infragistics.Win.UltraWinGrid.RowSelectorHeaderUIElement)
                If chUIElement IsNot Nothing OrElse rshUIElement IsNot Nothing Then
                    'create a context menu
                    If m_KontextMenu IsNot Nothing Then
                        ' Only the latest menu is kept: the previous one is disposed before a new
                        ' one is built, and iBSuGrid_Disposed frees the last one.
                        m_KontextMenu.Dispose()
                    End If
                    Dim cm As New ContextMenu()
                    m_KontextMenu = cm

                    'ÄA 2017-26
                    If m_AusKassenbuchExtern = False Then
                        ' Entries are added in a fixed order, and in external cash-book mode the
                        ' entries that depend on the current company are left out.
                        cm.MenuItems.Add("Spalten ein- und ausblenden", AddressOf iBSSpaltenEinAus_Click)
                        cm.MenuItems.Add("Spalteneinstellungen speichern (aktuelle Firma)", AddressOf iBSLayoutSpeichern_Click)
                    End If

                    cm.MenuItems.Add("Spalteneinstellungen speichern (firmenunabhängig)", AddressOf iBSLayoutSpeichern000_Click)

                    If m_AusKassenbuchExtern = False Then
                        cm.MenuItems.Add("Spalteneinstellungen löschen (aktuelle Firma)", AddressOf iBSLayoutLoeschen_Click)
                    End If

                    cm.MenuItems.Add("Spalteneinstellungen löschen (firmenunabhängig)", AddressOf iBSLayoutLoeschen000_Click)
                    cm.MenuItems.Add("In welchen Firmen gibt es Spalteneinstellungen?", AddressOf iBSLayoutInWelchenFirmen_Click)

                    ' e.Location is relative to the grid, which matches the control passed to
                    ' Show, so the menu opens at the mouse pointer.
                    cm.Show(Me, e.Location)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Releases the last context menu when the grid is disposed, because m_KontextMenu keeps it
    ''' alive.
    ''' </summary>
    Private Sub iBSuGrid_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If m_KontextMenu IsNot Nothing Then
            m_KontextMenu.Dispose()
            m_KontextMenu = Nothing
        End If
    End Sub
End Class
