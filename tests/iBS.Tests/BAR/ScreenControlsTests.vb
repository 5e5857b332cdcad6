Imports System.Data.Odbc
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' The steps of the screens that rest on how their grids and editors behave: a click into a
' check-box cell, the first row active after binding, the cell activation events, a click into a
' grid after its columns were made again, and what the editors' Value gives.
Public Class ScreenControlsTests
    Implements IDisposable

    Private Const Alle As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    ' The closed screens are finalized after each test, while their fonts still live.
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Private Shared Sub Klick(ctl As Object)
        ctl.GetType().GetMethod("PerformClick").Invoke(ctl, Nothing)
    End Sub

    Private Shared Sub Sql(ParamArray befehle() As String)
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS)
            cnn.Open()
            For Each befehl As String In befehle
                Using cmd As New OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>What the screen's code threw in a step (a step run by Lauf hides it).</summary>
    Private ReadOnly Ausnahmen As New List(Of String)

    ''' <summary>Clicks a cell of the grid as the mouse does: pressed and let go on the cell.</summary>
    Private Sub Klicke(grid As Object, zeile As Integer, spalte As String)
        Dim view As DataGridView = CType(grid, Control).Controls.OfType(Of DataGridView)().Single()
        Dim r As Rectangle = view.GetCellDisplayRectangle(view.Columns(spalte).Index, zeile, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        Try
            For Each m In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                GetType(DataGridView).GetMethod(m, Alle).Invoke(view, {e})
            Next
            GetType(DataGridView).GetMethod("OnClick", Alle).Invoke(view, {EventArgs.Empty})
        Catch ex As TargetInvocationException
            Ausnahmen.Add(ex.InnerException.Message)
        End Try
    End Sub

    ' KAL280 (tender print), opened from KABPR111's menu for project B0708 with trades 01 and 02
    ' on its positions: a click into a trade's print tick (a check-box cell) turns it, a second
    ' click turns it back, and the tick stays when the user goes on to the next trade.
    <Fact>
    Public Sub KAL280_click_on_a_trades_tick_turns_it()
        Sql("DELETE FROM KASGEW WHERE FIRMA = 1 AND TYP = 'P' AND NUMMER = '02'",
            "INSERT INTO KASGEW (FIRMA, TYP, NUMMER, BEZ1) VALUES (1, 'P', '02', 'Ausbau')",
            "DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'",
            "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB) VALUES (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', '0'), (1, 'B0708', '   :   :   :   :  1:      20:   ', '02', '0')")
        Dim l As New B03Tests.Lauf
        Dim ticks As New List(Of Boolean)
        Dim gw = Function() CType(B03Tests.Teil(l.Offen("KAL280"), "GWANZ"), UltraGrid)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KAL280")))
        For Each zeile In {0, 0, 1}
            Dim z As Integer = zeile
            l.Dann(Sub() Klicke(gw(), z, "DRU"))
        Next
        l.Dann(Sub()
                   ticks.AddRange(gw().Rows.Cast(Of UltraGridRow).Select(Function(r) CBool(r.Cells("DRU").Value)))
                   l.Offen("KAL280").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Empty(Ausnahmen)
        ' The trades start ticked (menu option tsm_GW_VOR).
        Assert.Equal({True, False}, ticks)
    End Sub

    ' KABEX215 (takeover from the reference project), opened with KABEN220's F2 for project B38X
    ' with reference project B38Y: its list of the reference positions starts with the first row
    ' active, as shown, so F8 ("Alle TL kopieren") without a click works on that position (which
    ' has no sub-items to copy).
    <Fact>
    Public Sub KABEX215_F8_works_on_the_first_row_shown_active()
        For Each nr In {"B38X", "B38Y"}
            Sql("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = '" & nr & "'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = '" & nr & "'",
                "DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = '" & nr & "'", "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = '" & nr & "'",
                "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ML, KFAK, ZFAK, BFAK) VALUES (1, '" & nr & "', 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 45, 1, 1, 1)",
                "INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1, REFERENZ) VALUES (1, '" & nr & "', 'TEST', 'A', 'Testbau', 'B38Y')",
                "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, '" & nr & "', 1, 'N', 'Normalposition', 'F')",
                "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, VA_MENGE, EP_KAL, EP_ZIEL, POSART, SCHUETTELN) VALUES " &
                "(1, '" & nr & "', '   :   :   :   :  1:        :   ', 'T', 'Rohbau', 0, 0, 0, 0, NULL, 0), (1, '" & nr & "', '   :   :   :   :  1:      10:   ', 'F', 'Beton', 12.5, 0, 80, 0, '1', 0)")
        Next
        Dim aktiv As String = Nothing
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B38X")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABEN220")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), "F2")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEX215")
                   Dim ro As UltraGrid = CType(B03Tests.Teil(f, "ROANZ"), UltraGrid)
                   aktiv = If(ro.ActiveRow Is Nothing, Nothing, CStr(ro.ActiveRow.Cells("OZ").Value))
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        For Each n In {"KABEX215", "KABEN220"}
            Dim maske As String = n
            l.Dann(Sub()
                       If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
                   End Sub)
        Next
        Try
            l.Starte("KABPR111")
        Finally
            B03Tests.Glob("PROJEKT_REF") = ""
        End Try
        Assert.Equal("   :   :   :   :  1:      10:   ", aktiv)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Keine TL in der Position vorhanden!"))
    End Sub

End Class
