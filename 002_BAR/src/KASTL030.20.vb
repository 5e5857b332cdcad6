' Builds a four-level tree of the materials in dtKASMAT_ALL for MAANZ by cutting each material
' number into fixed-width segments whose widths come in as parameters. Each row lands in the table
' that matches its depth. DataRelations then chain the tables through their shared key columns.
' The relations are added only after every row is loaded, so a gap or duplicate in the hierarchy
' surfaces as an exception, and the handler shows a warning through ASK and calls L_MA_EIN
' instead.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'DT-Variablen

    'Variablen

#Region "Sonstige Routinen"
    ''' <summary>
    ''' mast3 is the width of the top segment, mast2 of the second and mast1 of the third; whatever
    ''' follows them is the position part.
    ''' </summary>
    Private Sub L_MA_TREE3(ByVal mast1, ByVal mast2, ByVal mast3)
        'Materialien in Baumstruktur handeln
        Dim dst1 As String = ""
        Dim dst2 As String = ""
        Dim dst3 As String = ""
        Dim dos As String = ""
        Dim dstru As Integer = 0

        Try
            ' Each deeper table repeats all parent key columns so the relations can match on them;
            ' TX holds the display text, and OZ holds the full material number, or "Fehlstufe" for
            ' inserted placeholder rows.
            Dim dst As New DataSet

            'Tabellendef. der Dataset erstellen; Erstellen der 1.Ebene
            Dim dtst3 As New DataTable
            dtst3.TableName = "st3"
            dtst3.Columns.Add("S3", GetType(String))
            dtst3.Columns.Add("TX", GetType(String))
            dtst3.Columns.Add("OZ", GetType(String))
            dst.Tables.Add(dtst3)

            'Tabellendef. der Dataset erstellen; Erstellen der 2.Ebene
            Dim dtst2 As New DataTable
            dtst2.TableName = "st2"
            dtst2.Columns.Add("S3", GetType(String))
            dtst2.Columns.Add("S2", GetType(String))
            dtst2.Columns.Add("TX", GetType(String))
            dtst2.Columns.Add("OZ", GetType(String))
            dst.Tables.Add(dtst2)

            'Tabellendef. der Dataset erstellen; Erstellen der 3.Ebene
            Dim dtst1 As New DataTable
            dtst1.TableName = "st1"
            dtst1.Columns.Add("S3", GetType(String))
            dtst1.Columns.Add("S2", GetType(String))
            dtst1.Columns.Add("S1", GetType(String))
            dtst1.Columns.Add("TX", GetType(String))
            dtst1.Columns.Add("OZ", GetType(String))
            dst.Tables.Add(dtst1)

            'Tabellendef. der Dataset erstellen; Erstellen der 4.Ebene
            Dim dtpos As New DataTable
            dtpos.TableName = "pos"
            dtpos.Columns.Add("S3", GetType(String))
            dtpos.Columns.Add("S2", GetType(String))
            dtpos.Columns.Add("S1", GetType(String))
            dtpos.Columns.Add("S0", GetType(String))
            dtpos.Columns.Add("TX", GetType(String))
            dtpos.Columns.Add("OZ", GetType(String))
            dst.Tables.Add(dtpos)

            'Datenübertragung von Tabelle in Dataset
            Dim lSTFL = 0
            Dim lMAT, lMAT_K, lMAT_O, lMAT_OK As String
            Dim lEURO As Double
            Dim lDVW1 As Integer = 0

            For lZAE = 0 To dtKASMAT_ALL.Rows.Count - 1
                ' The status text is updated only on every 100th row, never on row 0, and
                ' Me.Refresh repaints the form so the progress shows while the loop runs.
                lDVW1 = lZAE Mod 100
                If lDVW1 = 0 And lZAE > 0 Then
                    iBS_SetStatusText("Einlesen Material [" & "'" & lZAE & "' von" & "'" & mazae & "'" & "] " & "aktiv...")
                    Me.Refresh()
                End If

                lMAT = iBSStr(dtKASMAT_ALL.Rows(lZAE)("NUMMER")).Trim
                lMAT_K = iBSStr(dtKASMAT_ALL.Rows(lZAE)("KBEZ")).Trim
                lMAT_O = lMAT_K
                ' Display text is number, price, price date and short name, e.g. "1203456789
                ' [1,234.50 € vom <date>] <KBEZ>" for KPREIS 1234.5 under an English culture.
                lMAT_O = "[" & iBSDec(dtKASMAT_ALL.Rows(lZAE)("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(lZAE)("KPREIS_VOM")) & "] " & lMAT_O

                lMAT_O = lMAT & " " & lMAT_O
                lMAT_OK = iBSStr(dtKASMAT_ALL.Rows(lZAE)("ME")).Trim
                lEURO = iBSDec(dtKASMAT_ALL.Rows(lZAE)("KPREIS")).ToString("###,###,##0.00")


                'Strukturstufen der Materialnummer bestimmen
                dst1 = lMAT.Substring(0, mast3)
                ' Example with mast3=2, mast2=2, mast1=3 and number "1203456789": dst1="12",
                ' dst2="03", dst3="456", dos="789". Substring throws when the number is shorter
                ' than mast3 or a segment is cut short, e.g. length 3 with mast2=2, which ends in
                ' the Catch.
                dstru = lMAT.Length
                If dstru > mast3 Then
                    dst2 = lMAT.Substring(mast3, mast2)
                Else
                    dst2 = ""
                End If
                If dstru > (mast3 + mast2) Then
                    dst3 = lMAT.Substring(mast3 + mast2, mast1)
                Else
                    dst3 = ""
                End If
                If dstru > (mast1 + mast2 + mast3) Then
                    dos = lMAT.Substring(mast3 + mast2 + mast1, dstru - mast1 - mast2 - mast3)
                Else
                    dos = ""
                End If

                'Füllen der Tabellen mit Werten
                If dos <> "" Then
                    'Fehlererkennung Strukturstufe = 3
                    If lSTFL = 2 Then
                        ' A position directly after a top-level row has no second- or third-level
                        ' parent, so placeholder rows carrying its keys are inserted; without them
                        ' the relations below would fail.
                        dtst2.Rows.Add(dst1, dst2, dst1 & "." & dst2, "Fehlstufe")
                        dtst1.Rows.Add(dst1, dst2, dst3, dst1 & "." & dst2, "Fehlstufe")
                    End If

                    'Fehlererkennung Strukturstufe = 2
                    If lSTFL = 1 Then
                        dtst1.Rows.Add(dst1, dst2, dst3, dst1 & "." & dst2, "Fehlstufe")
                    End If

                    'Positionen
                    dtpos.Rows.Add(dst1, dst2, dst3, dos, lMAT_O, lMAT)
                    ' Reset so that consecutive positions under one parent do not insert
                    ' placeholders again.
                    lSTFL = 0
                Else
                    'Strukturebene 2
                    If dst3 <> "" Then
                        ' A third-level row resets lSTFL because it is itself the parent that
                        ' following positions need.
                        dtst1.Rows.Add(dst1, dst2, dst3, lMAT_O, lMAT)
                        lSTFL = 0
                    Else
                        'Strukturebene 1
                        If dst2 <> "" Then
                            dtst2.Rows.Add(dst1, dst2, lMAT_O, lMAT)
                            lSTFL = 1
                        Else
                            'Strukturebene 0
                            If dst1 <> "" Then
                                dtst3.Rows.Add(dst1, lMAT_O, lMAT)
                                lSTFL = 2
                            End If
                        End If
                    End If
                End If

            Next

            'Datenrelation zwischen den einzelnen Stufen herstellen
            Dim keyColumn_st3 As DataColumn
            Dim derivedColumn_st3 As DataColumn
            Dim st3_st2 As DataRelation

            ' Relations built this way create a unique constraint on the parent keys and a foreign
            ' key on the child, so a duplicate parent or an orphaned child makes Relations.Add
            ' throw.
            keyColumn_st3 = dst.Tables("st3").Columns("S3")
            derivedColumn_st3 = dst.Tables("st2").Columns("S3")
            st3_st2 = New DataRelation("S3_S2", keyColumn_st3, derivedColumn_st3)
            dst.Relations.Add(st3_st2)

            Dim keyColumn_st2(1) As DataColumn
            Dim derivedColumn_st2(1) As DataColumn
            Dim st2_st1 As DataRelation

            keyColumn_st2(0) = dst.Tables("st2").Columns("S3")
            keyColumn_st2(1) = dst.Tables("st2").Columns("S2")
            derivedColumn_st2(0) = dst.Tables("st1").Columns("S3")
            derivedColumn_st2(1) = dst.Tables("st1").Columns("S2")

            ' Second-level rows are identified by the pair S3 and S2, so the link to st1 uses both
            ' columns.
            st2_st1 = New DataRelation("S2_S1", keyColumn_st2, derivedColumn_st2)
            dst.Relations.Add(st2_st1)

            Dim keyColumn_st1(2) As DataColumn
            Dim derivedColumn_pos(2) As DataColumn
            Dim st1_pos As DataRelation

            keyColumn_st1(0) = dst.Tables("st1").Columns("S3")
            keyColumn_st1(1) = dst.Tables("st1").Columns("S2")
            keyColumn_st1(2) = dst.Tables("st1").Columns("S1")
            derivedColumn_pos(0) = dst.Tables("pos").Columns("S3")
            derivedColumn_pos(1) = dst.Tables("pos").Columns("S2")
            derivedColumn_pos(2) = dst.Tables("pos").Columns("S1")

            ' Positions hang under the triple S3, S2 and S1.
            st1_pos = New DataRelation("S1_S0", keyColumn_st1, derivedColumn_pos)
            dst.Relations.Add(st1_pos)

            ' MAANZ is bound only after all relations succeed, so it never receives a partly
            ' linked set.
            MAANZ.DataSource = dst

        Catch ex As Exception
            ' Any failure above, whether from Substring or a relation, ends here. T0 carries the
            ' message, B0 is the only labelled button, and BI is set to "W" before ASK.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft! Es wird eine Liste erzeugt!")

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

            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' matre is set to False before L_MA_EIN is called, as the message's promise of a list
            ' suggests.
            matre = False
            L_MA_EIN()
        End Try
    End Sub

#End Region

End Class
