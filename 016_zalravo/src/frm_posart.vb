''' <summary>
''' Lets the user assign a JALRINEX XML position type to one of the position types in
''' frm_jalrinex.dtkabpoa, with the current position's data from frm_jalrinex shown alongside. On
''' load the grid gets its columns, then one row per dtkabpoa row, including any mapping already
''' stored in that row's KOMMENTAR, and the text box is seeded from frm_jalrinex.pos_art. A double
''' click, or the button once a cell has been clicked, runs poa_uebernehmen. It writes the mapping
''' back into KOMMENTAR, pa_jalrinex and, through posart_kavor, one of pa01 to pa10, then closes the
''' form. All data read and written is shared through frm_jalrinex's members.
''' </summary>
Public Class frm_posart
    Dim M_POSART_PROJEKT As String = "Die Positionsart durch ??? zuordnen"

    ''' <summary>
    ''' The order matters: the columns must exist before kabpoa_laden fills cells by column name,
    ''' and tb_x_posart is set only after the grid is filled.
    ''' </summary>
    Private Sub posart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & "      Version:" & My.Application.Info.Version.ToString
        tb_firma.Text = frm_jalrinex.firma
        tb_projekt_nummer.Text = frm_jalrinex.nummer
        tb_proj_bez.Text = frm_jalrinex.tb_proj_bez.Text

        ' The button is enabled by dgv_pos_art_CellMouseClick, so it cannot take over before a
        ' cell is selected; a double click calls poa_uebernehmen directly.
        bt_x_posart.Enabled = False

        Dim anz As Integer = 0
        Call grid_spalten()
        Call kabpoa_laden()
        Call pos_daten_laden()
        tb_x_posart.Text = frm_jalrinex.pos_art
    End Sub
    ''' <summary>
    ''' Widths are multiples of breite = 5 pixels, e.g. Bez is 30 * 5 = 150. The column names, not
    ''' the header texts, are the keys used by grid_laden, grid_farbe and poa_uebernehmen.
    ''' </summary>
    <DebuggerStepThrough()> Private Function grid_spalten() As Boolean
        Dim zeile As Integer = 1
        Dim zell_inhalt As String
        Dim breite As Integer = 5
        dgv_pos_art.Columns.Add("Nr", "Nr")
        dgv_pos_art.Columns("Nr").Width = 5 * breite

        dgv_pos_art.Columns.Add("Kurz", "Kurzbez")
        dgv_pos_art.Columns("Kurz").Width = 10 * breite

        dgv_pos_art.Columns.Add("Bez", "Bezeichnung")
        dgv_pos_art.Columns("Bez").Width = 30 * breite

        dgv_pos_art.Columns.Add("NEP", "Nep")
        dgv_pos_art.Columns("NEP").Width = 10 * breite

        dgv_pos_art.Columns.Add("Komm", "Kommentar")
        dgv_pos_art.Columns("Komm").Width = 30 * breite

        dgv_pos_art.Columns.Add("JALRINEX", "JALRINEX_XML_POA")
        dgv_pos_art.Columns("JALRINEX").Width = 30 * breite
        Return False
    End Function
    ''' <summary>
    ''' Grid rows follow dtkabpoa order, and anz counts them from 1.
    ''' </summary>
    Function kabpoa_laden() As Boolean
        Dim nextDatarow, ff, zeile, Komm, kurz, pos_bez, nep As String
        Dim i, st As Integer
        Dim such As String
        Dim anz As Integer = 0
        Komm = ""
        zeile = ""

        Me.TopMost = True
        For Each dr As DataRow In frm_jalrinex.dtkabpoa.Rows
            anz = anz + 1
            nextDatarow = dr("NUMMER")
            Try
                ' KURZ and KOMMENTAR may be DBNull, which throws on conversion to String, so they
                ' fall back to "". BEZEICHNUNG and NEP have no such guard.
                kurz = dr("KURZ")
            Catch ex As Exception
                kurz = ""
            End Try

            pos_bez = dr("BEZEICHNUNG")
            nep = dr("NEP")
            ' The NEP flag "T" is shown as "Ja"; any other value is shown as "Nein".
            If nep = "T" Then
                nep = "Ja"
            Else
                nep = "Nein"
            End If
            Try
                Komm = dr("KOMMENTAR")
            Catch ex As Exception
                Komm = ""
            End Try
            zeile = ""
            If Komm.Length > 0 Then
                ' This matches any comment holding a "|;" followed later by ";|", which is the
                ' marker poa_uebernehmen writes.
                such = "*|;*;|*"
                If Komm Like such Then
                    i = Komm.IndexOfAny("|")
                    If i > 0 Then
                        ' i is the 0-based index of the first "|", so position i + 3 in 1-based
                        ' Mid is the first character after "|;". Example: "G2000XML:|;AB;|" gives
                        ' i = 9 and such = "AB;|". st = 3, so Mid(such, 1, 2) = "AB". A "|" at
                        ' index 0 yields no mapping.
                        such = Mid(Komm, i + 3, Komm.Length - (i + 1))
                        st = such.IndexOfAny("|")
                        zeile = Mid(such, 1, st - 1)
                    End If
                End If
            Else
                zeile = ""
            End If
            ' The first call for a row adds the grid row; the later calls write into that last
            ' row.
            grid_laden(anz, nextDatarow, "NR")
            grid_laden(anz, kurz, "Kurz")
            grid_laden(anz, pos_bez, "Bez")
            grid_laden(anz, nep, "nep")
            grid_laden(anz, Komm, "komm")
            ' The JALRINEX cell turns red when a mapping was found and cyan when it is empty; "NULL"
            ' gets no colour.
            grid_laden(anz, zeile, "JALRINEX") : grid_farbe(anz, zeile, "JALRINEX")
            dgv_pos_art.Rows(anz - 1).Tag = anz - 1
            zeile = ""
        Next
    End Function
    ''' <summary>
    ''' Empty or Nothing input returns False without adding a row or writing a cell. "NULL" adds the
    ''' row but leaves the cell blank. Anything else goes into the last grid row, not row zeile - 1,
    ''' so rows must be filled strictly in order. Exceptions are swallowed.
    ''' </summary>
    <DebuggerStepThrough()> Private Function grid_laden(ByVal zeile As Integer, ByVal wert As String, ByVal colname As String) As Boolean
        Dim i As Char = "T"
        If wert = Nothing Then
            Return False
        End If
        Me.Name = ""
        If dgv_pos_art.Rows.Count < zeile Then
            dgv_pos_art.Rows.Add()
        End If
        Try
            If Not wert.ToString = Nothing Then
                Select Case wert.ToString
                    Case "NULL"
                    Case Else
                        dgv_pos_art.Rows(dgv_pos_art.Rows.Count - 1).Cells(colname).Value = wert.ToString
                End Select
            End If
        Catch ex As Exception
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Unlike grid_laden, this does not return early on an empty value, so an empty mapping still
    ''' reaches the colouring branch.
    ''' </summary>
    Private Function grid_farbe(ByVal zeile As Integer, ByVal wert As String, ByVal colname As String) As Boolean
        Dim i As Char = "T"
        Me.Name = ""
        If dgv_pos_art.Rows.Count < zeile Then
            dgv_pos_art.Rows.Add()
        End If
        Try
            If Not wert.ToString = Nothing Then
                Select Case wert.ToString
                    Case "NULL"
                    Case Else
                        Me.TopMost = True
                        dgv_pos_art.Rows(dgv_pos_art.Rows.Count - 1).Cells(colname).Style.BackColor = Color.Red
                End Select
            Else
                dgv_pos_art.Rows(dgv_pos_art.Rows.Count - 1).Cells(colname).Style.BackColor = Color.Cyan
            End If
        Catch ex As Exception
        End Try
        Return True
    End Function
    ''' <summary>
    ''' The text box gets the text before the first ";", or the whole text when there is none. For
    ''' example, "AB;C" gives Mid(tmp, 1, 2) = "AB".
    ''' </summary>
    Function x_POSART(ByRef tmp As String) As Boolean
        Dim hilf As String = ""
        Dim i, st As Integer
        i = tmp.IndexOfAny(";")
        If i = -1 Then
            tb_x_posart.Text = tmp
            Return True
        End If
        st = tmp.IndexOfAny("|")
        hilf = Mid(tmp, 1, i)
        tb_x_posart.Text = hilf
    End Function

    Private Sub dgv_pos_art_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_pos_art.CellEnter
    End Sub

    Private Sub dgv_pos_art_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_pos_art.CellDoubleClick
        Call poa_uebernehmen()
    End Sub
    Function poa_uebernehmen() As Boolean
        Dim kopf As String = "GAEB 2000 XML - Positionsart"
        ' YesNoCancel (3) Or AbortRetryIgnore (2) is 3 again, so the box shows Yes, No and Cancel,
        ' with No as the default.
        Dim F_Buttons As MsgBoxStyle = MsgBoxStyle.YesNoCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton2
        Dim I_Antwort, spalte, zeile, i As Integer
        Dim such As String
        ' With an empty text box no mapping is attempted.
        If tb_x_posart.Text <> "" Then
            Try
                ' Only a cell in the JALRINEX column triggers the mapping.
                If dgv_pos_art.CurrentCell.ColumnIndex = dgv_pos_art.Columns("JALRINEX").Index Then
                    Me.TopMost = True
                    spalte = dgv_pos_art.CurrentCell.ColumnIndex
                    zeile = dgv_pos_art.CurrentRow.Tag
                    such = dgv_pos_art.CurrentCell.Value
                    ' An empty cell means a new mapping. A filled cell leads to the remove
                    ' question instead.
                    If such = "" Then
                        dgv_pos_art.CurrentCell.Value = tb_x_posart.Text
                        Try
                            ' The row's Tag holds its dtkabpoa row index, also after sorting.
                            Dim hil As String = RTrim(frm_jalrinex.dtkabpoa.Rows(zeile)("KOMMENTAR"))
                            ' The appended marker has the form that kabpoa_laden parses: for text
                            ' "AB" the line "G2000XML:|;AB;|" is added after the trimmed old
                            ' comment.
                            frm_jalrinex.dtkabpoa.Rows(zeile)("KOMMENTAR") = hil & vbCrLf & "G2000XML:|;" & tb_x_posart.Text & ";|"
                        Catch ex As Exception
                            ' This is reached when the old comment cannot be read or trimmed, e.g.
                            ' DBNull, so the marker becomes the whole comment.
                            frm_jalrinex.dtkabpoa.Rows(zeile)("KOMMENTAR") = "G2000XML:|;" & tb_x_posart.Text & ";|"
                        End Try

                        ' pos_art must be set before posart_kavor runs, because that method copies
                        ' it into one of pa01 to pa10.
                        frm_jalrinex.pos_art = frm_jalrinex.dtkabpoa.Rows(zeile)("KURZ").ToString
                        ' pa_jalrinex is indexed from 1, like the grid numbering anz in kabpoa_laden.
                        frm_jalrinex.pa_jalrinex(zeile + 1) = tb_x_posart.Text
                        Call posart_kavor()
                        ' The text box is cleared only after posart_kavor has compared against it.
                        tb_x_posart.Text = Nothing
                    Else
                        I_Antwort = MsgBox("JALRINEX XML-Posart :" & such & " entfernen ? ", F_Buttons, kopf)
                        ' Both branches change only the grid cell; KOMMENTAR, pa_jalrinex and pa01
                        ' to pa10 keep their values.
                        If I_Antwort = MsgBoxResult.Yes Then
                            dgv_pos_art.CurrentCell.Value = ""
                        Else
                            dgv_pos_art.CurrentCell.Value = tb_x_posart.Text
                            tb_x_posart.Text = Nothing
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any exception, e.g. no current cell, is shown and returns before the form is
                ' closed.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, kopf)
                Return False
            End Try
        End If

        ' The dialog closes after every call without an error, whether or not a mapping was made.
        Me.Close()
        Me.Dispose()
    End Function
    ''' <summary>
    ''' Copies the current position's fields from frm_jalrinex for display only; nothing here is
    ''' written back.
    ''' </summary>
    Function pos_daten_laden() As Boolean
        tb_S5.Text = frm_jalrinex.stufe5
        tb_s4.Text = frm_jalrinex.stufe4
        tb_s3.Text = frm_jalrinex.stufe3
        tb_s2.Text = frm_jalrinex.stufe2
        tb_s1.Text = frm_jalrinex.stufe1

        tb_position.Text = frm_jalrinex.position
        tb_index.Text = frm_jalrinex.index
        tb_lv_menge.Text = frm_jalrinex.pos_lv_menge
        tb_me.Text = frm_jalrinex.pos_me
        tb_kurz.Text = frm_jalrinex.sb_kurztext_texte.ToString
        ' The long text is shown only when frm_jalrinex read long texts; otherwise tb_lang keeps
        ' its previous content.
        If frm_jalrinex.langtexte_einlesen = True Then
            tb_lang.Text = frm_jalrinex.sb_langtext_texte.ToString
        End If
    End Function
    ''' <summary>
    ''' The branches compare the chosen XML type against ten frm_jalrinex constants in order, and
    ''' the first match stores pos_art in the matching pa field. No match changes nothing.
    ''' </summary>
    Function posart_kavor() As Boolean
        If tb_x_posart.Text = frm_jalrinex.K_BP_OGP Then
            frm_jalrinex.pa01 = frm_jalrinex.pos_art
        ElseIf tb_x_posart.Text = frm_jalrinex.K_BP_MGP Then
            frm_jalrinex.pa02 = frm_jalrinex.pos_art
        ElseIf tb_x_posart.Text = frm_jalrinex.K_GRUND Then
            frm_jalrinex.pa03 = frm_jalrinex.pos_art
        ElseIf tb_x_posart.Text = frm_jalrinex.K_WAHL Then
            frm_jalrinex.pa04 = frm_jalrinex.pos_art
        ElseIf tb_x_posart.Text = frm_jalrinex.K_PAUSCHAL Then
            frm_jalrinex.pa05 = frm_jalrinex.pos_art
        ElseIf tb_x_posart.Text = frm_jalrinex.K_STD_LOHN Then
            frm_jalrinex.pa06 = frm_jalrinex.pos_art
        ElseIf tb_x_posart.Text = frm_jalrinex.K_ENTFALLEN Then
            frm_jalrinex.pa07 = frm_jalrinex.pos_art
        ElseIf tb_x_posart.Text = frm_jalrinex.K_NACHTRAG Then
            frm_jalrinex.pa08 = frm_jalrinex.pos_art
        ElseIf tb_x_posart.Text = frm_jalrinex.K_SCHWERPUNKT Then
            frm_jalrinex.pa09 = frm_jalrinex.pos_art
        ElseIf tb_x_posart.Text = frm_jalrinex.K_ZUSCHLAG Then
            frm_jalrinex.pa10 = frm_jalrinex.pos_art
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_x_posart.Click
        Call poa_uebernehmen()
    End Sub

    Private Sub bt_ende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ende.Click
        ' Each exit through this button, without taking over a type, raises
        ' frm_jalrinex.pos_arten_fehlen_anz by one.
        frm_jalrinex.pos_arten_fehlen_anz = frm_jalrinex.pos_arten_fehlen_anz + 1
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub dgv_pos_art_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_pos_art.CellMouseClick
        bt_x_posart.Enabled = True
    End Sub

    Private Sub posart_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed here as well as right after each Close call in this class.
        Me.Dispose()
    End Sub

    Private Sub tb_x_posart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_x_posart.TextChanged

    End Sub
End Class
