' A Windows form that gathers parsed position data into a DataGridView, one row at a time, and
' builds a numbering mask from level, item and index definitions. It also offers file selection, a
' screenshot, sort toggles and an exit that stores the data. grid_spalten must run before
' grid_laden, because grid_laden addresses cells by column name. element_last names the column
' that the next value goes to. Zeile and ZEILEN_NR decide when a new row is appended. stufen,
' oz_maske, oz_num and tb_ozm build up the mask across successive oz_struktur calls.
Option Explicit On
Imports System.Xml
Imports System.IO

Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

    Friend WithEvents tb_dp As System.Windows.Forms.TextBox
    Friend WithEvents Stufen_Pos_Grid As System.Windows.Forms.DataGridView
    Friend WithEvents tb_ozm As System.Windows.Forms.TextBox
    Friend WithEvents bt_S_P As System.Windows.Forms.Button
    Friend WithEvents bt_ende As System.Windows.Forms.Button
    Friend WithEvents lb_ep_anteile As System.Windows.Forms.Label
    Friend WithEvents cb_ep_anteile As System.Windows.Forms.ComboBox
    Friend WithEvents tb_pos_in_db As System.Windows.Forms.TextBox
    Friend WithEvents TB_Zeile As System.Windows.Forms.TextBox

    ''' <summary>
    ''' When this is empty, grid_laden writes nothing and returns False; texte_grid sets it for a
    ''' moment to a text column name and then restores the caller's value.
    ''' </summary>
    Dim element_last As String ' das letzte Element, das gesetzt wurde oder werden muss
    ''' <summary>
    ''' tiefe_s1 to tiefe_s5 are filled only in the Item branch of oz_struktur, and each higher
    ''' level is two deeper than the level below it.
    ''' </summary>
    Dim tiefe_s1 As Integer
    Dim tiefe_s2 As Integer
    Dim tiefe_s3 As Integer
    Dim tiefe_s4 As Integer
    Dim tiefe_s5 As Integer
    Dim len As Integer
    ''' <summary>
    ''' Chooses the branch that oz_struktur takes: Lot/Los, BoQLevel, Item, Index or anything else.
    ''' </summary>
    Dim oz_type As String '  wird sowohl für die Maske als auch zur Steuerung des Programmes benötigt
    ''' <summary>
    ''' The six parts are listed in cb_ep_anteile by ep_anteile_anzeigen, up to the count in
    ''' anz_ep_anteile.
    ''' </summary>
    Public ep_anteil1 As String
    Public ep_anteil2 As String
    Public ep_anteil3 As String
    Public ep_anteil4 As String
    Public ep_anteil5 As String
    Public ep_anteil6 As String
    ''' <summary>
    ''' Slot 0 holds the current level label, which each BoQLevel copies into slot stufen after
    ''' growing the array.
    ''' </summary>
    Dim st_bez As String()
    ''' <summary>
    ''' Parsed with CInt wherever it is used; an empty string skips every mask update in
    ''' oz_struktur.
    ''' </summary>
    Dim OZ_Length As String
    Dim oz_nummer As String
    ''' <summary>
    ''' In the Index branch, "left" gives L and any other non-empty value gives R.
    ''' </summary>
    Dim OZ_ausrichtung As String
    Dim oz_ausr As String
    ''' <summary>
    ''' Written into the TYP column of each new grid row and into the debug lines of texte_grid.
    ''' </summary>
    Dim TYP_PS As String
    Dim n As Integer
    ''' <summary>
    ''' Copied into the ID column of the last row on every grid_laden call, so that row carries the
    ''' most recent ID.
    ''' </summary>
    Dim XML_ID As String
    ''' <summary>
    ''' When the target element is Qty, grid_laden uses this value instead of the passed value.
    ''' </summary>
    Public pos_lv_menge As Double
    ''' <summary>
    ''' image_width goes into the image column when it is non-zero; otherwise image_type is used.
    ''' </summary>
    Public image_type As String
    Public image_width As Integer

    ''' <summary>
    ''' Moves each pending text buffer (short text, long text, hint) into the grid column of the
    ''' same name. Around each grid_laden call it saves and restores element_last and Zeile, so the
    ''' caller's target column and row counter stay unchanged. Always returns True.
    ''' </summary>
    Public Function texte_grid() As Boolean
        Dim element, value As String
        Dim laenge, Zeile_last As Integer
        If kurztext_vorhanden = True Then
            laenge = sb_kurztext_texte.Length
            If laenge > 0 Then
                element = element_last
                '-------------------------------------------------------------------------------
                ' wenn die Position debuggt werden soll
                '-------------------------------------------------------------------------------
                If phase = 7 And deb_phasePOS = True Then
                    ' The preview is capped at 30 characters so that ToString(0, laenge) stays
                    ' within the buffer: a 12-char buffer prints 12 characters, a 200-char buffer
                    ' prints 30.
                    laenge = sb_kurztext_texte.Length
                    If laenge > 30 Then laenge = 30
                    Write(2, "Phase:" & phase & " / " & TYP_PS & " in ZL:" & Zeile & _
                    "Text  :" & sb_kurztext_texte.ToString(0, laenge) & ">" & vbCrLf)
                End If
                value = sb_kurztext_texte.ToString
                Zeile_last = Zeile
                element_last = "Kurztext"
                grid_laden(value)
                Zeile = Zeile_last
                element_last = element
            End If
            ' The flag and counter are reset even when the buffer was empty; the StringBuilder
            ' itself is not cleared here.
            kurztext = False
            kt_anz = 0
        End If
        If langtext_vorhanden = True Then
            laenge = sb_langtext_texte.Length
            If laenge > 0 Then
                element = element_last
                If phase = 7 And deb_phasePOS = True Then
                    laenge = sb_langtext_texte.Length
                    If laenge > 30 Then laenge = 30
                    Write(2, "Phase:" & phase & " / " & TYP_PS & " in ZL:" & Zeile & _
                    "Text  :" & sb_langtext_texte.ToString(0, laenge) & ">" & vbCrLf)
                End If
                ' The Langtext column exists only when langtexte_einlesen is set (see
                ' grid_spalten), so long text is copied only in that case, while the flags below
                ' are still reset.
                If langtexte_einlesen = True Then
                    value = sb_langtext_texte.ToString
                    Zeile_last = Zeile
                    element_last = "Langtext"
                    grid_laden(value)
                    Zeile = Zeile_last
                    element_last = element
                End If
            End If
            langtext = False
            lt_anz = 0
        End If
        If hinweis_vorhanden = True Then
            laenge = sb_hinweis_texte.Length
            If laenge > 0 Then
                element = element_last
                If phase = 7 And deb_phasePOS = True Then
                    laenge = sb_hinweis_texte.Length
                    If laenge > 30 Then laenge = 30
                    Write(2, "Phase:" & phase & " / " & TYP_PS & " in ZL:" & Zeile & _
                    "Hinweis  :" & sb_hinweis_texte.ToString(0, laenge) & ">" & vbCrLf)
                End If
                value = sb_hinweis_texte.ToString
                Zeile_last = Zeile
                element_last = "Hinweis"
                grid_laden(value)
                Zeile = Zeile_last
                element_last = element
            End If
            hinweis = False
            kt_anz = 0
        End If
        Return True
    End Function
    ''' <summary>
    ''' Writes one value into the last grid row, in the column named by element_last. It first
    ''' appends a row when the element is not OZ and the grid has fewer rows than Zeile. Returns
    ''' False when no target is set or the value is empty; otherwise returns True, even if writing
    ''' failed.
    ''' </summary>
    Private Function grid_laden(ByVal wert As String) As Boolean
        Dim element, wert_str, err_txt As String
        Dim zeichen As Char = "T"c
        ' VB treats Nothing as an empty string in a string comparison, so an empty value also ends
        ' here with False.
        If wert.ToString = Nothing Then Return False
        Dim elementindex As String = ""
        If Not element_last = "" Then
            element = element_last
            ' zur Information des Benutzers am Bildschirm wird die aktuelle Zeilennummer ausgegeben
            If Not element = "OZ" AndAlso Stufen_Pos_Grid.Rows.Count < Zeile Then
                Stufen_Pos_Grid.Rows.Add()
                Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells("TYP").Value = TYP_PS
                ZEILEN_NR = ZEILEN_NR + 1
                ' The row number is zero-padded to eight digits (42 becomes "00000042"), so a text
                ' sort on the Zeile column keeps the numeric order.
                wert_str = String.Format("{0,8:d8}", ZEILEN_NR)
                Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells("Zeile").Value = wert_str
                TB_Zeile.Text = wert_str
                TB_Zeile.BackColor = Color.Yellow
                ' Lets the window repaint now and then while rows are added, as throttled by
                ' do_events.
                do_events(100)
            End If
            Try
                ' The passed value is ignored for Qty: pos_lv_menge 12.5 is shown with three
                ' decimals as 12.500, using the current culture's separator.
                If element = "Qty" Then
                    wert = String.Format("{0:f3}", CDec(pos_lv_menge.ToString()))
                End If
                wert_str = wert.ToString()
                If element = "Langtext" Or element = "Kurztext" Then
                    crlf_entfernen(wert_str)
                End If
                ' ID and MarkupType are not written under their own names: ID always gets XML_ID
                ' below, and MarkupType goes to the Provis column.
                If Not element = "ID" And Not element = "MarkupType" Then
                    Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells(element).Value = wert_str
                End If
                Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells("ID").Value = XML_ID
                If element = "MarkupType" Then element = "Provis"
                ' A "NULL" value is not written in this second write; for MarkupType this is the
                ' only write, so a "NULL" markup type leaves the Provis cell empty.
                If Not wert_str = "NULL" And Not element = "ID" Then
                    Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells(element).Value = wert_str
                End If
                If element = "Provis" Then
                    Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells(element).Style.ForeColor = Color.Red
                End If
                ' The image cell is filled only when imageNumber has changed since the last write,
                ' so each image is noted in one row only.
                If imageNumber > 0 And Not imageNumber = imageaktuell Then
                    If image_width <> 0 Then
                        Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells("BILD").Value = image_width
                    Else
                        Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells("BILD").Value = image_type
                    End If
                    imageaktuell = imageNumber
                End If
            Catch ex As Exception
                ' Any failure, such as a missing column or a conversion error, is swallowed; the
                ' row keeps whatever was already written, and only elements outside the listed
                ' ones set err_txt.
                Select Case element
                    Case "UP"
                    Case "UPBKdn"
                    Case "NotAppl"
                    Case "MarkupType"
                    Case "QU"
                    Case Else
                        err_txt = element
                End Select
            End Try
            If ZEILEN_NR < 30 Then do_events(100)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Yields to the message loop only once more than 30 rows exist. From 31 to 100 rows it yields
    ''' on every 10th row; beyond that, on every anzahl-th row. With anzahl 100, row 40 yields, row
    ''' 150 does not (Int(1.5)*100 = 100), and row 200 does.
    ''' </summary>
    Public Sub do_events(ByVal anzahl As Integer)
        If ZEILEN_NR > 30 Then
            If ZEILEN_NR < 101 Then anzahl = 10
            If Int(ZEILEN_NR / anzahl) * anzahl = ZEILEN_NR Then
                Application.DoEvents()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the grid columns in display order and scales each width by spaltenfaktor. Level
    ''' columns are added from the highest level down, so they read S5 to S1 from left to right.
    ''' Because stufen also counts the item level, stufen 3 gives S2 and S1.
    ''' </summary>
    Private Function grid_spalten() As Boolean
        Dim kt_faktor As Integer = 1
        '===========================================================
        ' die Spaltenköpfe werden je nach Anzahl der Stufen eingetragen
        '===========================================================
        Stufen_Pos_Grid.Columns.Add("Zeile", "Zeile")
        Stufen_Pos_Grid.Columns("Zeile").Width = 12 * spaltenfaktor
        Stufen_Pos_Grid.Columns.Add("TYP", "SP")
        Stufen_Pos_Grid.Columns("TYP").Width = 5 * spaltenfaktor
        If stufen > 5 Then
            Stufen_Pos_Grid.Columns.Add("Stufe5", "S5")
            Stufen_Pos_Grid.Columns("Stufe5").Width = 5 * spaltenfaktor
        End If
        If stufen > 4 Then
            Stufen_Pos_Grid.Columns.Add("Stufe4", "S4")
            Stufen_Pos_Grid.Columns("Stufe4").Width = 5 * spaltenfaktor
        End If
        If stufen > 3 Then
            Stufen_Pos_Grid.Columns.Add("Stufe3", "S3")
            Stufen_Pos_Grid.Columns("Stufe3").Width = 5 * spaltenfaktor
        End If
        If stufen > 2 Then
            Stufen_Pos_Grid.Columns.Add("Stufe2", "S2")
            Stufen_Pos_Grid.Columns("Stufe2").Width = 5 * spaltenfaktor
        End If
        If stufen > 1 Then
            Stufen_Pos_Grid.Columns.Add("Stufe1", "S1")
            Stufen_Pos_Grid.Columns("Stufe1").Width = 5 * spaltenfaktor
        End If
        Stufen_Pos_Grid.Columns.Add("Item", "Position")
        Stufen_Pos_Grid.Columns("Item").Width = 10 * spaltenfaktor
        If OZ_index > 0 Then
            Stufen_Pos_Grid.Columns.Add("Index", "I")
            Stufen_Pos_Grid.Columns("Index").Width = 5 * spaltenfaktor
        End If
        Stufen_Pos_Grid.Columns.Add("Qty", "Menge")
        Stufen_Pos_Grid.Columns("Qty").Width = 16 * spaltenfaktor
        Stufen_Pos_Grid.Columns("Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
        ' When tb_dp holds exactly "84", the unit, markup and text columns are all left out.
        If Not tb_dp.Text = "84" Then
            Stufen_Pos_Grid.Columns.Add("QU", "ME")
            Stufen_Pos_Grid.Columns("QU").Width = 8 * spaltenfaktor
            Stufen_Pos_Grid.Columns.Add("Provis", "PA")
            Stufen_Pos_Grid.Columns("Provis").Width = 7 * spaltenfaktor
            Stufen_Pos_Grid.Columns.Add("Kurztext", "Kurztext")
            ' With no Langtext column, the short text gets double width: 100 * 2 * spaltenfaktor.
            If langtexte_einlesen = False Then kt_faktor = 2
            Stufen_Pos_Grid.Columns("Kurztext").Width = 100 * kt_faktor * spaltenfaktor
            If langtexte_einlesen = True Then
                Stufen_Pos_Grid.Columns.Add("Langtext", "Langtext")
                Stufen_Pos_Grid.Columns("Langtext").Width = 100 * spaltenfaktor
            End If
            If hinweise_einlesen = True Then
                Stufen_Pos_Grid.Columns.Add("Hinweis", "Hinweis")
                Stufen_Pos_Grid.Columns("Hinweis").Width = 100 * spaltenfaktor
            End If
        End If
        ' The unit price and total price columns exist only with EP_NACH_EPFAKT set.
        If EP_NACH_EPFAKT = True Then
            Stufen_Pos_Grid.Columns.Add("UP", "EP")
            Stufen_Pos_Grid.Columns("UP").Width = 15 * spaltenfaktor
            Stufen_Pos_Grid.Columns("UP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            Stufen_Pos_Grid.Columns.Add("IT", "GP")
            Stufen_Pos_Grid.Columns("IT").Width = 15 * spaltenfaktor
            Stufen_Pos_Grid.Columns("IT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
        End If
        Stufen_Pos_Grid.Columns.Add("ID", "Ident.")
        Stufen_Pos_Grid.Columns("ID").Width = 20 * spaltenfaktor
        ' The image column is created only when image_speichern is set.
        If image_speichern = True Then
            Stufen_Pos_Grid.Columns.Add("Bild", "Bild")
            Stufen_Pos_Grid.Columns("Bild").Width = 10 * spaltenfaktor
        End If
    End Function
    Public Function grid_spalten_minimum() As Boolean
    End Function
    ''' <summary>
    ''' Extends the numbering mask by one definition, using oz_type, OZ_Length, oz_nummer and
    ''' OZ_ausrichtung set beforehand. oz_maske receives the digit count, oz_num receives N for
    ''' numeric or A otherwise, and tb_ozm receives one character per digit through ozm_erstellen.
    ''' Lot and level entries insert at index 5 and then drop the first character, so the string
    ''' length stays the same. Item entries insert at index 5 and Index entries at index 6, without
    ''' dropping.
    ''' </summary>
    Public Function oz_struktur() As Boolean
        '-----------------------------------------------
        ' die OZ-Maske wird gebildet / jeder OZ-Typ steht pro Stufe stellvertretend für die Stellen in der OZ
        '-----------------------------------------------
        If oz_type = "Lot" Or oz_type = "Los" Then ' ein LOS kann es nur einmal geben / oft Nummer=Nein
            ' A Lot counts as one more level and also sets LOS.
            stufen = stufen + 1
            LOS = True
            If Not OZ_Length = "" Then
                oz_maske = oz_maske.Insert(5, CStr(CInt(OZ_Length.ToString())))
                oz_maske = Mid(oz_maske, 2) ' das blank in der 1. Stelle von 555_.... muß wieder raus
                ozm_erstellen(CInt(OZ_Length.ToString()), CStr(stufen))
            End If
            If Not oz_nummer = "" Then
                If oz_nummer.ToString() = "Yes" Then
                    oz_num = oz_num.Insert(5, "N")
                Else
                    oz_num = oz_num.Insert(5, "A")
                End If
                oz_num = Mid(oz_num, 2)
            End If
            ' Once ende is set, the function leaves before the level limit check.
            If ende = True Then Exit Function
            ' More than five levels are rejected with a message and a False result.
            If stufen > 5 Then
                MsgBox("Die XML-Datei enthält mehr als 5 (max.zulässige) Stufen:" & stufen) : Return False
            End If
        ElseIf oz_type = "BoQLevel" Then
            stufen = stufen + 1
            If Not OZ_Length = "" Then
                oz_maske = oz_maske.Insert(5, CStr(CInt(OZ_Length.ToString())))
                oz_maske = Mid(oz_maske, 2) ' das blank in der 1. Stelle von 555_.... muß wieder raus
                ozm_erstellen(CInt(OZ_Length.ToString()), CStr(stufen))
            End If
            ' ReDim Preserve grows st_bez to stufen + 1 slots and keeps the labels already stored.
            ReDim Preserve st_bez(stufen)
            st_bez(stufen) = st_bez(0)
            If Not oz_nummer = "" Then
                If oz_nummer.ToString() = "Yes" Then
                    oz_num = oz_num.Insert(5, "N")
                Else
                    oz_num = oz_num.Insert(5, "A")
                End If
                oz_num = Mid(oz_num, 2)
            End If
            If ende = True Then Exit Function
            If stufen > 5 Then
                MsgBox("Die XML-Datei enthält mehr als 5 (max.zulässige) Stufen:" & stufen) : Return False
            End If
        ElseIf oz_type = "Item" Then
            ' Any item depth other than 4 is treated as 3. Each level above the item is then two
            ' deeper: with stufen 2 and tiefe 4, tiefe_s2 = 4 and tiefe_s1 = 6.
            If tiefe <> 4 Then tiefe = 3
            If stufen > 4 Then
                tiefe_s5 = tiefe
                tiefe_s4 = tiefe_s5 + 2
                tiefe_s3 = tiefe_s4 + 2
                tiefe_s2 = tiefe_s3 + 2
                tiefe_s1 = tiefe_s2 + 2
            ElseIf stufen > 3 Then
                tiefe_s4 = tiefe
                tiefe_s3 = tiefe_s4 + 2
                tiefe_s2 = tiefe_s3 + 2
                tiefe_s1 = tiefe_s2 + 2
            ElseIf stufen > 2 Then
                tiefe_s3 = tiefe
                tiefe_s2 = tiefe_s3 + 2
                tiefe_s1 = tiefe_s2 + 2
            ElseIf stufen > 1 Then
                tiefe_s2 = tiefe
                tiefe_s1 = tiefe_s2 + 2
            ElseIf stufen > 0 Then
                tiefe_s1 = tiefe
            End If
            ' The item is counted only after the depths are computed, so the branches above see
            ' the number of levels alone.
            stufen = stufen + 1
            If Not OZ_Length = "" Then
                ' An item length of 1 is widened to 2 in both oz_maske and tb_ozm.
                If OZ_Length = "1" Then OZ_Length = "2"
                oz_maske = oz_maske.Insert(5, CStr(CInt(OZ_Length.ToString())))
                ' Item digits appear as P in tb_ozm; level digits use the level number and index
                ' digits use I.
                ozm_erstellen(CInt(OZ_Length.ToString()), "P")
            End If
            If Not oz_nummer = "" Then
                If oz_nummer.ToString() = "Yes" Then
                    oz_num = oz_num.Insert(5, "N")
                Else
                    oz_num = oz_num.Insert(5, "A")
                End If
            End If
        ElseIf oz_type = "Index" Then
            ' A non-zero OZ_index makes grid_spalten add the Index column.
            OZ_index = 1
            If Not OZ_Length = "" Then
                oz_maske = oz_maske.Insert(6, CStr(CInt(OZ_Length.ToString())))
                ozm_erstellen(CInt(OZ_Length.ToString()), "I")
            End If
            If Not oz_nummer = "" Then
                If oz_nummer.ToString() = "Yes" Then
                    oz_num = oz_num.Insert(6, "N")
                Else
                    oz_num = oz_num.Insert(6, "A")
                End If
            End If
            If Not OZ_ausrichtung = "" Then
                If OZ_ausrichtung.ToString() = "left" Then
                    oz_ausr = "L"
                Else
                    oz_ausr = "R"
                End If
            End If
        Else
            ' Any other oz_type inserts a "0" at index 6 and changes nothing else.
            oz_maske = oz_maske.Insert(6, "0")
        End If
        Return True
    End Function
    ''' <summary>
    ''' Appends str to tb_ozm anz times by recursion, adding 1 to oz_summe for each character. For
    ''' example, anz 3 and str "2" append "222" and raise oz_summe by 3. With anz 0 it only sets the
    ''' colour again.
    ''' </summary>
    Public Function ozm_erstellen(ByVal anz As Integer, ByVal str As String) As Boolean
        If anz > 0 Then
            tb_ozm.Text = tb_ozm.Text & str : anz = anz - 1 : oz_summe = oz_summe + 1
            If anz > 0 Then ozm_erstellen(anz, str)
        End If
        ' The colour shows the total mask length: under 10 green, 10 to 14 yellow, over 14 red.
        Select Case oz_summe
            Case Is < 10
                tb_ozm.BackColor = Color.Green
            Case Is > 14
                tb_ozm.BackColor = Color.Red
            Case Else
                tb_ozm.BackColor = Color.Yellow
        End Select
    End Function
    ''' <summary>
    ''' Fills the combo box with up to six price parts, limited by anz_ep_anteile. A part that is
    ''' Nothing or an empty string is skipped, because VB compares both as equal to Nothing.
    ''' </summary>
    Public Function ep_anteile_anzeigen() As Boolean
        lb_ep_anteile.Text = anz_ep_anteile & " EP-Anteile:"
        ' This single-line If continues onto the next line: the first part also makes the label
        ' and combo box visible, and without it only "Keine" is added.
        If anz_ep_anteile > 0 And Not ep_anteil1 = Nothing Then cb_ep_anteile.Items.Add(ep_anteil1) : cb_ep_anteile.Text = ep_anteil1 : lb_ep_anteile.Visible = True : cb_ep_anteile.Visible = True _
        Else cb_ep_anteile.Items.Add("Keine")
        If anz_ep_anteile > 1 And Not ep_anteil2 = Nothing Then cb_ep_anteile.Items.Add(ep_anteil2)
        If anz_ep_anteile > 2 And Not ep_anteil3 = Nothing Then cb_ep_anteile.Items.Add(ep_anteil3)
        If anz_ep_anteile > 3 And Not ep_anteil4 = Nothing Then cb_ep_anteile.Items.Add(ep_anteil4)
        If anz_ep_anteile > 4 And Not ep_anteil5 = Nothing Then cb_ep_anteile.Items.Add(ep_anteil5)
        If anz_ep_anteile > 5 And Not ep_anteil6 = Nothing Then cb_ep_anteile.Items.Add(ep_anteil6)
    End Function
    ''' <summary>
    ''' GAEB runs with whatever jalrinex_Pfad holds, whether or not a file was picked in the dialog.
    ''' </summary>
    Private Sub cmd_suchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_suchen.Click
        Dim f As Boolean = g2000pfad()
        GAEB(jalrinex_Pfad)
    End Sub
    ''' <summary>
    ''' Returns True only when a file is confirmed; on cancel jalrinex_Pfad keeps its old value.
    ''' </summary>
    Public Function g2000pfad() As Boolean
        Dim i As Integer
        Dim openfile As New OpenFileDialog
        ' The dialog opens in the folder of the current path; FilterIndex is 1-based, so 2
        ' preselects the *.X8* filter.
        openfile.InitialDirectory = System.IO.Path.GetDirectoryName(jalrinex_Pfad)
        openfile.Filter = "Alle Dateien (*.*)|*.*|Gaeb2000-Datei (*.X8*)|*.X8*"
        openfile.FilterIndex = 2
        openfile.RestoreDirectory = True
        openfile.Title = "Gaeb2000-XML-Datei fehlt: " & jalrinex_Pfad
        ' Five beeps come before the dialog, because its title reports the file as missing.
        For i = 1 To 5
            Beep()
        Next
        If openfile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            jalrinex_Pfad = openfile.FileName
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Shows the info form without blocking this form.
    ''' </summary>
    Private Sub bt_jalrinex_info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_jalrinex_info.Click
        jalrinex_info.Show()
    End Sub
    Public Sub trace_tiefe(ByVal OZ As String, ByVal tiefe As Integer, ByVal value As Integer)
    End Sub
    ''' <summary>
    ''' Copies the screen from its top-left corner, over an area 50 pixels wider and taller than the
    ''' primary working area, so the image covers more than this form. It then offers to save the
    ''' image. tg only supplies the resolution of the new bitmap.
    ''' </summary>
    Public Sub HardCopy(ByVal ue_Me As Form)
        ' Declare a variable from Graphics class
        Dim gr As Graphics
        ' Get a graphics holding this
        Dim tg = ue_Me.CreateGraphics()
        ' Sets size of form as Size variable
        Dim formSize As New Size(Screen.PrimaryScreen.WorkingArea.Width + 50, Screen.PrimaryScreen.WorkingArea.Height + 50)
        ' Declare bit to save - fills it full size of screen
        Dim bm As New Bitmap(Screen.PrimaryScreen.WorkingArea.Width + 50, Screen.PrimaryScreen.WorkingArea.Height + 50, tg)
        ' Get bm into gr
        gr = Graphics.FromImage(bm)
        ' Copy Screen image into gr
        gr.CopyFromScreen(0, 0, 0, 0, formSize)
        ' The graphics objects are released before the dialog; the bitmap is kept until it is
        ' saved or the dialog is cancelled.
        gr.Dispose()
        tg.Dispose()
        ' Dialogue to save app screen
        Dim savefile As New SaveFileDialog
        savefile.DefaultExt = "PNG"
        savefile.Filter = "HardCopy-Datei (*.png)|*.png|Alle Dateien (*.*)|*.*"
        If savefile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            bm.Save(savefile.FileName)
            bm.Dispose()
            Exit Sub
        End If
        bm.Dispose()
    End Sub
    ''' <summary>
    ''' Encodes the image as GIF in memory and returns its bytes as decimal numbers, each followed
    ''' by a comma: bytes 71 and 73 give "71,73,". Nothing gives an empty string.
    ''' </summary>
    Public Function ImageConversion(ByVal image As System.Drawing.Image) As String
        Dim i As Integer
        If image Is Nothing Then Return ("")
        Dim memoryStream As New System.IO.MemoryStream()
        image.Save(memoryStream, System.Drawing.Imaging.ImageFormat.Gif)
        ' image data in Byte array (comma separated)
        Dim imgStr As String = ""
        For i = 0 To memoryStream.ToArray().Length - 1
            imgStr = imgStr & memoryStream.ToArray()(i) & ","
        Next
        Return imgStr
    End Function
    Private Sub bt_hardcopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_hardcopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Cycles through three states: * to S (TYP descending), S to P (TYP ascending), and P back to
    ''' * (original order, through the zero-padded Zeile column). Any other p_S value leaves the
    ''' grid unchanged.
    ''' </summary>
    Private Sub bt_P_S_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_S_P.Click
        If p_S = "*" Then
            p_S = "S"c
            bt_S_P.Text = "S"
            Stufen_Pos_Grid.Sort(Stufen_Pos_Grid.Columns("TYP"), System.ComponentModel.ListSortDirection.Descending)
        ElseIf p_S = "S" Then
            p_S = "P"c
            bt_S_P.Text = "P"
            Stufen_Pos_Grid.Sort(Stufen_Pos_Grid.Columns("TYP"), System.ComponentModel.ListSortDirection.Ascending)
        ElseIf p_S = "P" Then
            p_S = "*"c
            bt_S_P.Text = "S/P"
            Stufen_Pos_Grid.Sort(Stufen_Pos_Grid.Columns("Zeile"), System.ComponentModel.ListSortDirection.Ascending)
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Hides the button and shows the progress box, then lets the window repaint before the data is
    ''' stored synchronously, and only then exits the application.
    ''' </summary>
    Private Sub bt_ende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ende.Click
        bt_ende.BackColor = Color.Aqua
        bt_ende.Visible = False
        tb_pos_in_db.Visible = True
        Application.DoEvents()
        Daten_in_DB_XML_ZIP()
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Exits the application without storing the data.
    ''' </summary>
    Private Sub bt_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_close.Click
        Application.Exit()
    End Sub
    Private Sub Stufen_Pos_Grid_Cellbeginedit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Stufen_Pos_Grid.CellBeginEdit

    End Sub

    Private Sub Stufen_Pos_Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Stufen_Pos_Grid.CellContentClick

    End Sub
End Class
''' <summary>
''' Holds one image reference in a public field.
''' </summary>
Class bild
    Public picture As System.Drawing.Image
End Class
