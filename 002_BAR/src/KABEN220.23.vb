' Turns the position rows in dtKABPOS into a tree of up to five stage levels shown in the OZANZ
' grid, plus a flat text list in FIANZ, and handles keyboard and mouse use of that tree.
' L_OZ_TREE5 splits each row's OZ with KAS113_LSHIFT into the shared G_* fields and files the row
' into one of six tables by depth. It then links those tables with DataRelations on cumulative key
' columns and binds the DataSet to OZANZ, falling back to L_OZ_LIST if any step throws. The OZANZ
' handlers take the active row's OZ into OZAktuell, split it with KAS113_LSHIFT_REF into the REF_*
' fields, and call L_ANZ_OZ to show that position.
Imports System.Runtime.InteropServices

Imports Aloaha_ZUGFeRD

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports iBS.CADReferenzen
Imports iBS.Appl
Imports CYLARIA.ENTW.iBS
Imports GL.GLTypen.EN
Imports combit.ListLabel27
Imports iBS.DrDocument
Imports iBS.DrDocument.TX
Imports iBS.DrDocument.Techn
Imports Infragistics.Win.UltraWinMaskedEdit
Imports iBS.Allg_Function
Imports GL.GLModule
Imports Infragistics.Win.Printing
Imports Core.GL
Imports GL

