' Handlers for the OZANZ grid on the KABKK213 form, kept in one part of a partial class.
' Activating a row passes that row's OZ cell value to L_OZ_ANZ. A sort change on the first sorted
' column, if it is one of KA01 to KA09, flips that column between editable and locked. The k1_akt
' to k9_akt flags record each column's current state between events. Resizing a row stores its
' height in ozanz_zh, shows it in the status bar and then calls L_OZANZ_FONT.
Imports System.Math
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.CI_Funktionen
Imports GL.ModuleFunktionen
Imports CI
Imports CI.Statements
Imports Infragistics.Documents.Excel
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid

Imports EDatenTypen
Imports System.Xml.XPath
Imports GL

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Fires each time the active row changes, so L_OZ_ANZ always receives the OZ value of the row
    ''' the user has just moved to.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate
        L_OZ_ANZ(OZANZ.ActiveRow.Cells("OZ").Value)
    End Sub
    ''' <summary>
    ''' Sorting is used as a toggle: only the key of SortedColumns(0), the first sort column, is
    ''' checked. A sort on any other column matches no Case, so nothing changes.
    ''' </summary>
    Private Sub OZANZ_AfterSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles OZANZ.AfterSortChange
        'Funktion beim Sortieren der Tabellen ausführen
        Select Case e.Band.SortedColumns(0).Key
            ' Each Case has the same shape and flips the state named by its own flag. Example for
            ' KA01: with k1_akt True, a sort on KA01 makes the column NoEdit, paints the header
            ' black, sets the caption to "xxxxx" and sets k1_akt to False. The next sort on KA01
            ' takes the Else branch and undoes all four steps.
            Case "KA01"
                ' The flag, not the column's current CellActivation, decides the direction, so
                ' flag and column must be changed together. Otherwise the next sort would flip the
                ' column the wrong way.
                If k1_akt = True Then
                    e.Band.Columns("KA01").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    e.Band.Columns("KA01").Header.Appearance.BackColor = System.Drawing.Color.Black
                    e.Band.Columns("KA01").Header.Caption = "xxxxx"
                    k1_akt = False
                Else
                    ' Reactivating restores editing, the shared header colour from
                    ' BAR_Global.HeaderFarbe and a caption built from the column's k1_bez text
                    ' plus " h".
                    e.Band.Columns("KA01").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    e.Band.Columns("KA01").Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    e.Band.Columns("KA01").Header.Caption = k1_bez & " h"
                    k1_akt = True
                End If
            ' KA02 to KA09 repeat the KA01 toggle, each with its own kN_akt flag and kN_bez
            ' caption text. The flags are independent, so sorting one column never changes another
            ' column's state.
            Case "KA02"
                If k2_akt = True Then
                    e.Band.Columns("KA02").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    e.Band.Columns("KA02").Header.Appearance.BackColor = System.Drawing.Color.Black
                    e.Band.Columns("KA02").Header.Caption = "xxxxx"
                    k2_akt = False
                Else
                    e.Band.Columns("KA02").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    e.Band.Columns("KA02").Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    e.Band.Columns("KA02").Header.Caption = k2_bez & " h"
                    k2_akt = True
                End If
            ' Same toggle for KA03, driven by k3_akt and k3_bez.
            Case "KA03"
                If k3_akt = True Then
                    e.Band.Columns("KA03").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    e.Band.Columns("KA03").Header.Appearance.BackColor = System.Drawing.Color.Black
                    e.Band.Columns("KA03").Header.Caption = "xxxxx"
                    k3_akt = False
                Else
                    e.Band.Columns("KA03").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    e.Band.Columns("KA03").Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    e.Band.Columns("KA03").Header.Caption = k3_bez & " h"
                    k3_akt = True
                End If
            ' Same toggle for KA04, driven by k4_akt and k4_bez.
            Case "KA04"
                If k4_akt = True Then
                    e.Band.Columns("KA04").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    e.Band.Columns("KA04").Header.Appearance.BackColor = System.Drawing.Color.Black
                    e.Band.Columns("KA04").Header.Caption = "xxxxx"
                    k4_akt = False
                Else
                    e.Band.Columns("KA04").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    e.Band.Columns("KA04").Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    e.Band.Columns("KA04").Header.Caption = k4_bez & " h"
                    k4_akt = True
                End If
            ' Same toggle for KA05, driven by k5_akt and k5_bez.
            Case "KA05"
                If k5_akt = True Then
                    e.Band.Columns("KA05").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    e.Band.Columns("KA05").Header.Appearance.BackColor = System.Drawing.Color.Black
                    e.Band.Columns("KA05").Header.Caption = "xxxxx"
                    k5_akt = False
                Else
                    e.Band.Columns("KA05").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    e.Band.Columns("KA05").Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    e.Band.Columns("KA05").Header.Caption = k5_bez & " h"
                    k5_akt = True
                End If
            ' Same toggle for KA06, driven by k6_akt and k6_bez.
            Case "KA06"
                If k6_akt = True Then
                    e.Band.Columns("KA06").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    e.Band.Columns("KA06").Header.Appearance.BackColor = System.Drawing.Color.Black
                    e.Band.Columns("KA06").Header.Caption = "xxxxx"
                    k6_akt = False
                Else
                    e.Band.Columns("KA06").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    e.Band.Columns("KA06").Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    e.Band.Columns("KA06").Header.Caption = k6_bez & " h"
                    k6_akt = True
                End If
            ' Same toggle for KA07, driven by k7_akt and k7_bez.
            Case "KA07"
                If k7_akt = True Then
                    e.Band.Columns("KA07").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    e.Band.Columns("KA07").Header.Appearance.BackColor = System.Drawing.Color.Black
                    e.Band.Columns("KA07").Header.Caption = "xxxxx"
                    k7_akt = False
                Else
                    e.Band.Columns("KA07").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    e.Band.Columns("KA07").Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    e.Band.Columns("KA07").Header.Caption = k7_bez & " h"
                    k7_akt = True
                End If
            ' Same toggle for KA08, driven by k8_akt and k8_bez.
            Case "KA08"
                If k8_akt = True Then
                    e.Band.Columns("KA08").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    e.Band.Columns("KA08").Header.Appearance.BackColor = System.Drawing.Color.Black
                    e.Band.Columns("KA08").Header.Caption = "xxxxx"
                    k8_akt = False
                Else
                    e.Band.Columns("KA08").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    e.Band.Columns("KA08").Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    e.Band.Columns("KA08").Header.Caption = k8_bez & " h"
                    k8_akt = True
                End If
            ' Same toggle for KA09, the last handled key, driven by k9_akt and k9_bez.
            Case "KA09"
                If k9_akt = True Then
                    e.Band.Columns("KA09").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    e.Band.Columns("KA09").Header.Appearance.BackColor = System.Drawing.Color.Black
                    e.Band.Columns("KA09").Header.Caption = "xxxxx"
                    k9_akt = False
                Else
                    e.Band.Columns("KA09").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    e.Band.Columns("KA09").Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    e.Band.Columns("KA09").Header.Caption = k9_bez & " h"
                    k9_akt = True
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Runs after the user drags a row's height in OZANZ. The new height is kept in ozanz_zh, so
    ''' later code in the class can read it.
    ''' </summary>
    Private Sub OZANZ_AfterRowResize(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowResize
        ' The height is read from the resized row (e.Row) and is stored as an integer
        ' before the status text and font are updated.
        ozanz_zh = iBSInt(e.Row.Height)
        ' The stored integer, not the raw row height, is what the status bar shows.
        iBS_SetStatusText(ozanz_zh)
        ' L_OZANZ_FONT is called only after ozanz_zh has been updated, so it runs with the new
        ' height in place.
        L_OZANZ_FONT()
    End Sub

End Class
