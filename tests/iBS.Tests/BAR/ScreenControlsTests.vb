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

End Class
