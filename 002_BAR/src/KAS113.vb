' Converts position numbers between a stored colon-separated form and zero-padded per-level parts
' with a dotted print form, fills a new position row with default values, and deletes one position
' from its project. KAS113_LSHIFT and KAS113_LSHIFT_REF split a stored number into five level
' fields, a position and an index, padding each to a configured width, and build the dotted print
' string. KAS113_RSHIFT goes the other way and rebuilds the right-aligned colon string from such
' parts. KAS113_INIPOS reads the module-level AppVar for the creating user. KAS113_LOEPOS opens
' its own connection and runs a chain of parameterised deletes keyed on the global PR_FIRMA.
Imports GL
Imports GL.Subroutines
Imports transltooptd
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL.iBS.Components

Module KAS113
    ''' <summary>
    ''' Only KAS113_INIPOS reads this shared instance, for the creating user; KAS113_LOEPOS declares
    ''' its own local one.
    ''' </summary>
    Dim AppVar As New AppVariable

    ''' <summary>
    ''' Splits _oz on ":" into fields by fixed place: field 0 is level 5, field 4 is level 1, field
    ''' 5 the position and field 6 the index. Each level with a width above 0 is trimmed and
    ''' left-padded with zeros to that width. Example: "  :  :  : 1: 2:  10:A" with widths ST2=2,
    ''' ST1=3, POS=4 and the others 0 gives h_st2 "01", h_st1 "002", h_pos "0010", h_ind "A" and
    ''' droz "01.002.0010 A".
    ''' </summary>
    Sub KAS113_LSHIFT(ByVal _oz As String,
                          ByVal G_OZST5 As Int32,
                          ByVal G_OZST4 As Int32,
                          ByVal G_OZST3 As Int32,
                          ByVal G_OZST2 As Int32,
                          ByVal G_OZST1 As Int32,
                          ByVal G_OZPOS As Int32,
                          ByVal G_OZIND As Int32,
                          ByRef h_st5 As String,
                          ByRef h_st4 As String,
                          ByRef h_st3 As String,
                          ByRef h_st2 As String,
                          ByRef h_st1 As String,
                          ByRef h_pos As String,
                          ByRef h_ind As String,
                          ByRef droz As String)

        ' In VB, comparing a string with Nothing treats "" as Nothing, so empty input also leaves
        ' here, before the outputs are cleared, and the caller's ByRef values stay as they were.
        If _oz = Nothing Then Exit Sub

        ' Clearing first means a level whose width is 0, or whose field is absent from the input,
        ' comes back as "".
        h_st5 = ""
        h_st4 = ""
        h_st3 = ""
        h_st2 = ""
        h_st1 = ""
        h_pos = ""
        h_ind = ""
        droz = ""

        Dim splstlen As Int32

        '-> Linksbündige Ausgabe
        Dim split_oz() As String
        ' Input with fewer than seven fields makes the later array reads throw
        ' IndexOutOfRangeException; each read catches its own exception and returns "" for that
        ' part only.
        split_oz = _oz.Split(":")

        '-> Stufe 5
        If G_OZST5 > 0 Then
            Try
                split_oz(0) = split_oz(0).Trim
                splstlen = split_oz(0).Length
                ' A blank field trims to "", which compares equal to Nothing, so it is not padded
                ' and the level stays "" instead of turning into zeros.
                If Not split_oz(0) = Nothing Then
                    ' The loop only adds zeros and never cuts, so a value longer than the width
                    ' passes through whole. Example: " 7" with width 3 becomes "7", then "07",
                    ' then "007".
                    While G_OZST5 > splstlen
                        split_oz(0) = "0" & split_oz(0)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st5 = split_oz(0)
            Catch ex As Exception
                h_st5 = ""
            End Try
        End If

        '-> Stufe 4
        If G_OZST4 > 0 Then
            Try
                split_oz(1) = split_oz(1).Trim
                splstlen = split_oz(1).Length
                If Not split_oz(1) = Nothing Then
                    While G_OZST4 > splstlen
                        split_oz(1) = "0" & split_oz(1)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st4 = split_oz(1)
            Catch ex As Exception
                h_st4 = ""
            End Try
        End If

        '-> Stufe 3
        If G_OZST3 > 0 Then
            ' The field's place in the string, not the number of configured levels, decides which
            ' level it feeds. Level 3 always reads field 2, level 2 field 3, and level 1 field 4.
            Try
                split_oz(2) = split_oz(2).Trim
                splstlen = split_oz(2).Length
                If Not split_oz(2) = Nothing Then
                    While G_OZST3 > splstlen
                        split_oz(2) = "0" & split_oz(2)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st3 = split_oz(2)
            Catch ex As Exception
                h_st3 = ""
            End Try
        End If

        '-> Stufe 2
        If G_OZST2 > 0 Then
            Try
                split_oz(3) = split_oz(3).Trim
                splstlen = split_oz(3).Length
                If Not split_oz(3) = Nothing Then
                    While G_OZST2 > splstlen
                        split_oz(3) = "0" & split_oz(3)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st2 = split_oz(3)
            Catch ex As Exception
                h_st2 = ""
            End Try
        End If

        '-> Stufe 1
        If G_OZST1 > 0 Then
            Try
                split_oz(4) = split_oz(4).Trim
                splstlen = split_oz(4).Length
                If Not split_oz(4) = Nothing Then
                    While G_OZST1 > splstlen
                        split_oz(4) = "0" & split_oz(4)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st1 = split_oz(4)
            Catch ex As Exception
                h_st1 = ""
            End Try
        End If

        '-> Position
        Try
            ' The position is read whatever G_OZPOS holds. With a width of 0 the loop never runs
            ' and the trimmed value is returned unpadded.
            split_oz(5) = split_oz(5).Trim
            splstlen = split_oz(5).Length
            If Not split_oz(5) = Nothing Then
                While G_OZPOS > splstlen
                    split_oz(5) = "0" & split_oz(5)
                    splstlen = splstlen + 1
                End While
            End If
            h_pos = split_oz(5)
        Catch ex As Exception
            h_pos = ""
        End Try

        '-> Index
        Try
            ' The index is only trimmed, never padded.
            h_ind = split_oz(6).Trim
        Catch ex As Exception
            h_ind = ""
        End Try

        ' The print string starts at the highest level with a width above 0 and joins every lower
        ' level with dots, including levels of width 0 that are "". Example: ST5=2, ST4=0, ST3=1
        ' gives "05..3..", and the inner empty slots stay as adjacent dots.
        If G_OZST5 > 0 Then
            droz = h_st5 & "." & h_st4 & "." & h_st3 & "." & h_st2 & "." & h_st1
        ElseIf G_OZST4 > 0 Then
            droz = h_st4 & "." & h_st3 & "." & h_st2 & "." & h_st1
        ElseIf G_OZST3 > 0 Then
            droz = h_st3 & "." & h_st2 & "." & h_st1
        ElseIf G_OZST2 > 0 Then
            droz = h_st2 & "." & h_st1
        ElseIf G_OZST1 > 0 Then
            droz = h_st1
        End If

        ' The position is appended only when it is non-empty. The index follows after a space, and
        ' only when a position exists, so an index without a position never appears in droz.
        If Not h_pos = "" Then
            droz = droz & "." & h_pos
            If Not h_ind = "" Then
                droz = droz & " " & h_ind
            End If
        End If

        ' Trim(".") strips only leading and trailing dots, such as those left by empty lower
        ' levels. Example: "05..3.." becomes "05..3", and the inner double dot is kept.
        droz = droz.Trim(".")

    End Sub
    ''' <summary>
    ''' Runs the same steps and returns the same output shape as KAS113_LSHIFT, but takes the level,
    ''' position and index widths from the REF_ parameters.
    ''' </summary>
    Sub KAS113_LSHIFT_REF(ByVal _oz As String,
                          ByVal REF_OZST5 As Int32,
                          ByVal REF_OZST4 As Int32,
                          ByVal REF_OZST3 As Int32,
                          ByVal REF_OZST2 As Int32,
                          ByVal REF_OZST1 As Int32,
                          ByVal REF_OZPOS As Int32,
                          ByVal REF_OZIND As Int32,
                          ByRef h_st5 As String,
                          ByRef h_st4 As String,
                          ByRef h_st3 As String,
                          ByRef h_st2 As String,
                          ByRef h_st1 As String,
                          ByRef h_pos As String,
                          ByRef h_ind As String,
                          ByRef droz As String)

        If _oz = Nothing Then Exit Sub

        h_st5 = ""
        h_st4 = ""
        h_st3 = ""
        h_st2 = ""
        h_st1 = ""
        h_pos = ""
        h_ind = ""
        droz = ""

        Dim splstlen As Int32

        '-> Linksbündige Ausgabe
        Dim split_oz() As String
        ' As in KAS113_LSHIFT, a field missing from the split is caught per part and yields "".
        split_oz = _oz.Split(":")

        '-> Stufe 5
        If REF_OZST5 > 0 Then
            Try
                split_oz(0) = split_oz(0).Trim
                splstlen = split_oz(0).Length
                If Not split_oz(0) = Nothing Then
                    While REF_OZST5 > splstlen
                        split_oz(0) = "0" & split_oz(0)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st5 = split_oz(0)
            Catch ex As Exception
                h_st5 = ""
            End Try
        End If

        '-> Stufe 4
        If REF_OZST4 > 0 Then
            Try
                split_oz(1) = split_oz(1).Trim
                splstlen = split_oz(1).Length
                If Not split_oz(1) = Nothing Then
                    While REF_OZST4 > splstlen
                        split_oz(1) = "0" & split_oz(1)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st4 = split_oz(1)
            Catch ex As Exception
                h_st4 = ""
            End Try
        End If

        '-> Stufe 3
        If REF_OZST3 > 0 Then
            Try
                split_oz(2) = split_oz(2).Trim
                splstlen = split_oz(2).Length
                If Not split_oz(2) = Nothing Then
                    While REF_OZST3 > splstlen
                        split_oz(2) = "0" & split_oz(2)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st3 = split_oz(2)
            Catch ex As Exception
                h_st3 = ""
            End Try
        End If

        '-> Stufe 2
        If REF_OZST2 > 0 Then
            Try
                split_oz(3) = split_oz(3).Trim
                splstlen = split_oz(3).Length
                If Not split_oz(3) = Nothing Then
                    While REF_OZST2 > splstlen
                        split_oz(3) = "0" & split_oz(3)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st2 = split_oz(3)
            Catch ex As Exception
                h_st2 = ""
            End Try
        End If

        '-> Stufe 1
        If REF_OZST1 > 0 Then
            Try
                split_oz(4) = split_oz(4).Trim
                splstlen = split_oz(4).Length
                If Not split_oz(4) = Nothing Then
                    While REF_OZST1 > splstlen
                        split_oz(4) = "0" & split_oz(4)
                        splstlen = splstlen + 1
                    End While
                End If
                h_st1 = split_oz(4)
            Catch ex As Exception
                h_st1 = ""
            End Try
        End If

        '-> Position
        Try
            split_oz(5) = split_oz(5).Trim
            splstlen = split_oz(5).Length
            If Not split_oz(5) = Nothing Then
                While REF_OZPOS > splstlen
                    split_oz(5) = "0" & split_oz(5)
                    splstlen = splstlen + 1
                End While
            End If
            h_pos = split_oz(5)
        Catch ex As Exception
            h_pos = ""
        End Try

        '-> Index
        Try
            h_ind = split_oz(6).Trim
        Catch ex As Exception
            h_ind = ""
        End Try

        ' The print string again starts at the highest level whose REF_ width is above 0, then
        ' position and index are appended and outer dots trimmed as before.
        If REF_OZST5 > 0 Then
            droz = h_st5 & "." & h_st4 & "." & h_st3 & "." & h_st2 & "." & h_st1
        ElseIf REF_OZST4 > 0 Then
            droz = h_st4 & "." & h_st3 & "." & h_st2 & "." & h_st1
        ElseIf REF_OZST3 > 0 Then
            droz = h_st3 & "." & h_st2 & "." & h_st1
        ElseIf REF_OZST2 > 0 Then
            droz = h_st2 & "." & h_st1
        ElseIf REF_OZST1 > 0 Then
            droz = h_st1
        End If

        If Not h_pos = "" Then
            droz = droz & "." & h_pos
            If Not h_ind = "" Then
                droz = droz & " " & h_ind
            End If
        End If

        droz = droz.Trim(".")

    End Sub
    ''' <summary>
    ''' Rebuilds the stored form from the parts. saus holds all seven fields, each level
    ''' right-aligned to 3 and the position to 8. sstu keeps the levels but blanks position and
    ''' index. Example: h_st2 "01", h_st1 "002", h_pos "0010", h_ind "A", others "", gives saus "
    ''' :   :   :  1:  2:      10:A", the input of the KAS113_LSHIFT example.
    ''' </summary>
    Sub KAS113_RSHIFT(ByRef saus As String,
                      ByRef sstu As String,
                      ByVal h_st5 As String,
                      ByVal h_st4 As String,
                      ByVal h_st3 As String,
                      ByVal h_st2 As String,
                      ByVal h_st1 As String,
                      ByVal h_pos As String,
                      ByVal h_ind As String)

        ' An empty level becomes three spaces. It passes the zero check below unchanged, because
        ' TrimStart("0") leaves spaces alone, and ends up as a blank three-character field.
        If h_st5 = "" Then
            h_st5 = "   "
        End If

        If h_st4 = "" Then
            h_st4 = "   "
        End If

        If h_st3 = "" Then
            h_st3 = "   "
        End If

        If h_st2 = "" Then
            h_st2 = "   "
        End If

        If h_st1 = "" Then
            h_st1 = "   "
        End If

        '-> Sind die "Felder" mit Nullstellen aufgefüllt?
        If h_st5 = "000" Or h_st5 = "00" Or h_st5 = "0" Then
            ' One to three zeros collapse to a single "0" so that an explicit zero level is not
            ' trimmed away. Four or more zeros take the TrimStart branch, become "" and are later
            ' padded to three spaces.
            h_st5 = "0"
        Else
            '-> Löschen von führenden Nullen (Rhs-Shift!)
            h_st5 = h_st5.TrimStart("0")
        End If

        If h_st4 = "000" Or h_st4 = "00" Or h_st4 = "0" Then
            h_st4 = "0"
        Else
            '-> Löschen von führenden Nullen (Rhs-Shift!)
            h_st4 = h_st4.TrimStart("0")
        End If

        If h_st3 = "000" Or h_st3 = "00" Or h_st3 = "0" Then
            h_st3 = "0"
        Else
            '-> Löschen von führenden Nullen (Rhs-Shift!)
            h_st3 = h_st3.TrimStart("0")
        End If

        If h_st2 = "000" Or h_st2 = "00" Or h_st2 = "0" Then
            h_st2 = "0"
        Else
            '-> Löschen von führenden Nullen (Rhs-Shift!)
            h_st2 = h_st2.TrimStart("0")
        End If

        If h_st1 = "000" Or h_st1 = "00" Or h_st1 = "0" Then
            h_st1 = "0"
        Else
            '-> Löschen von führenden Nullen (Rhs-Shift!)
            h_st1 = h_st1.TrimStart("0")
        End If

        ' Eight spaces match the PadLeft(8) width used for the position, so an empty position
        ' keeps the layout.
        If h_pos = "" Then
            h_pos = "        "
        Else
            '-> Löschen von führenden Nullen (Rhs-Shift!)
            h_pos = h_pos.TrimStart("0")
            ' A position made only of zeros trims to "" and is restored as "0", the same rule the
            ' levels follow.
            If h_pos = "" Then h_pos = "0"
        End If

        ' The index is never padded, so a non-empty index keeps its own length at the end of saus.
        If h_ind = "" Then
            h_ind = "   "
        End If

        ' PadLeft widens but never truncates. A level longer than 3 characters or a position
        ' longer than 8 pushes every later field to the right.
        saus = h_st5.PadLeft(3) & ":" & h_st4.PadLeft(3) & ":" & h_st3.PadLeft(3) & ":" & h_st2.PadLeft(3) &
               ":" & h_st1.PadLeft(3) & ":" & h_pos.PadLeft(8) & ":" & h_ind
        ' Position and index are replaced by fixed 8- and 3-space blanks, the same widths an empty
        ' position and index get in saus. A row with only levels therefore gives the same string
        ' for saus and sstu.
        sstu = h_st5.PadLeft(3) & ":" & h_st4.PadLeft(3) & ":" & h_st3.PadLeft(3) & ":" & h_st2.PadLeft(3) &
               ":" & h_st1.PadLeft(3) & ":        :   "

    End Sub
    ''' <summary>
    ''' Resets every listed column of a position row to its default and stamps the creation data.
    ''' The row must contain each named column, because DataRow.Item(String) throws
    ''' ArgumentException for an unknown name. Text columns get "", amounts, prices and counters get
    ''' 0, POSART gets 1 and GRUPPE gets "A".
    ''' </summary>
    Sub KAS113_INIPOS(ByRef _dr As DataRow)

        _dr.Item("DRUCK_OZ") = ""
        _dr.Item("TEXT") = ""
        _dr.Item("DIM") = ""
        _dr.Item("STLB_AUS") = ""
        _dr.Item("STLB_LB") = ""
        _dr.Item("STLB_T1") = ""
        _dr.Item("STLB_T2") = ""
        _dr.Item("STLB_T3") = ""
        _dr.Item("STLB_T4") = ""
        _dr.Item("STLB_T5") = ""
        _dr.Item("LV_MENGE") = 0
        _dr.Item("FA_MENGE") = 0
        _dr.Item("FP_MENGE") = 0
        _dr.Item("VA_MENGE") = 0
        _dr.Item("SF_MENGE") = 0
        _dr.Item("EP_KAL") = 0
        _dr.Item("EP_FAK") = 0
        _dr.Item("EP_ZIEL") = 0
        _dr.Item("KZ_ZIEL") = ""
        _dr.Item("GP_KAL") = 0
        _dr.Item("GP_FAK") = 0
        _dr.Item("PROZENT") = 0
        _dr.Item("AUS_NR") = 0
        _dr.Item("POSART") = 1  'Langtext
        _dr.Item("GRUPPE") = "A"
        _dr.Item("GEWERK") = ""
        _dr.Item("FORMEL") = ""
        ' The yes/no columns go through GL.iBSDBBool(False) instead of being assigned a .NET False
        ' directly.
        _dr.Item("NEUE_SEITE") = GL.iBSDBBool(False)
        _dr.Item("KZ_FERTIG") = GL.iBSDBBool(False)
        _dr.Item("KZ_FRMEN") = GL.iBSDBBool(False)
        _dr.Item("KZ_ZUSCHLAG") = GL.iBSDBBool(False)
        _dr.Item("MW_AUS") = GL.iBSDBBool(False)
        _dr.Item("KZ_WIEVOR") = GL.iBSDBBool(False)
        _dr.Item("KZ_KAL") = GL.iBSDBBool(False)
        _dr.Item("KZ_STUFE") = GL.iBSDBBool(False)
        _dr.Item("KZ_ZUORD") = ""
        _dr.Item("SCHUETTELN") = 0
        _dr.Item("ARGE_NR") = 0
        _dr.Item("ARGE_EP") = 0
        _dr.Item("ARGE_RAB") = 0
        _dr.Item("STD_VOR") = 0
        _dr.Item("STD_IST") = 0
        _dr.Item("STD_VOR") = 0
        _dr.Item("NACH_NR") = 0
        _dr.Item("LGK_FAK") = 0
        _dr.Item("LGK_FILO") = 0
        _dr.Item("LGK_AEN") = 0
        _dr.Item("LANG") = ""
        _dr.Item("GRAFIK") = ""

        ' The creation stamp takes the user from the module-level AppVar, the date from
        ' GL.ZeitMarke and the time as a long time string, whose format depends on the current
        ' culture.
        _dr.Item("USER_ANL") = AppVar.BENUTZER
        _dr.Item("DAT_ANL") = GL.ZeitMarke()
        _dr.Item("UHR_ANL") = Now.ToLongTimeString

    End Sub
    ''' <summary>
    ''' Deletes position _oz of project _pr for company PR_FIRMA from fourteen tables. The thirteen
    ''' dependent tables are cleared first and KABPOS last, each with an identical three-key WHERE
    ''' clause.
    ''' </summary>
    Sub KAS113_LOEPOS(ByRef _pr As String,
                      ByRef _oz As String)

        ' This local instance hides the module-level AppVar inside this method, and only its KAIBS
        ' connection string is read.
        Dim AppVar As New AppVariable

        '-> Verbindung zur Datenbank herstellen und öffnen: KAIBS
        Dim bsttncnn As New OdbcConnection
        Try
            bsttncnn.ConnectionString = AppVar.cnnStrgKAIBS
            bsttncnn.Open()
        Catch ex As Exception
            '-> interaktive Fehlermeldung
            ASKText = ""
            ' If the connection cannot be opened, a message dialog is built in ASKText with text
            ' lines T0–T5 and buttons B0–B5. Only T0 and the OK button are filled. After ASK shows
            ' it, the method returns before any delete runs.
            PutItemID(ASKText, "T0", "KAS113_LOEPOS: Fehler beim Öffnen der Connection: KAIBS!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            Exit Sub
        End Try

#Region "Delete KABTL"
        ' No transaction is opened, so each DELETE stands on its own. Any error in these dependent
        ' deletes is caught and ignored, so later deletes still run, and the Finally block
        ' disposes the command whether it succeeded or not.
        Dim cmd_delkabtl As New OdbcCommand
        Try
            With cmd_delkabtl
                .Connection = bsttncnn
                .Parameters.Clear()
                ' ODBC binds "?" markers by the order parameters are added, not by their names, so
                ' the Add calls must stay in the order FIRMA, PROJEKT, OZ.
                .CommandText = "DELETE FROM KABTL " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                ' Project and OZ are sent as Char parameters, so they match only rows whose stored
                ' values are equal to what the caller passes.
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabtl Is Nothing Then cmd_delkabtl.Dispose()
        End Try
#End Region

#Region "Delete KABEKT"
        Dim cmd_delkabekt As New OdbcCommand
        Try
            With cmd_delkabekt
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABEKT " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabekt Is Nothing Then cmd_delkabekt.Dispose()
        End Try
#End Region

#Region "Delete KABMED"
        Dim cmd_delkabmed As New OdbcCommand
        Try
            With cmd_delkabmed
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABMED " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabmed Is Nothing Then cmd_delkabmed.Dispose()
        End Try
#End Region

#Region "Delete KABKTM"
        Dim cmd_delkabktm As New OdbcCommand
        Try
            With cmd_delkabktm
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABKTM " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabktm Is Nothing Then cmd_delkabktm.Dispose()
        End Try
#End Region

#Region "Delete KABAOP"
        Dim cmd_delkabaop As New OdbcCommand
        Try
            With cmd_delkabaop
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABAOP " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabaop Is Nothing Then cmd_delkabaop.Dispose()
        End Try
#End Region

#Region "Delete KABGOZ"
        Dim cmd_delkabgoz As New OdbcCommand
        Try
            With cmd_delkabgoz
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABGOZ " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabgoz Is Nothing Then cmd_delkabgoz.Dispose()
        End Try
#End Region

#Region "Delete KABPOM"
        Dim cmd_delkabpom As New OdbcCommand
        Try
            With cmd_delkabpom
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABPOM " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabpom Is Nothing Then cmd_delkabpom.Dispose()
        End Try
#End Region

#Region "Delete KABPOT"
        Dim cmd_delkabpot As New OdbcCommand
        Try
            With cmd_delkabpot
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABPOT " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabpot Is Nothing Then cmd_delkabpot.Dispose()
        End Try
#End Region

#Region "Delete KABPON"
        Dim cmd_delkabpon As New OdbcCommand
        Try
            With cmd_delkabpon
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABPON " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabpon Is Nothing Then cmd_delkabpon.Dispose()
        End Try
#End Region

#Region "Delete KABPOV"
        Dim cmd_delkabpov As New OdbcCommand
        Try
            With cmd_delkabpov
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABPOV " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabpov Is Nothing Then cmd_delkabpov.Dispose()
        End Try
#End Region

#Region "Delete KABPOD"
        Dim cmd_delkabpod As New OdbcCommand
        Try
            With cmd_delkabpod
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABPOD " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabpod Is Nothing Then cmd_delkabpod.Dispose()
        End Try
#End Region

#Region "Delete KABME4"
        Dim cmd_delkabme4 As New OdbcCommand
        Try
            With cmd_delkabme4
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABME4 " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delkabme4 Is Nothing Then cmd_delkabme4.Dispose()
        End Try
#End Region

#Region "Delete OKABPOS"
        ' OKABPOS is removed just before KABPOS, so the main row is the last one deleted.
        Dim cmd_delokabpos As New OdbcCommand
        Try
            With cmd_delokabpos
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM OKABPOS " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            If Not cmd_delokabpos Is Nothing Then cmd_delokabpos.Dispose()
        End Try
#End Region

#Region "Delete KABPOS"
        Dim cmd_delkabpos As New OdbcCommand
        Try
            With cmd_delkabpos
                .Connection = bsttncnn
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABPOS " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pr
                .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                .CommandType = System.Data.CommandType.Text
                ' When no KABPOS row matched, the connection is closed and the method returns. By
                ' then all dependent deletes have already run, so nothing is undone.
                If .ExecuteNonQuery = 0 Then
                    bsttncnn.Close()
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            ' Unlike the dependent deletes, a failure here is reported through GL.Fehlermeldung,
            ' built from the exception and a stack trace that captures file information. The
            ' connection is then closed.
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            Dim myFehler As New GL.Fehlermeldung(st, ex)
            bsttncnn.Close()
            Exit Sub
        Finally
            ' The command is disposed even on the early returns above, because Finally runs when
            ' Exit Sub leaves the Try.
            If Not cmd_delkabpos Is Nothing Then cmd_delkabpos.Dispose()
        End Try
#End Region

        '-> Verbindung zur Datenbank schliessen
        bsttncnn.Close()

    End Sub

End Module
