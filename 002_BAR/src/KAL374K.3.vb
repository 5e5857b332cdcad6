' Builds one semicolon-separated output line for a single position row and appends it to the
' export table dtEX. The line starts with the position fields, a planned quantity with a band of
' 90 % to 110 %, an actual quantity and a surcharged unit price. It then looks up KABTL records
' for the position. If there are none, it writes blocks of zeros and stops. If there are some, it
' writes per-group sums taken from the L_KAX calls, followed by flag columns driven by the BPA,
' APA, NPA and EPA fields. D2, DSumme, Summe1, dtKABTL, dtKABPOA and AnzKA are class fields, not
' locals, so their values come from and are shared with other members of the form.
Imports GL.GLModule
Imports Microsoft.VisualBasic.FileIO

Imports BAR.BAR_Global

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "    GR100"
    ''' <summary>
    ''' Writes exactly one row into dtEX per call, unless the KABTL query throws; in that case no
    ''' row is added for this position. D2 is rebuilt from scratch at its first assignment, so
    ''' nothing from a previous call leaks into the line.
    ''' </summary>
    Private Sub L_GR100(ByVal _r As DataRow)
        Dim DAnzMA As Decimal = 0
        Dim DAnzKA As Decimal = 0
        ' gr holds the double-quote character, used to wrap text columns and to escape quotes
        ' inside them.
        Dim gr As String = Chr(34)
        Dim DAnz As Decimal = 0
        ' POSART is passed both as a number and as trimmed text. dtKABPOA is read only after this
        ' call, for KURZ and for NUMMER in the flag columns.
        L_LESE_PA(iBSInt(_r.Item("POSART")), iBSStr(_r.Item("POSART")).Trim, "")
        ' The first output column uses G_DROZ as it stands after this call, so the call must come
        ' before D2 is started.
        KAS113_LSHIFT(_r("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                          G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ' Wrapping the value in quotes keeps any semicolon inside it from splitting the column.
        D2 = gr & G_DROZ & gr & ";"               'Leistungsverzeichnis
        D2 = D2 & iBSStr(_r.Item("DIM")).Trim & ";"
        Try
            ' If dtKABPOA has no row (or the read fails), the exception is swallowed and an empty
            ' KURZ column is written, so the column count stays the same.
            D2 = D2 & iBSStr(dtKABPOA.Rows(0).Item("KURZ")).Trim & ";"
        Catch ex As Exception
            D2 = D2 & ";"
        End Try
        ' Only CR+LF pairs are turned into spaces, and each embedded quote is doubled before the
        ' whole text is wrapped in quotes, so a text such as 2" Rohr becomes "2"" Rohr".
        D2 = D2 & gr & iBSStr(_r.Item("TEXT")).Trim.Replace(vbNewLine, " ").Replace(gr, gr & gr) & gr & ";"

        ' The checkbox selects which stored quantity serves as the planned quantity; every band
        ' column below is derived from this one value.
        If CB_SOLL_LV.Checked = True Then
            DAnzMA = _r("LV_MENGE")
        Else
            DAnzMA = _r("VA_MENGE")
        End If
        ' The format gives three decimals and at least one integer digit; the decimal separator
        ' follows the current culture.
        D2 = D2 & DAnzMA.ToString("#######0.000") & ";"            'Menge Plan
        ' Decimal times a Double literal yields a Double; rounding to two places removes float
        ' noise before the three-decimal format. For example, 10 gives "9.000" here and "11.000"
        ' on the next line, where 10 × 1.1 is 11.000000000000002 before rounding.
        D2 = D2 & Math.Round(DAnzMA * 0.9, 2, MidpointRounding.AwayFromZero).ToString("#######0.000") & ";"     'Menge von
        D2 = D2 & Math.Round(DAnzMA * 1.1, 2, MidpointRounding.AwayFromZero).ToString("#######0.000") & ";"     'Menge bis
        'IST ALT
        If CB_IST_MAS.Checked = True Then
        Else
        End If
        'Ist Neu
        If CB_IST_MAS.Checked = True Then
            ' DAnz starts at 0, and whatever it holds after L_IST returns is written as the actual
            ' quantity.
            L_IST(_r.Item("OZ"), DAnz)
        Else
            ' Without the checkbox, the actual quantity is taken from SF_MENGE.
            DAnz = iBSDec(_r.Item("SF_MENGE"))
        End If
        D2 = D2 & DAnz.ToString("#######0.000") & ";"                       'Ist Menge


        ' Two empty columns are written here, which keeps the following columns in their fixed
        ' positions.
        D2 = D2 & ";;"
        Try
            ' The unit price is EP_FAK raised by PROZENT percent and rounded to cents; for
            ' example, EP_FAK 20 and PROZENT 5 give 20 + 100/100 = 21.00.
            D2 = D2 & Math.Round((iBSDec(_r.Item("EP_FAK")) + (iBSDec(_r.Item("EP_FAK")) * iBSDec(_r.Item("PROZENT"))) / 100), 2, MidpointRounding.AwayFromZero).ToString("#######0.00") & ";"
        Catch ex As Exception
            ' If the surcharge calculation throws, the plain EP_FAK is written instead, so the
            ' price column is never missing.
            D2 = D2 & iBSDec(_r.Item("EP_FAK")).ToString("#######0.00") & ";"
        End Try

        Dim objCommand As New Odbc.OdbcCommand
        Try
            With objCommand
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? markers by position, so the Parameters.Add calls below must
                ' stay in the same order as the markers; their names are not used for binding.
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR >= ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _r.Item("OZ")
                ' NR >= 1 limits the lookup to records numbered from 1 upward.
                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 1
                .CommandType = CommandType.Text
            End With
            ' dtKABTL is replaced with a fresh table on every call, so it only ever holds the
            ' records of the current OZ.
            daKABTL.SelectCommand = objCommand
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            If dtKABTL.Rows.Count = 0 Then          'keine Einzelaufmasse für die OZ vorhanden
                DAnzKA = 0
                ' With no records, four blocks of AnzKA zero cells are written. For example, AnzKA
                ' = 3 gives 12 "0;" cells. The row then ends without the four flag columns.
                While DAnzKA < AnzKA
                    D2 = D2 & "0;"
                    DAnzKA = DAnzKA + 1
                End While
                DAnzKA = 0
                While DAnzKA < AnzKA
                    D2 = D2 & "0;"
                    DAnzKA = DAnzKA + 1
                End While
                DAnzKA = 0
                While DAnzKA < AnzKA
                    D2 = D2 & "0;"
                    DAnzKA = DAnzKA + 1
                End While
                DAnzKA = 0
                While DAnzKA < AnzKA
                    D2 = D2 & "0;"
                    DAnzKA = DAnzKA + 1
                End While
                dtEX.Rows.Add(D2)             'Excel Ausgabe füllen
                ' Exit Sub inside the Try still runs the Finally block, so the command is disposed
                ' on this path too.
                Exit Sub
            End If
        Catch ex As Exception
            ' Any database error is reported through GL.Fehlermeldung with the current stack
            ' trace. The method then returns, and this position gets no output row.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If objCommand IsNot Nothing Then objCommand.Dispose()
        End Try
        ' Group N: each of the eight blocks resets DSumme, runs L_KAX for the filled fields KAx1
        ' to KAx5, and then prints DSumme. Only KAx1 decides whether a block gets a column, while
        ' Summe1 takes DSumme either way.
        DSumme = 0
        '    Gruppe N 

        If KA11.Value <> "" Then L_KAX(KA11.Value, "N")
        If KA12.Value <> "" Then L_KAX(KA12.Value, "N")
        If KA13.Value <> "" Then L_KAX(KA13.Value, "N")
        If KA14.Value <> "" Then L_KAX(KA14.Value, "N")
        If KA15.Value <> "" Then L_KAX(KA15.Value, "N")
        ' This column exists only when KA11 is filled, so the number of columns per group equals
        ' the number of filled KAx1 fields.
        If KA11.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        ' Summe1 restarts with the first block of each group; for group N no total column is
        ' written, and group B overwrites Summe1 at its first block.
        Summe1 = DSumme
        DSumme = 0
        If KA21.Value <> "" Then L_KAX(KA21.Value, "N")
        If KA22.Value <> "" Then L_KAX(KA22.Value, "N")
        If KA23.Value <> "" Then L_KAX(KA23.Value, "N")
        If KA24.Value <> "" Then L_KAX(KA24.Value, "N")
        If KA25.Value <> "" Then L_KAX(KA25.Value, "N")
        If KA21.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA31.Value <> "" Then L_KAX(KA31.Value, "N")
        If KA32.Value <> "" Then L_KAX(KA32.Value, "N")
        If KA33.Value <> "" Then L_KAX(KA33.Value, "N")
        If KA34.Value <> "" Then L_KAX(KA34.Value, "N")
        If KA35.Value <> "" Then L_KAX(KA35.Value, "N")
        If KA31.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA41.Value <> "" Then L_KAX(KA41.Value, "N")
        If KA42.Value <> "" Then L_KAX(KA42.Value, "N")
        If KA43.Value <> "" Then L_KAX(KA43.Value, "N")
        If KA44.Value <> "" Then L_KAX(KA44.Value, "N")
        If KA45.Value <> "" Then L_KAX(KA45.Value, "N")
        If KA41.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA51.Value <> "" Then L_KAX(KA51.Value, "N")
        If KA52.Value <> "" Then L_KAX(KA52.Value, "N")
        If KA53.Value <> "" Then L_KAX(KA53.Value, "N")
        If KA54.Value <> "" Then L_KAX(KA54.Value, "N")
        If KA55.Value <> "" Then L_KAX(KA55.Value, "N")
        If KA51.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA61.Value <> "" Then L_KAX(KA61.Value, "N")
        If KA62.Value <> "" Then L_KAX(KA62.Value, "N")
        If KA63.Value <> "" Then L_KAX(KA63.Value, "N")
        If KA64.Value <> "" Then L_KAX(KA64.Value, "N")
        If KA65.Value <> "" Then L_KAX(KA65.Value, "N")
        If KA61.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA71.Value <> "" Then L_KAX(KA71.Value, "N")
        If KA72.Value <> "" Then L_KAX(KA72.Value, "N")
        If KA73.Value <> "" Then L_KAX(KA73.Value, "N")
        If KA74.Value <> "" Then L_KAX(KA74.Value, "N")
        If KA75.Value <> "" Then L_KAX(KA75.Value, "N")
        If KA71.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA81.Value <> "" Then L_KAX(KA81.Value, "N")
        If KA82.Value <> "" Then L_KAX(KA82.Value, "N")
        If KA83.Value <> "" Then L_KAX(KA83.Value, "N")
        If KA84.Value <> "" Then L_KAX(KA84.Value, "N")
        If KA85.Value <> "" Then L_KAX(KA85.Value, "N")
        If KA81.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        '    Gruppe B 
        If KA11.Value <> "" Then L_KAX(KA11.Value, "B")
        If KA12.Value <> "" Then L_KAX(KA12.Value, "B")
        If KA13.Value <> "" Then L_KAX(KA13.Value, "B")
        If KA14.Value <> "" Then L_KAX(KA14.Value, "B")
        If KA15.Value <> "" Then L_KAX(KA15.Value, "B")
        If KA11.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        ' The assignment, rather than an addition, starts the B total from this block alone.
        Summe1 = DSumme
        DSumme = 0
        If KA21.Value <> "" Then L_KAX(KA21.Value, "B")
        If KA22.Value <> "" Then L_KAX(KA22.Value, "B")
        If KA23.Value <> "" Then L_KAX(KA23.Value, "B")
        If KA24.Value <> "" Then L_KAX(KA24.Value, "B")
        If KA25.Value <> "" Then L_KAX(KA25.Value, "B")
        If KA21.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA31.Value <> "" Then L_KAX(KA31.Value, "B")
        If KA32.Value <> "" Then L_KAX(KA32.Value, "B")
        If KA33.Value <> "" Then L_KAX(KA33.Value, "B")
        If KA34.Value <> "" Then L_KAX(KA34.Value, "B")
        If KA35.Value <> "" Then L_KAX(KA35.Value, "B")
        If KA31.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA41.Value <> "" Then L_KAX(KA41.Value, "B")
        If KA42.Value <> "" Then L_KAX(KA42.Value, "B")
        If KA43.Value <> "" Then L_KAX(KA43.Value, "B")
        If KA44.Value <> "" Then L_KAX(KA44.Value, "B")
        If KA45.Value <> "" Then L_KAX(KA45.Value, "B")
        If KA41.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA51.Value <> "" Then L_KAX(KA51.Value, "B")
        If KA52.Value <> "" Then L_KAX(KA52.Value, "B")
        If KA53.Value <> "" Then L_KAX(KA53.Value, "B")
        If KA54.Value <> "" Then L_KAX(KA54.Value, "B")
        If KA55.Value <> "" Then L_KAX(KA55.Value, "B")
        If KA51.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA61.Value <> "" Then L_KAX(KA61.Value, "B")
        If KA62.Value <> "" Then L_KAX(KA62.Value, "B")
        If KA63.Value <> "" Then L_KAX(KA63.Value, "B")
        If KA64.Value <> "" Then L_KAX(KA64.Value, "B")
        If KA65.Value <> "" Then L_KAX(KA65.Value, "B")
        If KA61.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA71.Value <> "" Then L_KAX(KA71.Value, "B")
        If KA72.Value <> "" Then L_KAX(KA72.Value, "B")
        If KA73.Value <> "" Then L_KAX(KA73.Value, "B")
        If KA74.Value <> "" Then L_KAX(KA74.Value, "B")
        If KA75.Value <> "" Then L_KAX(KA75.Value, "B")
        If KA71.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA81.Value <> "" Then L_KAX(KA81.Value, "B")
        If KA82.Value <> "" Then L_KAX(KA82.Value, "B")
        If KA83.Value <> "" Then L_KAX(KA83.Value, "B")
        If KA84.Value <> "" Then L_KAX(KA84.Value, "B")
        If KA85.Value <> "" Then L_KAX(KA85.Value, "B")
        If KA81.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        ' Group B ends with its total over all eight blocks; groups A and W do the same, group N
        ' does not.
        D2 = D2 & Summe1.ToString("#######0.00") & ";"
        '    Gruppe  A 
        DSumme = 0
        ' Group A follows the same block layout with letter "A" and also closes with a total
        ' column.
        If KA11.Value <> "" Then L_KAX(KA11.Value, "A")
        If KA12.Value <> "" Then L_KAX(KA12.Value, "A")
        If KA13.Value <> "" Then L_KAX(KA13.Value, "A")
        If KA14.Value <> "" Then L_KAX(KA14.Value, "A")
        If KA15.Value <> "" Then L_KAX(KA15.Value, "A")
        If KA11.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = DSumme
        DSumme = 0
        If KA21.Value <> "" Then L_KAX(KA21.Value, "A")
        If KA22.Value <> "" Then L_KAX(KA22.Value, "A")
        If KA23.Value <> "" Then L_KAX(KA23.Value, "A")
        If KA24.Value <> "" Then L_KAX(KA24.Value, "A")
        If KA25.Value <> "" Then L_KAX(KA25.Value, "A")
        If KA21.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA31.Value <> "" Then L_KAX(KA31.Value, "A")
        If KA32.Value <> "" Then L_KAX(KA32.Value, "A")
        If KA33.Value <> "" Then L_KAX(KA33.Value, "A")
        If KA34.Value <> "" Then L_KAX(KA34.Value, "A")
        If KA35.Value <> "" Then L_KAX(KA35.Value, "A")
        If KA31.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA41.Value <> "" Then L_KAX(KA41.Value, "A")
        If KA42.Value <> "" Then L_KAX(KA42.Value, "A")
        If KA43.Value <> "" Then L_KAX(KA43.Value, "A")
        If KA44.Value <> "" Then L_KAX(KA44.Value, "A")
        If KA45.Value <> "" Then L_KAX(KA45.Value, "A")
        If KA41.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA51.Value <> "" Then L_KAX(KA51.Value, "A")
        If KA52.Value <> "" Then L_KAX(KA52.Value, "A")
        If KA53.Value <> "" Then L_KAX(KA53.Value, "A")
        If KA54.Value <> "" Then L_KAX(KA54.Value, "A")
        If KA55.Value <> "" Then L_KAX(KA55.Value, "A")
        If KA51.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA61.Value <> "" Then L_KAX(KA61.Value, "A")
        If KA62.Value <> "" Then L_KAX(KA62.Value, "A")
        If KA63.Value <> "" Then L_KAX(KA63.Value, "A")
        If KA64.Value <> "" Then L_KAX(KA64.Value, "A")
        If KA65.Value <> "" Then L_KAX(KA65.Value, "A")
        If KA61.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA71.Value <> "" Then L_KAX(KA71.Value, "A")
        If KA72.Value <> "" Then L_KAX(KA72.Value, "A")
        If KA73.Value <> "" Then L_KAX(KA73.Value, "A")
        If KA74.Value <> "" Then L_KAX(KA74.Value, "A")
        If KA75.Value <> "" Then L_KAX(KA75.Value, "A")
        If KA71.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA81.Value <> "" Then L_KAX(KA81.Value, "A")
        If KA82.Value <> "" Then L_KAX(KA82.Value, "A")
        If KA83.Value <> "" Then L_KAX(KA83.Value, "A")
        If KA84.Value <> "" Then L_KAX(KA84.Value, "A")
        If KA85.Value <> "" Then L_KAX(KA85.Value, "A")
        If KA81.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        D2 = D2 & Summe1.ToString("#######0.00") & ";"
        '   Gruppe W 
        DSumme = 0
        If KA11.Value <> "" Then L_KAX(KA11.Value, "W")
        If KA12.Value <> "" Then L_KAX(KA12.Value, "W")
        If KA13.Value <> "" Then L_KAX(KA13.Value, "W")
        If KA14.Value <> "" Then L_KAX(KA14.Value, "W")
        If KA15.Value <> "" Then L_KAX(KA15.Value, "W")
        If KA11.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = DSumme
        DSumme = 0
        If KA21.Value <> "" Then L_KAX(KA21.Value, "W")
        If KA22.Value <> "" Then L_KAX(KA22.Value, "W")
        If KA23.Value <> "" Then L_KAX(KA23.Value, "W")
        If KA24.Value <> "" Then L_KAX(KA24.Value, "W")
        If KA25.Value <> "" Then L_KAX(KA25.Value, "W")
        If KA21.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA31.Value <> "" Then L_KAX(KA31.Value, "W")
        If KA32.Value <> "" Then L_KAX(KA32.Value, "W")
        If KA33.Value <> "" Then L_KAX(KA33.Value, "W")
        If KA34.Value <> "" Then L_KAX(KA34.Value, "W")
        If KA35.Value <> "" Then L_KAX(KA35.Value, "W")
        If KA31.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA41.Value <> "" Then L_KAX(KA41.Value, "W")
        If KA42.Value <> "" Then L_KAX(KA42.Value, "W")
        If KA43.Value <> "" Then L_KAX(KA43.Value, "W")
        If KA44.Value <> "" Then L_KAX(KA44.Value, "W")
        If KA45.Value <> "" Then L_KAX(KA45.Value, "W")
        If KA41.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA51.Value <> "" Then L_KAX(KA51.Value, "W")
        If KA52.Value <> "" Then L_KAX(KA52.Value, "W")
        If KA53.Value <> "" Then L_KAX(KA53.Value, "W")
        If KA54.Value <> "" Then L_KAX(KA54.Value, "W")
        If KA55.Value <> "" Then L_KAX(KA55.Value, "W")
        If KA51.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0

        If KA61.Value <> "" Then L_KAX(KA61.Value, "W")
        If KA62.Value <> "" Then L_KAX(KA62.Value, "W")
        If KA63.Value <> "" Then L_KAX(KA63.Value, "W")
        If KA64.Value <> "" Then L_KAX(KA64.Value, "W")
        If KA65.Value <> "" Then L_KAX(KA65.Value, "W")
        If KA61.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA71.Value <> "" Then L_KAX(KA71.Value, "W")
        If KA72.Value <> "" Then L_KAX(KA72.Value, "W")
        If KA73.Value <> "" Then L_KAX(KA73.Value, "W")
        If KA74.Value <> "" Then L_KAX(KA74.Value, "W")
        If KA75.Value <> "" Then L_KAX(KA75.Value, "W")
        If KA71.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        DSumme = 0
        If KA81.Value <> "" Then L_KAX(KA81.Value, "W")
        If KA82.Value <> "" Then L_KAX(KA82.Value, "W")
        If KA83.Value <> "" Then L_KAX(KA83.Value, "W")
        If KA84.Value <> "" Then L_KAX(KA84.Value, "W")
        If KA85.Value <> "" Then L_KAX(KA85.Value, "W")
        If KA81.Value <> "" Then D2 = D2 & DSumme.ToString("#######0.00") & ";"            'Menge Bauakt 
        Summe1 = Summe1 + DSumme
        D2 = D2 & Summe1.ToString("#######0.00") & ";"

        ' Without a dtKABPOA row there is nothing to compare, so the four flag columns are added
        ' as empty fields (";;;" gives four empty values), and the row is finished.
        If dtKABPOA.Rows.Count = 0 Then
            dtEX.Rows.Add(D2 & ";;;")
            Exit Sub
        End If
        ' Each flag group compares NUMMER of the first dtKABPOA row with five form fields after
        ' integer conversion; the first match writes the letter, and later matches in the same
        ' group add nothing.
        If iBSInt(BPA1.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "B;"
        ElseIf iBSInt(BPA2.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "B;"
        ElseIf iBSInt(BPA3.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "B;"
        ElseIf iBSInt(BPA4.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "B;"
        ElseIf iBSInt(BPA5.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "B;"
        Else
            ' When no field matches, an empty column is still written so that the A, N and E flags
            ' keep their positions.
            D2 = D2 & ";"
        End If
        If iBSInt(APA1.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "A;"
        ElseIf iBSInt(APA2.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "A;"
        ElseIf iBSInt(APA3.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "A;"
        ElseIf iBSInt(APA4.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "A;"
        ElseIf iBSInt(APA5.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "A;"
        Else
            D2 = D2 & ";"
        End If
        If iBSInt(NPA1.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "N;"
        ElseIf iBSInt(NPA2.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "N;"
        ElseIf iBSInt(NPA3.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "N;"
        ElseIf iBSInt(NPA4.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "N;"
        ElseIf iBSInt(NPA5.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "N;"
        Else
            D2 = D2 & ";"
        End If
        ' E is the last column, so it has no trailing semicolon and no else branch; with no match,
        ' the line simply ends after the N column's separator.
        If iBSInt(EPA1.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "E"
        ElseIf iBSInt(EPA2.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "E"
        ElseIf iBSInt(EPA3.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "E"
        ElseIf iBSInt(EPA4.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "E"
        ElseIf iBSInt(EPA5.Value) = iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) Then
            D2 = D2 & "E"
        End If

        ' The whole semicolon-joined line is passed as a single value, so it fills the first
        ' column of the new dtEX row.
        dtEX.Rows.Add(D2)             'Excel Ausgabe füllen

    End Sub
#End Region

End Class
