Imports System.Data.Odbc
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' BAR chunk B06: costing of the sub-items (KABTK215), on the sample database.
Public Class B06Tests

    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"
    Private Const Alle As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ' KABTK215 marks each position in its lists by the project's position type (KABPOA), found
    ' by number or by short code: "[NEP]" for a no-price item (also when it is text only),
    ' "[Text]" for a text-only one, "[???]" for a type the project does not have.
    <Fact>
    Public Sub Costing_marks_positions_by_their_position_type()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            cmd.CommandText = "DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = 'B06T'"
            cmd.ExecuteNonQuery()
            For Each z As Object() In {New Object() {1, "TX", "T", "F"}, New Object() {2, "NE", "T", "T"}, New Object() {3, "NO", "F", "F"}}
                cmd.CommandText = "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, NURTEXT, NEP) VALUES (1, 'B06T', ?, ?, ?, ?)"
                cmd.Parameters.Clear()
                For Each wert As Object In z
                    cmd.Parameters.AddWithValue("P" & cmd.Parameters.Count, wert)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim glob As Type = GetType(BAR.KABTK215).Assembly.GetType("BAR.BAR_Global")
        glob.GetField("PR_FIRMA", Alle).SetValue(Nothing, 1)
        glob.GetField("PROJEKT_NR", Alle).SetValue(Nothing, "B06T")

        Using frm As New BAR.KABTK215
            Dim cnn As OdbcConnection = CType(GetType(BAR.KABTK215).GetField("cnnPGMKAIBS", Alle).GetValue(frm), OdbcConnection)
            cnn.ConnectionString = CnnKAIBS
            cnn.Open()
            Dim lese As MethodInfo = GetType(BAR.KABTK215).GetMethod("L_LESE_PA", Alle)
            Dim marke = Function(art As String) As String
                            Dim args() As Object = {art, "x"}
                            lese.Invoke(frm, args)
                            Return CStr(args(1))
                        End Function
            Assert.Equal("[Text]", marke("TX"))
            Assert.Equal("[Text]", marke("1"))
            Assert.Equal("[NEP]", marke("NE"))
            Assert.Equal("", marke("3"))
            Assert.Equal("[???]", marke("ZZ"))
            cnn.Close()
        End Using
    End Sub

    Private Shared Sub Klick(ctl As Object)
        ctl.GetType().GetMethod("PerformClick").Invoke(ctl, Nothing)
    End Sub

    ''' <summary>
    ''' Project B06T with one stage and three positions; KABPR111 makes it current with F4 and
    ''' opens the screen from its menu entry.
    ''' </summary>
    Private Shared Function ImProjekt(maske As String) As B03Tests.Lauf
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each sql As String In {"DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B06T'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B06T'", "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B06T'", "DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = 'B06T'", "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B06T'",
                                       "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, BGK_AUS) VALUES (1, 'B06T', 'A', '1', 'Lohn', 'Lohn', 'L', 'F'), (1, 'B06T', 'A', '2', 'Material', 'Mat.', 'M', 'F')",
                                       "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NURTEXT, NEP) VALUES (1, 'B06T', 1, 'N', 'Normalposition', 'F', 'F')",
                                       "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, OZ_S1_STELLEN, OZ_PO_STELLEN, OZ_IX_STELLEN) VALUES (1, 'B06T', 'Kalkulation', 2, 4, 0)"}
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            For Each z As Object() In {New Object() {"   :   :   :   :  1:        :   ", "T", "Rohbau", 0D}, New Object() {"   :   :   :   :  1:      10:   ", "F", "Beton", 12.5D},
                                      New Object() {"   :   :   :   :  1:      20:   ", "F", "Schalung", 3D}, New Object() {"   :   :   :   :  1:      30:   ", "F", "Bewehrung", 2D}}
                cmd.CommandText = "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, EP_KAL, EP_ZIEL, POSART) VALUES (1, 'B06T', ?, ?, ?, ?, 0, 0, '1')"
                cmd.Parameters.Clear()
                For Each wert As Object In z
                    cmd.Parameters.AddWithValue("P" & cmd.Parameters.Count, wert)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B06T")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_" & maske)))
        Return l
    End Function

    ' KABTK215 (215 TL-Kalkulation) opened from KABPR111's menu: F6 steps to the next position
    ' and stays on the last, F5 steps back, and F7 ends the screen.
    <Fact>
    Public Sub Costing_F6_F5_step_through_the_positions_and_F7_ends()
        Dim l = ImProjekt("KABTK215")
        Dim oz As New List(Of String)
        Dim offen As Boolean = True
        For Each taste As String In {"F6", "F6", "F6", "F6", "F5", "F5"}
            l.Dann(Sub()
                       Klick(B03Tests.Teil(l.Offen("KABTK215"), taste))
                       oz.Add(CStr(B03Tests.Glob("OZAktuell")).Split(":"c)(5).Trim)
                   End Sub)
        Next
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABTK215"), "F7")))
        l.Dann(Sub() offen = l.Offen("KABTK215") IsNot Nothing)
        l.Starte("KABPR111")
        Assert.Equal("30 30 20 10", String.Join(" ", oz.Skip(2)))
        Assert.False(offen)
    End Sub

    ' KABTK215 left by Programme > Beenden goes with the text boxes of its menus (Benutzertexte):
    ' one left to the finalizer after its font ends the program (GDI+ Font.get_Height).
    <Fact>
    Public Sub Costing_left_by_the_menu_goes_with_the_text_boxes_of_its_menus()
        Dim l = ImProjekt("KABTK215")
        Dim f As Form = Nothing
        l.Dann(Sub()
                   f = l.Offen("KABTK215")
                   Klick(B03Tests.Teil(f, "tsm_ENDE"))
               End Sub)
        l.Starte("KABPR111")
        Assert.True(f.IsDisposed)
        Assert.True(CType(B03Tests.Teil(f, "tst_T1"), ToolStripItem).IsDisposed)
    End Sub

    ' KABTK215: a target unit price typed into EP_ZIEL is saved with F8 into the position, whose
    ' total becomes target price x quantity.
    <Fact>
    Public Sub Costing_F8_saves_the_target_price_and_the_positions_total()
        Dim l = ImProjekt("KABTK215")
        Dim oz As String = ""
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABTK215"), "F6")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABTK215"), "F6")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABTK215"), "F6")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABTK215")
                   oz = CStr(B03Tests.Glob("OZAktuell"))
                   Dim ep As Control = CType(B03Tests.Teil(f, "EP_ZIEL"), Control)
                   GetType(Control).GetMethod("OnEnter", Alle).Invoke(ep, {EventArgs.Empty})
                   CallByName(ep, "Value", CallType.Let, 45.5D)
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABTK215").Close())
        l.Starte("KABPR111")
        Dim dr As DataRow = B03Tests.Abfrage(CnnKAIBS, "SELECT EP_ZIEL, GP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = ?", oz).Rows(0)
        Assert.Equal("30", oz.Split(":"c)(5).Trim)
        Assert.Equal(45.5D, CDec(dr("EP_ZIEL")))
        Assert.Equal(91D, CDec(dr("GP_KAL")))
    End Sub

    ' KABTK215 on the sample project B0708 after cost elements were typed in KABEN220 (wage 1 in
    ' hours at 40, material 2 and equipment 3 in amounts: 32,00 + 70,00 + 5,00): its sub-item grid
    ' shows them under their cost types KA1-KA3 with the price 107,00, and with the material
    ' changed to 80 F8 stores the sub-item at 117,00 and the material element at 80.
    <Fact>
    Public Sub Costing_shows_the_elements_typed_in_the_detail_costing_and_F8_stores_the_sub_items_price()
        Dim l As New B03Tests.Lauf
        Dim preise As New List(Of String), zeile As String = ""
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABEN220")))
        l.Dann(Sub()
                   preise = Erfasse(l.Offen("KABEN220"), "BEZ=Maurer ME_=h KA_=1 STD=0,8", "BEZ=Beton ME_=m3 KA_=2 KOS=70", "BEZ=Rüttler ME_=h KA_=3 KOS=5")
                   Klick(B03Tests.Teil(l.Offen("KABEN220"), "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABTK215")))
        l.Dann(Sub()
                   Dim g As UltraGrid = CType(B03Tests.Teil(l.Offen("KABTK215"), "TLEIN"), UltraGrid)
                   zeile = String.Join(" ", {"KA1", "KA2", "KA3", "EP_"}.Select(Function(k) CStr(g.Rows(0).Cells(k).Value)))
                   g.ActiveCell = g.Rows(0).Cells("KA2")
                   g.PerformAction(UltraGridAction.EnterEditMode)
                   CType(g.Controls(0), DataGridView).EditingControl.Text = "80"
                   g.PerformAction(UltraGridAction.ExitEditMode)
                   Klick(B03Tests.Teil(l.Offen("KABTK215"), "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABTK215").Close())
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"32,00", "70,00", "5,00"}, preise)
        Assert.Equal("0,8000 70,00 5,00 107,00", zeile)
        Assert.Equal(117D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT KOS FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B0708' AND OZ = '   :   :   :   :  1:      10:   '").Rows(0)(0)))
        Assert.Equal(80D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B0708' AND KA = '2'").Rows(0)(0)))
    End Sub

    ' KABTK215's Optionen > EKT Erfassung (an item with drop-down items of its own) and its tool-bar
    ' button switch between sub-item (T) and cost-element entry (E), both ways.
    <Fact>
    Public Sub Costing_menu_item_and_button_switch_between_sub_item_and_cost_element_entry()
        Dim l = ImProjekt("KABTK215")
        Dim arten As New List(Of String)
        For Each teil As String In {"tsm_EKT", "tsm_EKT", "tsb_EKT", "tsb_EKT"}
            l.Dann(Sub()
                       Dim f As Form = l.Offen("KABTK215")
                       Klick(B03Tests.Teil(f, teil))
                       arten.Add(CStr(B03Tests.Teil(f, "ErfassungsArt")) & CType(B03Tests.Teil(f, "Panel_EKT"), Control).Visible)
                   End Sub)
        Next
        l.Dann(Sub() l.Offen("KABTK215").Close())
        l.Starte("KABPR111")
        Assert.Equal("ETrue TFalse ETrue TFalse", String.Join(" ", arten))
    End Sub

    ' KABTK215's reference list RLANZ (positions grouped by stage): Down and Up move the active
    ' row and are marked handled, a double-click or Right opens the stage, Left closes it.
    <Fact>
    Public Sub Costing_reference_list_keys_move_and_open_the_rows()
        Dim l = ImProjekt("KABTK215")
        Dim gesehen As New List(Of String)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABTK215")
                   Dim grid As UltraGrid = CType(B03Tests.Teil(f, "RLANZ"), UltraGrid)
                   f.GetType().GetField("rltre", Alle).SetValue(f, True)
                   f.GetType().GetMethod("L_RL_TREE", Alle).Invoke(f, Nothing)
                   grid.Show()
                   grid.ActiveRow = grid.Rows(0)
                   Dim taste = Function(k As Keys) As Boolean
                                   Dim e As New KeyEventArgs(k)
                                   GetType(Control).GetMethod("OnKeyDown", Alle).Invoke(grid, {e})
                                   Return e.Handled
                               End Function
                   gesehen.Add(grid.Rows.Count & " " & grid.Rows(0).HasChild())
                   gesehen.Add(taste(Keys.Down) & " " & (grid.ActiveRow Is grid.Rows(0).ChildBands(0).Rows(0)))
                   gesehen.Add(taste(Keys.Up) & " " & (grid.ActiveRow Is grid.Rows(0)))
                   gesehen.Add(taste(Keys.Left) & " " & grid.Rows(0).Expanded)
                   GetType(Control).GetMethod("OnMouseDoubleClick", Alle).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
                   gesehen.Add(CStr(grid.Rows(0).Expanded))
                   taste(Keys.Left)
                   gesehen.Add(taste(Keys.Right) & " " & grid.Rows(0).Expanded)
               End Sub)
        l.Dann(Sub() l.Offen("KABTK215").Close())
        l.Starte("KABPR111")
        Assert.Equal("1 True|True True|True True|True False|True|True True", String.Join("|", gesehen))
    End Sub


    ' KABLM215 (material list of the costing, opened from KABTK215 and KABEN220) lists the
    ' materials of the catalogue with the purchase price: list price less the flat discount, the
    ' percent discount of the list price instead where one is set, no price for a zero list price.
    <Fact>
    Public Sub Material_list_shows_the_purchase_price_after_discounts()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            cmd.CommandText = "DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B06T'"
            cmd.ExecuteNonQuery()
            For Each z As Object() In {New Object() {"100", "Beton", "m3", 1234.5D, 34.5D, 0D},
                                      New Object() {"200", "Kies", "t", 12.5D, 1D, 15D},
                                      New Object() {"300", "Sand", "t", 0D, 0D, 10D}}
                cmd.CommandText = "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ, ME, KPREIS, RAB_DM, RAB_PRO) VALUES (1, 'B06T', ?, ?, ?, ?, ?, ?)"
                cmd.Parameters.Clear()
                For Each wert As Object In z
                    cmd.Parameters.AddWithValue("P" & cmd.Parameters.Count, wert)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim teil As Assembly = GetType(BAR.KABTK215).Assembly
        teil.GetType("BAR.BAR_Global").GetField("MA_FIRMA", Alle).SetValue(Nothing, 1)

        Dim kablm215 As Type = teil.GetType("BAR.KABLM215")
        Using frm As Form = CType(Activator.CreateInstance(kablm215), Form)
            kablm215.GetField("uk_ma", Alle).SetValue(frm, "B06T")
            Dim cnn As OdbcConnection = CType(kablm215.GetField("cnnPGMKAIBS", Alle).GetValue(frm), OdbcConnection)
            cnn.ConnectionString = CnnKAIBS
            cnn.Open()
            kablm215.GetMethod("L_MA_EIN", Alle).Invoke(frm, Nothing)
            cnn.Close()
            Dim dt As DataTable = CType(kablm215.GetField("dtKASMAT", Alle).GetValue(frm), DataTable)

            Assert.Equal("Beton Kies Sand", String.Join(" ", dt.Rows(0)("BZ"), dt.Rows(1)("BZ"), dt.Rows(2)("BZ")))
            Assert.Equal(1200D, Decimal.Parse(CStr(dt.Rows(0)("EK"))))
            Assert.Equal(10.63D, Decimal.Parse(CStr(dt.Rows(1)("EK"))))
            Assert.Equal("", dt.Rows(2)("EK"))
        End Using
    End Sub

    ' KABEN220 (220 Einzelkalkulation) opened from KABPR111's menu (on the position the user saw
    ' last): F6 steps on and stays on the last position, F5 steps back and stays on the first,
    ' and F7 ends the screen.
    <Fact>
    Public Sub Detail_costing_F6_F5_step_through_the_positions_and_F7_ends()
        Dim l = ImProjekt("KABEN220")
        Dim oz As New List(Of String)
        Dim offen As Boolean = True
        For Each taste As String In {"F6", "F6", "F6", "F6", "F5", "F5", "F5"}
            l.Dann(Sub()
                       Klick(B03Tests.Teil(l.Offen("KABEN220"), taste))
                       oz.Add(CStr(B03Tests.Glob("OZAktuell")).Split(":"c)(5).Trim)
                   End Sub)
        Next
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), "F7")))
        l.Dann(Sub() offen = l.Offen("KABEN220") IsNot Nothing)
        l.Starte("KABPR111")
        Assert.Equal("30 30 20 10 10", String.Join(" ", oz.Skip(2)))
        Assert.False(offen)
    End Sub

    ' KABEN220: a target unit price typed into EP_ZIEL is saved with F8 into the position, whose
    ' total becomes target price x quantity.
    <Fact>
    Public Sub Detail_costing_F8_saves_the_target_price_and_the_positions_total()
        Dim l = ImProjekt("KABEN220")
        Dim oz As String = ""
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), "F6")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), "F6")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), "F6")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEN220")
                   oz = CStr(B03Tests.Glob("OZAktuell"))
                   Dim ep As Control = CType(B03Tests.Teil(f, "EP_ZIEL"), Control)
                   GetType(Control).GetMethod("OnEnter", Alle).Invoke(ep, {EventArgs.Empty})
                   CallByName(ep, "Value", CallType.Let, 45.5D)
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Dim dr As DataRow = B03Tests.Abfrage(CnnKAIBS, "SELECT EP_ZIEL, GP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = ?", oz).Rows(0)
        Assert.Equal("30", oz.Split(":"c)(5).Trim)
        Assert.Equal(45.5D, CDec(dr("EP_ZIEL")))
        Assert.Equal(91D, CDec(dr("GP_KAL")))
    End Sub

    ' KABEN220 opened from the menu sums the project's hours per position, each rounded to the cent
    ' in decimals: 1,005 h x 1 is 1,01 h.
    <Fact>
    Public Sub Detail_costing_project_hours_round_a_half_cent_up()
        Dim l = ImProjekt("KABEN220")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPOS SET STD_VOR = 1.005, LV_MENGE = 1, GP_KAL = 10 WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = '   :   :   :   :  1:      10:   '")
        Dim h As String = ""
        l.Dann(Sub()
                   h = CStr(B03Tests.Teil(l.Offen("KABEN220"), "GESAMT_H").Value)
                   l.Offen("KABEN220").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal("1,01 h", h)
    End Sub

    ' KABEN220: on a position without project variables the menu item "Positionsvariable" shows
    ' the empty variables grid without an error.
    <Fact>
    Public Sub Detail_costing_variables_menu_on_a_position_without_variables()
        Dim l = ImProjekt("KABEN220")
        Dim fehler As String = ""
        l.Dann(Sub()
                   Try
                       CType(B03Tests.Teil(l.Offen("KABEN220"), "tsm_POV"), ToolStripMenuItem).PerformClick()
                   Catch ex As Exception
                       fehler = ex.GetType.Name
                   End Try
                   l.Offen("KABEN220").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal("", fehler)
    End Sub

    ' KABLG215 (Geräteliste) opened from KABTK215's toolbar (tsb_LG) lists the equipment of the
    ' catalogue that the user's catalogue (KASKAT UK_GE) names, number and description per row.
    <Fact>
    Public Sub Costing_equipment_list_shows_the_catalogues_equipment()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each sql As String In {"DELETE FROM KASGER WHERE FIRMA = 1 AND KATALOG = '1' AND NUMMER IN ('B06G1', 'B06G2')", "INSERT INTO KASGER (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, '1', 'B06G2', 'Rüttelplatte', 'h'), (1, '1', 'B06G1', 'Walze', 'h')"}
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim l = ImProjekt("KABTK215")
        Dim zeilen As New List(Of String)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABTK215"), "tsb_LG")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABLG215")
                   For Each r As UltraGridRow In CType(B03Tests.Teil(f, "GEANZ"), UltraGrid).Rows
                       zeilen.Add(CStr(r.Cells("OZ").Value).Trim & "=" & CStr(r.Cells("BZ").Value).Trim)
                   Next
                   f.Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABTK215").Close())
        l.Starte("KABPR111")
        Assert.Contains("B06G1=Walze", zeilen)
        Assert.Contains("B06G2=Rüttelplatte", zeilen)
    End Sub

    ' KABLL215 (Lohnliste) and KABLT215 (Liste Stammteilleistungen) opened from KABTK215's
    ' toolbar (tsb_LL, tsb_LT) list the labour and the sub-items of the catalogues that the
    ' user's catalogue (KASKAT UK_LO, UK_TL) names.
    <Fact>
    Public Sub Costing_labour_and_sub_item_lists_show_the_catalogues_entries()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each sql As String In {"DELETE FROM KASLON WHERE FIRMA = 1 AND KATALOG = '1' AND NUMMER = 'B06L1'", "INSERT INTO KASLON (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, '1', 'B06L1', 'Polier', 'h')",
                                       "DELETE FROM KASTL WHERE FIRMA = 1 AND KATALOG = '1' AND NUMMER = 'B06T1'", "INSERT INTO KASTL (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, '1', 'B06T1', 'Estrich', 'm2')"}
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim l = ImProjekt("KABTK215")
        Dim zeilen As New List(Of String)
        For Each liste In {"LL=KABLL215=LOANZ", "LT=KABLT215=TLANZ"}
            Dim t() As String = liste.Split("="c)
            l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABTK215"), "tsb_" & t(0))))
            l.Dann(Sub()
                       Dim f As Form = l.Offen(t(1))
                       For Each r As UltraGridRow In CType(B03Tests.Teil(f, t(2)), UltraGrid).Rows
                           zeilen.Add(t(0) & ":" & CStr(r.Cells("OZ").Value).Trim & "=" & CStr(r.Cells("BZ").Value).Trim)
                       Next
                       f.Close()
                   End Sub)
        Next
        l.Dann(Sub() l.Offen("KABTK215").Close())
        l.Starte("KABPR111")
        Assert.Contains("LL:B06L1=Polier", zeilen)
        Assert.Contains("LT:B06T1=Estrich", zeilen)
    End Sub

    ''' <summary>
    ''' Project B06T (ImProjekt, KABEN220 from the menu) with its cost types priced (factor 1, hourly
    ''' wage 30) and two cost items in sub-item 1 of position 01.0010: 2 h of labour (cost type 1) and
    ''' 80 for material (cost type 2).
    ''' </summary>
    Private Shared Function MitEkt() As B03Tests.Lauf
        Dim l = ImProjekt("KABEN220")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABKOA SET BFAK = 1, ML = 30, ART = 'B' WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B06T', '   :   :   :   :  1:      10:   ', 1, 'Betonieren', 1, 1)")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, ART, BEZ, ME, FAK, LEI, KOS, KOF, STD) VALUES " &
                         "(1, 'B06T', '   :   :   :   :  1:      10:   ', 1, 1, '1', 'L', 'Maurer', 'h', 1, 1, 0, 1, 2), (1, 'B06T', '   :   :   :   :  1:      10:   ', 1, 2, '2', 'M', 'Beton', 'm3', 1, 1, 80, 1, 0)")
        Return l
    End Function

    ''' <summary>KABEN220 (see MitEkt) opens KABLE220 (EKT Liste) from its menu, and schritt runs on it.</summary>
    Private Shared Function EktListe(schritt As Action(Of Form)) As B03Tests.Lauf
        Dim l = MitEkt()
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABEN220"), "tsm_KABLE220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABLE220")
                   schritt(f)
                   f.Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        Return l
    End Function

    ''' <summary>KABEN220 steps to the last position and back to the first, 01.0010, from wherever it opened.</summary>
    Private Shared Sub ZurErstenPosition(l As B03Tests.Lauf)
        For Each taste As String In {"F6", "F6", "F6", "F5", "F5"}
            l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), taste)))
        Next
    End Sub

    Private Shared Function Ekt() As String
        Return String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT NR, KA FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06T' ORDER BY NR").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "=" & CStr(r(1)).Trim))
    End Function

    ''' <summary>
    ''' Project B06T (ImProjekt, KABEN220 from the menu, on position 01.0010) with three cost types
    ''' priced: wage 100 in hours (40 EUR/h, factor 1,25), material 200 (1,10) and equipment 300 (1,15).
    ''' </summary>
    Private Shared Function MitKostenarten() As B03Tests.Lauf
        Dim l = ImProjekt("KABEN220")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ML, ZFAK, BFAK, MIT_FAK, MIT_LEI) VALUES " &
                         "(1, 'B06T', 'A', '100', 'Lohn', 'Lohn', 'L', 'S', 'F', 40, 1, 1.25, 'T', 'T'), (1, 'B06T', 'A', '200', 'Material', 'Mat.', 'M', 'B', 'F', 0, 1, 1.1, 'T', 'T'), (1, 'B06T', 'A', '300', 'Geräte', 'Ger.', 'G', 'B', 'F', 0, 1, 1.15, 'T', 'T')")
        ZurErstenPosition(l)
        Return l
    End Function

    ''' <summary>
    ''' Types cost elements into KABEN220's EKEIN as the user does, one row each ("BEZ=Maurer KA_=100
    ''' STD=0,8"): Enter steps from cell to cell as the screen leads, each value typed into its cell's
    ''' editor when the cursor reaches it, PageDown starts the next row. Gives the rows' prices.
    ''' </summary>
    Friend Shared Function Erfasse(f As Form, ParamArray zeilen() As String) As List(Of String)
        Dim grid As UltraGrid = CType(B03Tests.Teil(f, "EKEIN"), UltraGrid)
        Dim taste = Sub(k As Keys) GetType(Control).GetMethod("OnKeyDown", Alle).Invoke(grid, {New KeyEventArgs(k)})
        Dim preise As New List(Of String)
        grid.ActiveCell = grid.Rows(0).Cells("KA_")
        For Each z In zeilen
            Dim werte As Dictionary(Of String, String) = z.Split(" "c).ToDictionary(Function(w) w.Split("="c)(0), Function(w) w.Split("="c)(1))
            Do While werte.Count > 0
                Dim spalte As String = grid.ActiveCell.Column.Key
                If werte.ContainsKey(spalte) AndAlso grid.ActiveCell.IsInEditMode Then
                    CType(grid.Controls(0), DataGridView).EditingControl.Text = werte(spalte)
                    werte.Remove(spalte)
                End If
                taste(Keys.Enter)
            Loop
            preise.Add(CStr(grid.ActiveRow.Cells("EP_").Value))
            taste(Keys.PageDown)
        Next
        Return preise
    End Function

    ' KABEN220: cost elements typed into EKEIN (cost type, hours or amount) are priced as they are
    ' typed (0,8 h x 40 x 1,25 = 40,00; 70 x 1,10 = 77,00; 5 x 1,15 = 5,75), and F8 stores them in
    ' KABEKT under their three-digit cost types and the sub-item's total 122,75 as the position's
    ' EP_KAL.
    <Fact>
    Public Sub Detail_costing_F8_stores_the_cost_elements_and_the_positions_price()
        Dim l = MitKostenarten()
        Dim preise As New List(Of String)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEN220")
                   preise = Erfasse(f, "BEZ=Maurer ME_=h KA_=100 STD=0,8", "BEZ=Beton ME_=m3 KA_=200 KOS=70", "BEZ=Rüttler ME_=h KA_=300 KOS=5")
                   preise.Add(CStr(CType(B03Tests.Teil(f, "TLEIN"), UltraGrid).Rows(0).Cells("EP_").Value))
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"40,00", "77,00", "5,75", "122,75"}, preise)
        Assert.Equal("1=100 2=200 3=300", Ekt())
        Assert.Equal(122.75D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT EP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = '   :   :   :   :  1:      10:   '").Rows(0)(0)))
    End Sub

    ' KABEN220's Sammeländerung EKT (menu) lists the position's cost elements, and F8 writes them
    ' back: the stored factor 2 and output 4 of a cost element stay 2 and 4.
    <Fact>
    Public Sub Cost_element_batch_change_F8_keeps_the_stored_factor_and_output()
        Dim l = MitKostenarten()
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, ME, KOS, STD, KOF, FAK, LEI) VALUES (1, 'B06T', '   :   :   :   :  1:      10:   ', 1, 1, '200', 'Beton', 'm3', 70, 0, 1, 2, 4)")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), "tsm_EKSAM")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), "F8")))
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Dim r As DataRow = B03Tests.Abfrage(CnnKAIBS, "SELECT FAK, LEI FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06T'").Rows(0)
        Assert.Equal("2/4", CDec(r(0)).ToString("0.##") & "/" & CDec(r(1)).ToString("0.##"))
    End Sub

    ' KABEN220 shows the sub-items 3, 2, 1 in TLEKT: sub-item 1 dragged onto the first row gives the
    ' order 1, 3, 2, stored as the numbers 1, 2, 3, and each cost element keeps its sub-item, also
    ' when sub-item 2 has none.
    <Fact>
    Public Sub Detail_costing_sub_items_renumbered_by_a_drag_keep_their_cost_elements()
        Dim l = ImProjekt("KABEN220")
        Const oz As String = "'   :   :   :   :  1:      10:   '"
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B06T', " & oz & ", 1, 'Betonieren', 1, 1), (1, 'B06T', " & oz & ", 2, 'Schalen', 1, 1), (1, 'B06T', " & oz & ", 3, 'Bewehren', 1, 1)")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, ART, BEZ, ME, FAK, LEI, KOS, KOF, STD) VALUES " &
                         "(1, 'B06T', " & oz & ", 1, 1, '1', 'L', 'Maurer', 'h', 1, 1, 0, 1, 2), (1, 'B06T', " & oz & ", 3, 1, '2', 'M', 'Stahl', 't', 1, 1, 80, 1, 0)")
        ZurErstenPosition(l)
        l.Dann(Sub()
                   Dim grid As UltraGrid = CType(B03Tests.Teil(l.Offen("KABEN220"), "TLEKT"), UltraGrid)
                   grid.Selected.Rows.Add(grid.Rows(2))
                   Dim r = grid.Controls.OfType(Of DataGridView)().Single().GetRowDisplayRectangle(0, False)
                   Dim p = grid.PointToScreen(New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
                   GetType(Control).GetMethod("OnDragDrop", Alle).Invoke(grid, {New DragEventArgs(New DataObject(grid.Selected.Rows), 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move)})
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal("1=Betonieren 2=Bewehren 3=Schalen", String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT NR, BEZ FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B06T' ORDER BY NR").Rows.Cast(Of DataRow).Select(Function(z) z(0) & "=" & CStr(z(1)).Trim)))
        Assert.Equal("1=Maurer 2=Stahl", String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT TL, BEZ FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06T' ORDER BY TL").Rows.Cast(Of DataRow).Select(Function(z) z(0) & "=" & CStr(z(1)).Trim)))
    End Sub

    ' KABEN220's renumbering of sub-items 0 and 1: giving 0 the number 1 fails on the taken key,
    ' which is reported and ends the renumbering, so both keep their numbers and cost elements.
    <Fact>
    Public Sub Detail_costing_renumbering_that_fails_keeps_the_cost_elements_with_their_sub_items()
        Dim l = ImProjekt("KABEN220")
        Const oz As String = "'   :   :   :   :  1:      10:   '"
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B06T', " & oz & ", 0, 'Schalen', 1, 1), (1, 'B06T', " & oz & ", 1, 'Betonieren', 1, 1)")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, ART, BEZ, ME, FAK, LEI, KOS, KOF, STD) VALUES " &
                         "(1, 'B06T', " & oz & ", 0, 1, '2', 'M', 'Stahl', 't', 1, 1, 80, 1, 0), (1, 'B06T', " & oz & ", 1, 1, '1', 'L', 'Maurer', 'h', 1, 1, 0, 1, 2)")
        ZurErstenPosition(l)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), "tsb_NEUNUM")))
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Assert.Equal("0 Schalen=Stahl 1 Betonieren=Maurer", String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT T.NR, T.BEZ, E.BEZ FROM KABTL T JOIN KABEKT E ON E.FIRMA = T.FIRMA AND E.PROJEKT = T.PROJEKT AND E.OZ = T.OZ AND E.TL = T.NR WHERE T.FIRMA = 1 AND T.PROJEKT = 'B06T' ORDER BY T.NR").Rows.Cast(Of DataRow).Select(Function(z) z(0) & " " & CStr(z(1)).Trim & "=" & CStr(z(2)).Trim)))
        Assert.Single(l.Fehler)
    End Sub

    ' KABEN220 on a project made new in KABPR111 from template '0', which takes over the company's
    ' cost types (KASKOA), with its OZ mask typed in KABOZ111 and a position in KABPO113: the wage 1
    ' is taken in hours (0,8 h; no mean wage, so 0,00), material 2 and equipment 3 in amounts
    ' (70,00 and 5,00 at factor 1), and F8 stores them.
    <Fact>
    Public Sub Detail_costing_on_a_new_project_takes_wage_hours_and_material_and_equipment_amounts()
        For Each tabelle In {"KABPRO WHERE NUMMER", "KABPOS WHERE PROJEKT", "KABKOA WHERE PROJEKT", "KABPOA WHERE PROJEKT", "KABTL WHERE PROJEKT", "KABEKT WHERE PROJEKT"}
            B03Tests.Abfrage(CnnKAIBS, "DELETE FROM " & tabelle & " = 'B06N' AND FIRMA = 1")
        Next
        Dim l As New B03Tests.Lauf
        Dim preise As New List(Of String)
        l.Dann(Sub() B03Tests.Kennung(l, "B06N"))
        B05Tests.OzMaske(l, "B06N")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABPO113")))
        B05Tests.Positionen(l, New String() {"1", "", "Rohbau", "", "", ""}, New String() {"1", "10", "Beton", "10", "m3", "Beton C25/30"})
        l.Dann(Sub() l.Offen("KABPO113").Close())
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABEN220")))
        l.Dann(Sub()
                   preise = Erfasse(l.Offen("KABEN220"), "BEZ=Maurer ME_=h KA_=1 STD=0,8", "BEZ=Beton ME_=m3 KA_=2 KOS=70", "BEZ=Rüttler ME_=h KA_=3 KOS=5")
                   Klick(B03Tests.Teil(l.Offen("KABEN220"), "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"0,00", "70,00", "5,00"}, preise)
        Assert.Equal("1=0,8/0 2=0/70 3=0/5", String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT KA, STD, KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06N' ORDER BY NR").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.##") & "/" & CDec(r(2)).ToString("0.##"))))
    End Sub

    ' KABLE220 (EKT Liste) opened from KABEN220's menu lists the project's cost items with unit
    ' price (hours x hourly wage, or the amount) and total (x quantity 12.5), and F8 exports the
    ' marked ones to TMPDIR\<user>.xls.
    <Fact>
    Public Sub Cost_item_list_prices_the_items_and_F8_exports_the_marked_ones()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B06E_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim zeilen As New List(Of String)
        Dim blatt As New List(Of String)
        Dim l = EktListe(Sub(f)
                             Dim g As UltraGrid = CType(B03Tests.Teil(f, "EKANZ"), UltraGrid)
                             For Each r As UltraGridRow In g.Rows
                                 zeilen.Add(r.Cells("BEZ").Value & " " & r.Cells("EP_").Value & " " & r.Cells("GP_").Value)
                             Next
                             g.Rows(1).Cells("MAR").Value = True
                             B03Tests.Glob("TMPDIR") = tmp
                             Klick(B03Tests.Teil(f, "F8"))
                             Dim ws = Infragistics.Documents.Excel.Workbook.Load(tmp & "IBS.xls").Worksheets(0)
                             For z As Integer = 0 To 2
                                 For sp As Integer = 0 To 17
                                     blatt.Add(ws.Rows(z).Cells(sp).Value & "")
                                 Next
                             Next
                         End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal({"Maurer 60,00 750,00", "Beton 80,00 1.000,00"}, zeilen)
        Assert.Contains("Beton", blatt)
        Assert.DoesNotContain("Maurer", blatt)
    End Sub

    ' KABLE220: F12, confirmed, deletes the marked cost item from the project, the others stay.
    <Fact>
    Public Sub Cost_item_list_F12_deletes_the_marked_items()
        Dim l = EktListe(Sub(f)
                             CType(B03Tests.Teil(f, "EKANZ"), UltraGrid).Rows(0).Cells("MAR").Value = True
                             Klick(B03Tests.Teil(f, "F12"))
                         End Sub)
        l.Starte("KABPR111")
        Assert.Equal("2=2", Ekt())
    End Sub

    ' KABLE220: the cost type exchange (tsm_KA) gives the marked cost items of the old cost type
    ' the new one, confirmed; unmarked items keep theirs.
    <Fact>
    Public Sub Cost_item_list_exchanges_the_cost_type_of_the_marked_items()
        Dim l = EktListe(Sub(f)
                             CType(B03Tests.Teil(f, "EKANZ"), UltraGrid).Rows(0).Cells("MAR").Value = True
                             CType(B03Tests.Teil(f, "tsm_KA"), ToolStripMenuItem).PerformClick()
                             B03Tests.Teil(f, "DD_KAA").Value = "1"
                             B03Tests.Teil(f, "DD_KAN").Value = "2"
                             Klick(B03Tests.Teil(f, "B_KA"))
                         End Sub)
        l.Starte("KABPR111")
        Assert.Equal("1=2 2=2", Ekt())
    End Sub

    ' KABZW215 (Zielwertsuche) opened from KABEN220's menu on position 01.0010 (price 0): for the
    ' chosen cost type and cost item, F8 raises the item's amount so that the position reaches
    ' the target price (10 more at factor 1), and closes.
    <Fact>
    Public Sub Goal_seek_F8_raises_the_cost_item_to_reach_the_target_price()
        Dim l = MitEkt()
        Dim offen As Boolean = True
        ZurErstenPosition(l)
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABEN220"), "tsm_KABZW215"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABZW215")
                   B03Tests.Teil(f, "DD_KA").Text = "Mat. [2]"
                   B03Tests.Teil(f, "EP_SOLL").Value = 10D
                   Klick(B03Tests.Teil(f, "F8"))
                   offen = l.Offen("KABZW215") IsNot Nothing
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Assert.False(offen)
        Assert.Equal({90D, 0D}, B03Tests.Abfrage(CnnKAIBS, "SELECT KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06T' ORDER BY NR DESC").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))))
    End Sub

    ' KABZW215 (Zielwertsuche) on cost elements entered in KABEN220 (material 70 at BFAK 1,10, cost
    ' types whose sums KABKOA holds none of yet), opened right after KABEN220's F8 stored the
    ' position's price 77: F8 raises the element by (99 - 77) / 1,10 to 90, and the one-position
    ' recalculation gives the position the target price 99 as its EP_KAL.
    <Fact>
    Public Sub Goal_seek_recalculates_the_position_to_the_target_price()
        Dim l = MitKostenarten()
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEN220")
                   Erfasse(f, "BEZ=Beton ME_=m3 KA_=200 KOS=70")
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABEN220"), "tsm_KABZW215"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABZW215")
                   B03Tests.Teil(f, "DD_KA").Text = "Mat. [200]"
                   B03Tests.Teil(f, "EP_SOLL").Value = 99D
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Assert.Equal(90D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B06T'").Rows(0)(0)))
        Assert.Equal(99D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT EP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = '   :   :   :   :  1:      10:   '").Rows(0)(0)))
    End Sub

    ' KABAL220 (long text and note window), which KABEN220 opens when its option tsm_ANZ_LT is
    ' ticked, follows KABEN220 to position 01.0010, shows its long text and note, and F8 saves
    ' the edited note.
    <Fact>
    Public Sub Long_text_window_shows_the_position_and_F8_saves_its_note()
        Dim l = ImProjekt("KABEN220")
        Dim oz As String = "   :   :   :   :  1:      10:   "
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPOS SET LANG = 'Beton C25/30 liefern und einbauen' WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = ?", oz)
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPON (FIRMA, PROJEKT, OZ, NOTIZ) VALUES (1, 'B06T', ?, 'Pumpe bestellen')", oz)
        ' The option ticked in the user's settings, as tsm_ANZ_LT leaves it (its click reopens the
        ' options menu, which Mono's finalizer fails to dispose).
        Dim vor As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KABEN220' AND BENUTZER = 'IBS'")
        Dim drvor As String = If(vor.Rows.Count = 0, "", CStr(vor.Rows(0)(0)))
        GL.UFModule.PutItemID(drvor, "tsm_ANZ_LT", "T")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'KABEN220' AND BENUTZER = 'IBS'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABEN220', 'IBS', ?)", drvor)
        Dim gezeigt As New List(Of String)
        ZurErstenPosition(l)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABAL220")
                   gezeigt.Add(CStr(B03Tests.Teil(f, "RichTextBox").Text))
                   gezeigt.Add(CStr(B03Tests.Teil(f, "NOTIZ").Value))
                   B03Tests.Teil(f, "NOTIZ").Value = "Pumpe bestellt"
                   Klick(B03Tests.Teil(f, "F8"))
                   ' Disposed, not closed: under Mono its close (it disposes itself in FormClosed
                   ' while KABEN220 is a dialog) ends the program's message loop.
                   f.Dispose()
               End Sub)
        l.Dann(Sub()
                   ' Unticked again: KABEN220 keeps the option in the user's settings.
                   CType(B03Tests.Teil(l.Offen("KABEN220"), "tsm_ANZ_LT"), ToolStripMenuItem).Checked = False
                   l.Offen("KABEN220").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal({"Beton C25/30 liefern und einbauen", "Pumpe bestellen"}, gezeigt)
        Assert.Equal("Pumpe bestellt", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT NOTIZ FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = ?", oz).Rows(0)(0)))
    End Sub

    ' KABEN220 on a project with quantity notes (KABPRZ LVM_NOTIZ): F8 in the note works out its
    ' "#" lines, stores their sum as the position's quantity and the note with the results, with
    ' no blank lines added.
    <Fact>
    Public Sub Detail_costing_F8_works_out_the_quantity_note()
        Dim l = ImProjekt("KABEN220")
        Dim oz As String = "   :   :   :   :  1:      10:   "
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPRZ (FIRMA, PROJEKT, DATEN) VALUES (1, 'B06T', 'LVM_NOTIZ=T' || CHR(27))")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPON (FIRMA, PROJEKT, OZ, NOTIZ) VALUES (1, 'B06T', ?, 'alt')", oz)
        ZurErstenPosition(l)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEN220")
                   Dim notiz As Control = CType(B03Tests.Teil(f, "NOTIZ"), Control)
                   GetType(Control).GetMethod("OnEnter", Alle).Invoke(notiz, {EventArgs.Empty})
                   CallByName(notiz, "Value", CallType.Let, "#2*3" & vbCrLf & "#4")
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Dim dr As DataRow = B03Tests.Abfrage(CnnKAIBS, "SELECT N.NOTIZ, P.LV_MENGE FROM KABPON N, KABPOS P WHERE P.FIRMA = 1 AND P.PROJEKT = 'B06T' AND P.OZ = ? AND N.FIRMA = 1 AND N.PROJEKT = 'B06T' AND N.OZ = P.OZ", oz).Rows(0)
        Assert.Equal("#2*3=6,000" & vbCrLf & "#4=4,000", CStr(dr("NOTIZ")))
        Assert.Equal(10D, CDec(dr("LV_MENGE")))
    End Sub

    ' KABAL220 switched to plain text (Optionen > Nur Text anzeigen) shows the long text of the
    ' position KABEN220 stands on, one without an RTF long text too.
    <Fact>
    Public Sub Long_text_window_in_plain_text_shows_the_positions_long_text()
        Dim l = ImProjekt("KABEN220")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPOS SET LANG = 'Beton C25/30 liefern und einbauen' WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = '   :   :   :   :  1:      10:   '")
        Dim vor As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KABEN220' AND BENUTZER = 'IBS'")
        Dim drvor As String = If(vor.Rows.Count = 0, "", CStr(vor.Rows(0)(0)))
        GL.UFModule.PutItemID(drvor, "tsm_ANZ_LT", "T")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'KABEN220' AND BENUTZER = 'IBS'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABEN220', 'IBS', ?)", drvor)
        Dim gezeigt As String = Nothing
        ZurErstenPosition(l)
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABAL220"), "tsm_TEXT"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABAL220")
                   gezeigt = CStr(B03Tests.Teil(f, "H_LANG").Value)
                   CType(B03Tests.Teil(f, "tsm_TEXT"), ToolStripMenuItem).PerformClick()
                   f.Dispose()
               End Sub)
        l.Dann(Sub()
                   CType(B03Tests.Teil(l.Offen("KABEN220"), "tsm_ANZ_LT"), ToolStripMenuItem).Checked = False
                   l.Offen("KABEN220").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal("Beton C25/30 liefern und einbauen", gezeigt)
    End Sub

    ' KABLT113 (long text editor) opened from KABEN220's long text entry (tsm_LANG, RTF mode) on
    ' position 01.0010: the text confirmed with F8 comes back to KABEN220, which saves it as the
    ' position's RTF long text.
    <Fact>
    Public Sub Long_text_editor_F8_hands_the_text_back_and_the_costing_saves_it()
        Dim l = ImProjekt("KABEN220")
        Dim rtf As Object = B03Tests.Glob("RTF_AKTIV")
        ZurErstenPosition(l)
        l.Dann(Sub()
                   B03Tests.Glob("RTF_AKTIV") = True
                   CType(B03Tests.Teil(l.Offen("KABEN220"), "tsm_LANG"), ToolStripMenuItem).PerformClick()
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABLT113")
                   CallByName(B03Tests.Teil(f, "RTF_TEXT"), "Content", CallType.Let, "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0\fs20 Beton C30/37 einbauen\par}")
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        Try
            l.Starte("KABPR111")
        Finally
            B03Tests.Glob("RTF_AKTIV") = rtf
        End Try
        Dim lang As String = CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT RTF_LANG FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = '   :   :   :   :  1:      10:   '").Rows(0)(0))
        Assert.Contains("Beton C30/37 einbauen", lang)
    End Sub

    ''' <summary>The control of the window that has the focus, as "name<parent's name".</summary>
    Private Shared Function Fokus(c As Control) As String
        If c.Focused Then Return c.Name & "<" & If(c.Parent Is Nothing, "", c.Parent.Name)
        For Each k As Control In c.Controls
            Dim r As String = Fokus(k)
            If r <> "" Then Return r
        Next
        Return ""
    End Function

    ' KABEN220 (see MitKostenarten): Enter leads through a new cost element's cells to its unit
    ' (ME_), where the cost type is the last one used (empty at the start); Tab from there goes
    ' on to the cost type cell, and the focus stays in the entry grid EKEIN (its view or cell editor).
    <Fact>
    Public Sub Detail_costing_Tab_from_the_unit_goes_on_to_the_cost_type_within_the_screen()
        Dim l = MitKostenarten()
        Dim vorher As String = "", nachher As String = "", fokusIn As String = ""
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEN220")
                   Dim grid As UltraGrid = CType(B03Tests.Teil(f, "EKEIN"), UltraGrid)
                   Dim view As DataGridView = CType(grid.Controls(0), DataGridView)
                   grid.ActiveCell = grid.Rows(0).Cells("KA_")
                   For n As Integer = 1 To 12
                       If grid.ActiveCell.Column.Key = "ME_" AndAlso grid.IsInEditMode Then Exit For
                       If grid.ActiveCell.Column.Key = "BEZ" AndAlso grid.IsInEditMode Then view.EditingControl.Text = "Maurer"
                       GetType(Control).GetMethod("OnKeyDown", Alle).Invoke(grid, {New KeyEventArgs(Keys.Enter)})
                   Next
                   vorher = grid.ActiveCell.Column.Key
                   view.EditingControl.Text = "h"
                   Dim m As Message = Message.Create(view.EditingControl.Handle, &H100, New IntPtr(Keys.Tab), IntPtr.Zero)
                   If Not view.EditingControl.PreProcessMessage(m) Then GetType(Control).GetMethod("WndProc", Alle).Invoke(view.EditingControl, {m})
                   nachher = grid.ActiveCell.Column.Key & "=" & CStr(grid.Rows(0).Cells("ME_").Value)
                   fokusIn = If(grid.ContainsFocus, "EKEIN", Fokus(f))
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Assert.Equal({"ME_", "KA_=h", "EKEIN"}, {vorher, nachher, fokusIn})
    End Sub

    ' KABEN220 (see MitKostenarten): a click on the entry grid's current cell, shown but not yet
    ' activated, then a key typed there and Enter: the cell being edited is the active cell, and
    ' the screen stays open.
    <Fact>
    Public Sub Detail_costing_click_on_the_current_cell_then_typing_keeps_the_screen()
        Dim l = MitKostenarten()
        Dim zelle As String = "", aktiv As String = "", offen As Boolean = False
        l.Dann(Sub()
                   Dim grid As UltraGrid = CType(B03Tests.Teil(l.Offen("KABEN220"), "EKEIN"), UltraGrid)
                   Dim view As DataGridView = CType(grid.Controls(0), DataGridView)
                   zelle = view.Columns(view.CurrentCell.ColumnIndex).Name
                   Try
                       B07Tests.Klicke(grid, view.CurrentCell.RowIndex, zelle)
                       B07Tests.Taste(view, Keys.D5)
                       aktiv = grid.ActiveCell.Column.Key
                       B07Tests.Taste(If(view.EditingControl, view), Keys.Enter)
                   Catch ex As Exception
                       aktiv = ex.GetBaseException.Message
                   End Try
               End Sub)
        l.Dann(Sub()
                   offen = l.Offen("KABEN220") IsNot Nothing
                   l.Offen("KABEN220").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal({zelle, "True"}, {aktiv, offen.ToString})
    End Sub

    ' KABEN220 on the sample project B0708, in a new cost element row: cost type 2 (material, an
    ' amount) and Enter lead to the amount KOS, which the screen activates as the cost type's edit
    ' ends (it disables the hours STD, the next cell by tab); 90 typed there, Enter and F8 store the
    ' element with 90.
    <Fact>
    Public Sub Detail_costing_Enter_on_an_amount_cost_type_goes_to_the_amount()
        Dim leer = Sub()
                       B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
                       B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
                   End Sub
        leer()
        Dim l As New B03Tests.Lauf
        Dim aktiv As String = ""
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABEN220")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEN220")
                   Dim grid As UltraGrid = CType(B03Tests.Teil(f, "EKEIN"), UltraGrid)
                   Dim view As DataGridView = CType(grid.Controls(0), DataGridView)
                   B07Tests.Klicke(grid, 0, "KA_")
                   Tippe(view, "2")
                   B07Tests.Taste(If(view.EditingControl, view), Keys.Enter)
                   aktiv = grid.ActiveCell.Column.Key
                   Tippe(view, "90")
                   B07Tests.Taste(If(view.EditingControl, view), Keys.Enter)
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Starte("KABPR111")
        Dim ekt As String = String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT KA, KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B0708'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.##")))
        leer()
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"KOS", "2=90"}, {aktiv, ekt})
    End Sub

    ''' <summary>Types text as the keyboard does into the grid's view or, while a cell is edited, its editor: each key down, then its character.</summary>
    Private Shared Sub Tippe(view As DataGridView, text As String)
        For Each c As Char In text
            B07Tests.Taste(If(view.EditingControl, view), CType(AscW(Char.ToUpper(c)), Keys))
            Dim ziel As Control = If(view.EditingControl, view)
            GetType(Control).GetMethod("WndProc", Alle).Invoke(ziel, {Message.Create(ziel.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})      ' WM_CHAR
        Next
    End Sub

    ' KABLE220: the cost type exchange of two marked cost items, of which only the first has the
    ' old cost type, changes that one and reports one changed item.
    <Fact>
    Public Sub Cost_item_list_exchange_counts_only_the_items_of_the_old_cost_type()
        Dim l = EktListe(Sub(f)
                             For Each r As UltraGridRow In CType(B03Tests.Teil(f, "EKANZ"), UltraGrid).Rows
                                 r.Cells("MAR").Value = True
                             Next
                             CType(B03Tests.Teil(f, "tsm_KA"), ToolStripMenuItem).PerformClick()
                             B03Tests.Teil(f, "DD_KAA").Value = "1"
                             B03Tests.Teil(f, "DD_KAN").Value = "2"
                             Klick(B03Tests.Teil(f, "B_KA"))
                         End Sub)
        l.Starte("KABPR111")
        Assert.Equal("1=2 2=2", Ekt())
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Es wurden '1' EKT's geändert!"))
    End Sub

    ' KABLE220: F8 with no TMP folder set shows its message and the list keeps all cost items,
    ' not only the marked one.
    <Fact>
    Public Sub Cost_item_list_F8_without_a_TMP_folder_keeps_the_list()
        Dim tmp As Object = B03Tests.Glob("TMPDIR")
        Dim zeilen As Integer = 0
        Dim l = EktListe(Sub(f)
                             CType(B03Tests.Teil(f, "EKANZ"), UltraGrid).Rows(1).Cells("MAR").Value = True
                             B03Tests.Glob("TMPDIR") = ""
                             Klick(B03Tests.Teil(f, "F8"))
                             zeilen = CType(B03Tests.Teil(f, "EKANZ"), UltraGrid).Rows.Count
                         End Sub)
        Try
            l.Starte("KABPR111")
        Finally
            B03Tests.Glob("TMPDIR") = tmp
        End Try
        Assert.Contains(l.Meldungen, Function(m) m.Contains("existiert nicht!"))
        Assert.Equal(2, zeilen)
    End Sub

    ' KABPO113 on a project with quantity notes (KABPRZ LVM_NOTIZ), on position 01.0010: a note
    ' typed there and saved with F8 keeps its lines, the "#" line worked out, and gains no blank
    ' line.
    <Fact>
    Public Sub Positions_F8_keeps_the_quantity_note_without_blank_lines()
        Dim l = ImProjekt("KABPO113")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPRZ (FIRMA, PROJEKT, DATEN) VALUES (1, 'B06T', 'LVM_NOTIZ=T' || CHR(27))")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPO113")
                   B03Tests.Teil(f, "H_ST1").Value = "1"
                   B03Tests.Teil(f, "H_POS").Value = "10"
                   B03Tests.Teil(f, "H_IND").Value = ""
                   For Each feld In {"H_ST1", "H_POS", "H_IND"}
                       GetType(Control).GetMethod("OnLeave", Alle).Invoke(B03Tests.Teil(f, feld), {EventArgs.Empty})
                   Next
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPO113")
                   CType(B03Tests.Teil(f, "NOTIZ"), Control).Focus()
                   ScreenControlsTests.Schreibe(f, "#2*3" & vbCr & "Fundament")
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABPO113").Close())
        l.Starte("KABPR111")
        Assert.Equal("#2*3=6,000" & vbCrLf & "Fundament", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT NOTIZ FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = '   :   :   :   :  1:      10:   '").Rows(0)(0)))
    End Sub

    ' KABTK215 on a position measured in percent (DIM "%"): its quantity 2 is a percentage, so
    ' the target unit price 45,50 saved with F8 gives the position the total 0,91.
    <Fact>
    Public Sub Costing_F8_divides_the_total_of_a_percent_position_by_100()
        Dim l = ImProjekt("KABTK215")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPOS SET DIM = '%' WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = '   :   :   :   :  1:      30:   '")
        Dim oz As String = ""
        For i As Integer = 1 To 3
            l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABTK215"), "F6")))
        Next
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABTK215")
                   oz = CStr(B03Tests.Glob("OZAktuell"))
                   Dim ep As Control = CType(B03Tests.Teil(f, "EP_ZIEL"), Control)
                   GetType(Control).GetMethod("OnEnter", Alle).Invoke(ep, {EventArgs.Empty})
                   CallByName(ep, "Value", CallType.Let, 45.5D)
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABTK215").Close())
        l.Starte("KABPR111")
        Assert.Equal("30", oz.Split(":"c)(5).Trim)
        Assert.Equal(0.91D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT GP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = ?", oz).Rows(0)(0)))
    End Sub

    ' KABTK215 on a position whose note row carries a hint (KABPON HINWEIS): the note field shows
    ' the hint, and the hint edited there and saved with F8 goes back into the hint, leaving the
    ' note as it was.
    <Fact>
    Public Sub Costing_F8_saves_an_edited_hint_as_the_hint_and_keeps_the_note()
        Dim l = ImProjekt("KABTK215")
        Dim oz As String = "   :   :   :   :  1:      20:   "
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPON (FIRMA, PROJEKT, OZ, NOTIZ, HINWEIS) VALUES (1, 'B06T', ?, 'Pumpe bestellen', 'Folgeposition beachten')", oz)
        Dim gezeigt As String = Nothing
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABTK215"), "F6")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABTK215")
                   Dim notiz As Control = CType(B03Tests.Teil(f, "NOTIZ"), Control)
                   gezeigt = CStr(CallByName(notiz, "Value", CallType.Get))
                   GetType(Control).GetMethod("OnEnter", Alle).Invoke(notiz, {EventArgs.Empty})
                   CallByName(notiz, "Value", CallType.Let, "Folgepositionen beachten")
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABTK215").Close())
        l.Starte("KABPR111")
        Dim dr As DataRow = B03Tests.Abfrage(CnnKAIBS, "SELECT NOTIZ, HINWEIS FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B06T' AND OZ = ?", oz).Rows(0)
        Assert.Equal("Folgeposition beachten", gezeigt)
        Assert.Equal("Pumpe bestellen", CStr(dr("NOTIZ")))
        Assert.Equal("Folgepositionen beachten", CStr(dr("HINWEIS")))
    End Sub

    ' KABTK215 books an equipment's repair cost (KASGER REP x FAKTOR_REP over STD_MON hours) once
    ' per hour to the cost type that KA_REP names: 100 a month over 50 hours adds 2,00 to KA2.
    <Fact>
    Public Sub Costing_books_the_equipments_repair_cost_per_hour_once()
        Dim ger As New DataTable
        ger.Columns.Add("KA_REP", GetType(String))
        For Each spalte As String In {"REP", "STD_MON", "FAKTOR_REP"}
            ger.Columns.Add(spalte, GetType(Decimal))
        Next
        ger.Rows.Add("2", 100D, 50D, 1D)
        Using frm As New BAR.KABTK215
            Dim t As Type = GetType(BAR.KABTK215)
            t.GetField("dtKASGER", Alle).SetValue(frm, ger)
            t.GetField("StammTLAktiv", Alle).SetValue(frm, True)
            t.GetMethod("L_HOLE_GE_REP", Alle).Invoke(frm, Nothing)
            Assert.Equal(2D, CDec(t.GetField("KA2", Alle).GetValue(frm)))
        End Using
    End Sub

    ' KABTK215's reference list RLANZ on a project numbered in four stages builds its tree also
    ' where a stage-1 heading follows a stage-4 heading directly: one stage-4 row with children.
    <Fact>
    Public Sub Costing_reference_list_builds_the_tree_over_skipped_stages()
        Dim l = ImProjekt("KABTK215")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPRO SET OZ_S4_STELLEN = 1, OZ_S3_STELLEN = 1, OZ_S2_STELLEN = 1, OZ_S1_STELLEN = 1 WHERE FIRMA = 1 AND NUMMER = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B06T'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, EP_KAL, EP_ZIEL, POSART) VALUES " &
                         "(1, 'B06T', '   :  1:   :   :   :        :   ', 'T', 'Rohbau', 0, 0, 0, '1'), (1, 'B06T', '   :  1:  1:  1:  1:        :   ', 'T', 'Beton', 0, 0, 0, '1'), (1, 'B06T', '   :  1:  1:  1:  1:      10:   ', 'F', 'Fundament', 1, 0, 0, '1')")
        Dim gesehen As String = ""
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABTK215")
                   Dim grid As UltraGrid = CType(B03Tests.Teil(f, "RLANZ"), UltraGrid)
                   f.GetType().GetField("rltre", Alle).SetValue(f, True)
                   f.GetType().GetMethod("L_RL_TREE", Alle).Invoke(f, Nothing)
                   gesehen = grid.Rows.Count & " " & grid.Rows(0).HasChild()
               End Sub)
        l.Dann(Sub() l.Offen("KABTK215").Close())
        l.Starte("KABPR111")
        Assert.Equal("1 True", gesehen)
    End Sub

End Class