Partial Friend Class KABEN220
    Inherits iBSForm


    ''' <summary>
    ''' Builds the tables st5, st4, st3, st2, st1 and pos, in that order from the top level down;
    ''' each level repeats its parents' key columns (S5 down to S0) so a child row can be matched to
    ''' its parent. While reading the rows it also fills dtPOS with one flat row per position for
    ''' the FIANZ list. The layout depends on rows arriving in OZ order, because a row can only be
    ''' placed under the headings read before it.
    ''' </summary>
    Private Sub L_OZ_TREE5()

        Try
            ' Local DataSet that carries the six level tables and their relations; it becomes the
            ' OZANZ data source only if every step below succeeds.
            Dim daten000 As New System.Data.DataSet

            '**************************** 5er Struktur!!! ******************************
            ' 5-er struktur mit LABELS
            Dim dODTZ5 As New System.Data.DataTable("st5")
            dODTZ5.Columns.Add("S5", GetType(System.String))
            dODTZ5.Columns.Add("TX", GetType(System.String))
            dODTZ5.Columns.Add("OZ", GetType(System.String))

            daten000.Tables.Add(dODTZ5)

            '**************************** 4er Struktur!!! ******************************
            ' 4-er struktur mit LABELS
            Dim dODTZ4 As New System.Data.DataTable("st4")
            dODTZ4.Columns.Add("S5", GetType(System.String))
            dODTZ4.Columns.Add("S4", GetType(System.String))
            dODTZ4.Columns.Add("TX", GetType(System.String))
            dODTZ4.Columns.Add("OZ", GetType(System.String))

            daten000.Tables.Add(dODTZ4)

            '**************************** 3er Struktur!!! ******************************
            ' 3-er struktur mit LABELS
            Dim dODTZ3 As New System.Data.DataTable("st3")
            dODTZ3.Columns.Add("S5", GetType(System.String))
            dODTZ3.Columns.Add("S4", GetType(System.String))
            dODTZ3.Columns.Add("S3", GetType(System.String))
            dODTZ3.Columns.Add("TX", GetType(System.String))
            dODTZ3.Columns.Add("OZ", GetType(System.String))

            daten000.Tables.Add(dODTZ3)

            '**************************** 2er Struktur!!! ******************************
            ' 2-er struktur mit LABELS
            Dim dODTZ2 As New System.Data.DataTable("st2")
            dODTZ2.Columns.Add("S5", GetType(System.String))
            dODTZ2.Columns.Add("S4", GetType(System.String))
            dODTZ2.Columns.Add("S3", GetType(System.String))
            dODTZ2.Columns.Add("S2", GetType(System.String))
            dODTZ2.Columns.Add("TX", GetType(System.String))
            dODTZ2.Columns.Add("OZ", GetType(System.String))

            daten000.Tables.Add(dODTZ2)

            '**************************** 1er Struktur!!! ******************************
            ' 1-er struktur mit LABELS
            Dim dODTZ1 As New System.Data.DataTable("st1")
            dODTZ1.Columns.Add("S5", GetType(System.String))
            dODTZ1.Columns.Add("S4", GetType(System.String))
            dODTZ1.Columns.Add("S3", GetType(System.String))
            dODTZ1.Columns.Add("S2", GetType(System.String))
            dODTZ1.Columns.Add("S1", GetType(System.String))
            dODTZ1.Columns.Add("TX", GetType(System.String))
            dODTZ1.Columns.Add("OZ", GetType(System.String))

            daten000.Tables.Add(dODTZ1)

            '**************************** POS - Zeilen!!! ******************************
            ' POS - Struktur 
            Dim dODTZ0 As New System.Data.DataTable("pos")
            ' Leaf table for real positions; S0 holds the position number, with the index appended
            ' after an underscore when one exists.
            dODTZ0.Columns.Add("S5", GetType(System.String))
            dODTZ0.Columns.Add("S4", GetType(System.String))
            dODTZ0.Columns.Add("S3", GetType(System.String))
            dODTZ0.Columns.Add("S2", GetType(System.String))
            dODTZ0.Columns.Add("S1", GetType(System.String))
            dODTZ0.Columns.Add("S0", GetType(System.String))
            dODTZ0.Columns.Add("TX", GetType(System.String))
            dODTZ0.Columns.Add("OZ", GetType(System.String))

            daten000.Tables.Add(dODTZ0)


            ' Holds the row index modulo the progress interval; the bar only advances when this is
            ' 0.
            Dim OS_PB_REDU As Integer
            ' Merker um festzustellen, ob man in der POS-Zeile ist
            Dim POSZeilenmerker As Integer = 0
            Dim ZL As Integer
            ' dtPOS is rebuilt from scratch on every call, so rows from an earlier run are
            ' dropped; all of its columns hold text, including the quantity.
            dtPOS = New System.Data.DataTable
            dtPOS.Columns.Add("DOZ", GetType(String))
            dtPOS.Columns.Add("OZ_", GetType(String))
            dtPOS.Columns.Add("TEX", GetType(String))
            dtPOS.Columns.Add("MEN", GetType(String))
            dtPOS.Columns.Add("ME_", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))

            iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Me.Refresh()
            ' Sets up the progress bar for the full row count before the loop steps it.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            For ZL = 0 To dtKABPOS.Rows.Count - 1
                ' Picks the progress interval from the total row count so the bar and status text
                ' update a limited number of times. Example: 750 rows gives ZL Mod 100, so steps
                ' happen at rows 100 through 700, seven in all; under 50 rows the value is always
                ' 0 and every row except the first steps.
                If dtKABPOS.Rows.Count < 50 Then
                    OS_PB_REDU = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    OS_PB_REDU = ZL Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    OS_PB_REDU = ZL Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    OS_PB_REDU = ZL Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    OS_PB_REDU = ZL Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    OS_PB_REDU = ZL Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    OS_PB_REDU = ZL Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    OS_PB_REDU = ZL Mod 500
                Else
                    OS_PB_REDU = ZL Mod 1000
                End If
                ' ZL > 0 keeps the first row, whose modulo is always 0, from stepping the bar.
                If OS_PB_REDU = 0 And ZL > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Aufbereiten der Positionen ['" & ZL & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If


                Dim OZPOS As String
                ' OZPOS is the raw OZ used both for splitting into stages and as the OZ column of
                ' the tree row, which the handlers below read back.
                OZPOS = iBSStr(dtKABPOS.Rows(ZL).Item("OZ"))

                Dim Vortext As String
                Vortext = iBSStr(dtKABPOS.Rows(ZL).Item("TEXT")).Trim
                ' Line breaks in the short text are replaced by spaces so the tree label stays on
                ' one line.
                Vortext = Vortext.Replace(vbCrLf, " ")

                ' Start Hinzufügung der Langtexte zur Listview für die Anzeige

                Try
                    ' Failures while building the flat row are swallowed by the empty Catch, so
                    ' such a row is missing from FIANZ but is still placed in the tree below.
                    drPOS = dtPOS.NewRow

                    ' Fills the shared G_* fields from OZPOS; G_DROZ is the printed form written
                    ' to the DOZ column.
                    Call KAS113_LSHIFT(OZPOS, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(ZL).Item("OZ")
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(ZL).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(ZL).Item("LANG")).Trim
                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(ZL).Item("LV_MENGE")).ToString("###,###,##0.000")
                    ' A zero quantity is shown as blank; the comparison is against the zero text
                    ' as it looks with a comma decimal separator.
                    If drPOS.Item("MEN") = "0,000" Then drPOS.Item("MEN") = ""
                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(ZL).Item("DIM")).Trim
                    ' ALL joins text, quantity and unit into one string.
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")

                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception

                End Try


                ' Prefixes the label with the DRUCK_OZ value in brackets when one is set, e.g.
                ' "[A1] " before the text.
                If iBSStr(dtKABPOS.Rows(ZL).Item("DRUCK_OZ")).Trim <> "" Then
                    Vortext = "[" & iBSStr(dtKABPOS.Rows(ZL).Item("DRUCK_OZ")).Trim & "] " & Vortext
                End If

                ' Rows flagged KZ_WIEVOR get the "[EFB]·" marker in front of any DRUCK_OZ prefix.
                If iBSBool(dtKABPOS.Rows(ZL).Item("KZ_WIEVOR")) = True Then
                    Vortext = "[EFB]·" & Vortext
                End If

                ' Splits OZPOS again so the G_* fields hold this row's parts even if the call
                ' inside the Try above failed.
                Call KAS113_LSHIFT(OZPOS, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Label text for the tree. A heading row (G_POS empty) gets only the printed OZ
                ' and text; a position gets quantity, price and position-type tags joined by " ·
                ' ".
                Dim ZuTex As String

                'Hier ist die Bereinigung um die Hilfspositionen notwendig. Die Hilfspositionen sind bezüglich der Stückzahl richtig, aber das dazugehörige Einheitspreis und weitere Details werden mit dem Langtext geschrieben.
                If G_POS = "" Then
                    'Zuordnung der Texte
                    ZuTex = G_DROZ & " " & Vortext
                Else

                    ZuTex = Nothing
                    'Zuordnung der Texte

                    Dim MENGE As String
                    ' The quantity tag is omitted for zero. Example: 12.5 in LV_MENGE with unit m
                    ' gives "[12.500 m]", with group and decimal separators taken from the current
                    ' culture.
                    If iBSDec(dtKABPOS.Rows(ZL).Item("LV_MENGE")) = 0 Then
                        MENGE = ""
                    Else
                        MENGE = "[" & iBSDec(dtKABPOS.Rows(ZL).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(ZL).Item("DIM")).Trim & "]"
                    End If

                    Dim EK As String
                    ' EP_ZIEL takes priority over EP_KAL; if both are zero the price tag is empty.
                    ' Example: EP_ZIEL 0 and EP_KAL 34.5 give "[34.50 €]" in the culture's number
                    ' format.
                    If iBSDec(dtKABPOS.Rows(ZL).Item("EP_ZIEL")) <> 0 Then
                        EK = "[" & iBSDec(dtKABPOS.Rows(ZL).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(ZL).Item("EP_KAL")) <> 0 Then
                        EK = "[" & iBSDec(dtKABPOS.Rows(ZL).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        EK = ""
                    End If

                    Dim TLKZ As String
                    TLKZ = ""
                    ' POSART "N" or 1 adds no type tag; any other value is looked up with
                    ' L_LESE_PA, and a non-empty TLKZ is put directly in front of the quantity tag
                    ' or replaces it when the quantity is zero.
                    If iBSStr(dtKABPOS.Rows(ZL).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(ZL).Item("POSART")) = 1 Then
                    Else
                        Dim TLPOSART As String
                        TLPOSART = iBSStr(dtKABPOS.Rows(ZL).Item("POSART")).Trim

                        Dim TEXT1 = ""
                        ' TEXT1 is filled by the lookup but only TLKZ is used here.
                        Call L_LESE_PA(TLPOSART, TLKZ, TEXT1)
                        If TLKZ = "" Then
                        Else
                            If MENGE = "" Then
                                MENGE = TLKZ
                            Else
                                MENGE = TLKZ & MENGE

                            End If
                        End If
                    End If

                    ' Only non-empty tags are joined. Example: printed OZ 01.02.0010 with quantity
                    ' and price gives "01.02.0010 · [12.500 m] · [34.50 €] · text".
                    If EK <> "" And MENGE <> "" Then
                        ZuTex = G_DROZ & " · " & MENGE & " · " & EK & " · " & Vortext
                    ElseIf EK <> "" Then
                        ZuTex = G_DROZ & " · " & EK & " · " & Vortext
                    ElseIf MENGE <> "" Then
                        ZuTex = G_DROZ & " · " & MENGE & " · " & Vortext
                    Else
                        ZuTex = G_DROZ & " · " & Vortext
                    End If

                End If


                ' A position needs a parent row on every level from st4 to st1. Depending on the
                ' depth of the last heading, placeholder rows with "Fehlstufe" in the OZ column
                ' are added first for each level it skipped. Their TX is the dotted stage path,
                ' e.g. G_ST4 "01" and G_ST3 "02" give "01.02".
                If G_POS <> "" Then
                    ' das Hauptblatt mit Positionen beschreibbar machen und danach füllen
                    If POSZeilenmerker = 4 Then
                        dODTZ4.Rows.Add(G_ST5, G_ST4, G_ST4, "Fehlstufe")
                        dODTZ3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 + "." + G_ST3, "Fehlstufe")
                        dODTZ2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 + "." + G_ST3 + "." + G_ST2, "Fehlstufe")
                        dODTZ1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 + "." + G_ST3 + "." + G_ST2 + "." + G_ST1, "Fehlstufe")

                    End If

                    If POSZeilenmerker = 3 Then
                        dODTZ3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 + "." + G_ST3, "Fehlstufe")
                        dODTZ2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 + "." + G_ST3 + "." + G_ST2, "Fehlstufe")
                        dODTZ1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 + "." + G_ST3 + "." + G_ST2 + "." + G_ST1, "Fehlstufe")
                    End If
                    If POSZeilenmerker = 2 Then
                        dODTZ2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 + "." + G_ST3 + "." + G_ST2, "Fehlstufe")
                        dODTZ1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 + "." + G_ST3 + "." + G_ST2 + "." + G_ST1, "Fehlstufe")
                    End If
                    If POSZeilenmerker = 1 Then
                        dODTZ1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 + "." + G_ST3 + "." + G_ST2 + "." + G_ST1, "Fehlstufe")
                    End If

                    ' The position key is G_POS alone, or G_POS & "_" & G_IND when an index
                    ' exists, e.g. "0010_A".
                    If G_IND = Nothing Then
                        dODTZ0.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, ZuTex, OZPOS)
                    Else
                        dODTZ0.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, ZuTex, OZPOS)
                    End If

                    ' After a position the next row starts again from full depth, so no
                    ' placeholders are added for it.
                    POSZeilenmerker = 0

                ElseIf G_ST1 <> "" Then
                    ' die eine 1-er Struktur
                    ' das Hauptblatt
                    If POSZeilenmerker = 3 Then
                        ' A 1-stage heading after a 4-stage heading needs st3 and st2
                        ' placeholders; after a 3-stage heading only the st2 one.
                        dODTZ3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 + "." + G_ST3, "Fehlstufe")
                    End If
                    If POSZeilenmerker = 2 Or POSZeilenmerker = 3 Then
                        dODTZ2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 + "." + G_ST3 + "." + G_ST2, "Fehlstufe")
                    End If

                    dODTZ1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, ZuTex, OZPOS)

                    POSZeilenmerker = 0


                ElseIf G_ST2 <> "" Then
                    '  die 2-er Struktur
                    ' das Hauptblatt
                    If POSZeilenmerker = 3 Then
                        dODTZ3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 + "." + G_ST3, "Fehlstufe")
                    End If

                    dODTZ2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, ZuTex, OZPOS)

                    ' A 2-stage heading leaves one level (st1) missing for a following position.
                    POSZeilenmerker = 1


                ElseIf G_ST3 <> "" Then
                    ' die 3-er Struktur
                    ' das Hauptblatt
                    dODTZ3.Rows.Add(G_ST5, G_ST4, G_ST3, ZuTex, OZPOS)

                    POSZeilenmerker = 2

                ElseIf G_ST4 <> "" Then
                    ' die 4-er Struktur
                    ' das Hauptblatt
                    dODTZ4.Rows.Add(G_ST5, G_ST4, ZuTex, OZPOS)

                    POSZeilenmerker = 3
                ElseIf G_ST5 <> "" Then
                    ' die 5-er Struktur
                    ' das Hauptblatt
                    dODTZ5.Rows.Add(G_ST5, ZuTex, OZPOS)

                    POSZeilenmerker = 4
                ElseIf G_POS = "" And G_IND <> "" Then
                    dODTZ5.Rows.Add(G_IND, G_IND & " " & ZuTex, OZPOS)
                End If

                ' Merkerfeld ist für die Anzeige der OZ notwendig.
                If OZAktuell = "" And Not iBSBool(dtKABPOS.Rows(ZL).Item("KZ_STUFE")) Then
                    ' Remembers the OZ of the first row not flagged KZ_STUFE, unless OZAktuell was
                    ' already set.
                    OZAktuell = iBSStr(dtKABPOS.Rows(ZL).Item("OZ"))
                End If

            Next

            ' 5er mit 4er
            Dim parentColumns1(0) As DataColumn
            parentColumns1(0) = daten000.Tables("st5").Columns("S5")

            Dim childColumns1(0) As DataColumn
            childColumns1(0) = daten000.Tables("st4").Columns("S5")

            ' Each relation joins a level to the next on all shared key columns, so equal stage
            ' numbers under different parents stay apart.
            Dim relatie1 As New DataRelation("S5_S4", parentColumns1, childColumns1)
            ' With default constraints, adding the relation checks the rows already present:
            ' duplicate parent keys or a child without a parent throw, which skips binding and
            ' leads to the L_OZ_LIST fallback. The placeholder rows exist so that children of
            ' skipped levels still find a parent.
            daten000.Relations.Add(relatie1)

            ' 4er mit 3er
            Dim parentColumns2(1) As DataColumn
            parentColumns2(0) = daten000.Tables("st4").Columns("S5")
            parentColumns2(1) = daten000.Tables("st4").Columns("S4")

            Dim childColumns2(1) As DataColumn
            childColumns2(0) = daten000.Tables("st3").Columns("S5")
            childColumns2(1) = daten000.Tables("st3").Columns("S4")

            Dim relatie2 As New DataRelation("S4_S3", parentColumns2, childColumns2)
            daten000.Relations.Add(relatie2)

            ' 3er mit 2er
            Dim parentColumns3(2) As DataColumn
            parentColumns3(0) = daten000.Tables("st3").Columns("S5")
            parentColumns3(1) = daten000.Tables("st3").Columns("S4")
            parentColumns3(2) = daten000.Tables("st3").Columns("S3")

            Dim childColumns3(2) As DataColumn
            childColumns3(0) = daten000.Tables("st2").Columns("S5")
            childColumns3(1) = daten000.Tables("st2").Columns("S4")
            childColumns3(2) = daten000.Tables("st2").Columns("S3")

            Dim relatie3 As New DataRelation("S3_S2", parentColumns3, childColumns3)
            daten000.Relations.Add(relatie3)

            ' 2er mit 1er
            Dim parentColumns4(3) As DataColumn
            parentColumns4(0) = daten000.Tables("st2").Columns("S5")
            parentColumns4(1) = daten000.Tables("st2").Columns("S4")
            parentColumns4(2) = daten000.Tables("st2").Columns("S3")
            parentColumns4(3) = daten000.Tables("st2").Columns("S2")

            Dim childColumns4(3) As DataColumn
            childColumns4(0) = daten000.Tables("st1").Columns("S5")
            childColumns4(1) = daten000.Tables("st1").Columns("S4")
            childColumns4(2) = daten000.Tables("st1").Columns("S3")
            childColumns4(3) = daten000.Tables("st1").Columns("S2")

            Dim relatie4 As New DataRelation("S2_S1", parentColumns4, childColumns4)
            daten000.Relations.Add(relatie4)

            ' 1er mit 0er
            Dim parentColumns5(4) As DataColumn
            parentColumns5(0) = daten000.Tables("st1").Columns("S5")
            parentColumns5(1) = daten000.Tables("st1").Columns("S4")
            parentColumns5(2) = daten000.Tables("st1").Columns("S3")
            parentColumns5(3) = daten000.Tables("st1").Columns("S2")
            parentColumns5(4) = daten000.Tables("st1").Columns("S1")

            Dim childColumns5(4) As DataColumn
            childColumns5(0) = daten000.Tables("pos").Columns("S5")
            childColumns5(1) = daten000.Tables("pos").Columns("S4")
            childColumns5(2) = daten000.Tables("pos").Columns("S3")
            childColumns5(3) = daten000.Tables("pos").Columns("S2")
            childColumns5(4) = daten000.Tables("pos").Columns("S1")

            Dim relatie5 As New DataRelation("S1_S0", parentColumns5, childColumns5)
            daten000.Relations.Add(relatie5)

            ' Zuweisung an das Grid
            OZANZ.DataSource = daten000


            ' The flat list is bound through a DataView so FIANZ can be filtered or sorted without
            ' touching dtPOS.
            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS
        Catch ex As Exception
            ' Any failure in building or binding the tree leads here, and the positions are shown
            ' by L_OZ_LIST instead.
            Call L_OZ_LIST()
        Finally
        End Try

        ' Runs after both the normal path and the fallback.
        iBS_SetStatusText("Positionen aufbereiten aktiv...")
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Entering the grid shows the shortcut hint and turns off the entry modes for TL and EKT.
    ''' </summary>
    Private Sub OZANZ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.GotFocus

        iBS_SetStatusText("Wählen Sie die Position. [Strg+T>Eingabe TL/Strg+E>Eingabe EKT/Strg+A>Anzeige TL]")
        Me.Refresh()

        Call L_DEAKT_TLEIN()
        Call L_DEAKT_EKEIN()
    End Sub

    ''' <summary>
    ''' Navigation keys drive the grid directly; Handled is set for the keys whose default grid
    ''' handling would otherwise act as well.
    ''' </summary>
    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                OZANZ.PerformAction(UltraGridAction.AboveRow)
                e.Handled = True
            Case Keys.Down
                OZANZ.PerformAction(UltraGridAction.BelowRow)
                e.Handled = True
            Case Keys.Right
                OZANZ.PerformAction(UltraGridAction.ExpandRow)
            Case Keys.Left
                OZANZ.PerformAction(UltraGridAction.CollapseRow)
                ' Left collapses the active row and then every row, including nested bands,
                ' leaving only the top level open.
                OZANZ.Rows.CollapseAll(True)
            Case Keys.PageDown
                OZANZ.PerformAction(UltraGridAction.PageDownRow)
                e.Handled = True
            Case Keys.PageUp
                OZANZ.PerformAction(UltraGridAction.PageUpRow)
                e.Handled = True
            Case Keys.Enter
                ' Enter behaves like a row activation: it loads the active row's OZ, expands the
                ' row if it is a heading, and shows the selection through L_ANZ_OZ.
                L_SCHALTEN("ANZ")
                Try
                    ' Tree rows of every level carry the OZ column, so this reads the OZ of
                    ' headings and positions alike; a missing active row throws here and goes to
                    ' the Catch.
                    OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)

                    ' Fills the REF_* fields; REF_POS empty means the row is a stage heading
                    ' rather than a position.
                    Call KAS113_LSHIFT_REF(OZAktuell, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                    If REF_POS = "" Then

                        If OZANZ.ActiveRow.Expanded = True Then
                        Else
                            OZANZ.PerformAction(UltraGridAction.ExpandRow)
                        End If
                    End If
                Catch ex As Exception
                    ' Without an active row no expansion is tried; otherwise the row is expanded
                    ' as in the normal path.
                    If OZANZ.ActiveRow Is Nothing OrElse OZANZ.ActiveRow.Expanded = True Then
                    Else
                        OZANZ.PerformAction(UltraGridAction.ExpandRow)
                    End If
                End Try
                ' Called on both paths, so the display is refreshed even when reading the OZ
                ' failed.
                L_ANZ_OZ()

                'nachfolgendes dient für den Anzeigetrick!!!
                Cursor.Position = New Point(H_POS.Location.X, H_POS.Location.Y + 100)
                ' Together with the preceding pointer move to 100 pixels below H_POS's location,
                ' this is the display step the comment above names.
                Cursor.Current = Cursors.Arrow
            Case Keys.Home
                ' Home first runs the expand button, then moves to the first cell.
                tsb_EXPAND.PerformClick()
                OZANZ.PerformAction(UltraGridAction.FirstCell)
                e.Handled = True
            Case Keys.End
                ' End expands every row first so the last cell found is the deepest last row, then
                ' scrolls it into view.
                OZANZ.Rows.ExpandAll(True)
                OZANZ.PerformAction(UltraGridAction.LastCell)
                OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
                e.Handled = True
            Case Keys.F5
                OZANZ.Focus()
                F5.PerformClick()
            Case Keys.F6
                OZANZ.Focus()
                F6.PerformClick()
        End Select

    End Sub

    ''' <summary>
    ''' Hovering clears noch_nicht_gespeichert and triggers the tsm_OZANZ menu item.
    ''' </summary>
    Private Sub OZANZ_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.MouseHover
        noch_nicht_gespeichert = ""
        tsm_OZANZ.PerformClick()
    End Sub

    ''' <summary>
    ''' Leaving the grid turns the TL/EKT entry controls and the splitter back on.
    ''' </summary>
    Private Sub OZANZ_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.MouseLeave
        TLEKT.Enabled = True
        EKEIN.Enabled = True

        SPLITTER_TLEIN.Enabled = True
    End Sub

    ''' <summary>
    ''' Scrolling sets NichtsMachen.
    ''' </summary>
    Private Sub OZANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles OZANZ.AfterRowRegionScroll
        NichtsMachen = True
    End Sub

    ''' <summary>
    ''' Double-click toggles the active row between expanded and collapsed.
    ''' </summary>
    Private Sub OZANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick
        If OZANZ.ActiveRow Is Nothing Then Exit Sub
        If OZANZ.ActiveRow.Expanded = True Then
            OZANZ.PerformAction(UltraGridAction.CollapseRow)
        Else
            OZANZ.PerformAction(UltraGridAction.ExpandRow)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the Enter key, except the row is always expanded, positions included, and focus
    ''' is returned to the grid afterwards.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate

        ' StartMerker suppresses activation handling while it is True.
        If StartMerker = True Then Exit Sub
        If OZANZ.ActiveRow Is Nothing Then Exit Sub


        L_SCHALTEN("ANZ")
        Try
            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
            Call KAS113_LSHIFT_REF(OZAktuell, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
            If OZANZ.ActiveRow.Expanded = True Then
            Else
                OZANZ.PerformAction(UltraGridAction.ExpandRow)
            End If
        Catch ex As Exception
            ' Unlike the Enter handler this does not check ActiveRow for Nothing, because the
            ' check above already returned for that case.
            If OZANZ.ActiveRow.Expanded = True Then
            Else
                OZANZ.PerformAction(UltraGridAction.ExpandRow)
            End If
        End Try
        Call L_ANZ_OZ()
        OZANZ.Focus()
    End Sub

    ''' <summary>
    ''' Stores the new row height in ozanz_zh and shows it in the status bar; skipped while
    ''' StartMerker is True.
    ''' </summary>
    Private Sub OZANZ_AfterRowResize(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowResize
        If StartMerker = True Then Exit Sub
        ozanz_zh = iBSInt(e.Row.Height())
        iBS_SetStatusText(ozanz_zh)
    End Sub

End Class
