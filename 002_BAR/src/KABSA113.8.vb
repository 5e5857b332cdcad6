' Keeps a per-user settings record for this form and drives its option menus. L_SETZE_VG loads the
' KAVOR row matching the form name and the current user. It rewrites keys inside that row's DRVOR
' text through PutItemID: window bounds, menu check states, grade, grid row heights, splitter
' distance and the first nine SAANZ grid rows. It then writes the row back with command-builder
' statements. FormClosed runs this save before disposing the form and closing both connections.
' StartMerker links saving and painting: Paint uses it to focus SAANZ once, and each save sets it
' again.
Imports Microsoft.VisualBasic.FileIO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Printing
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.OleDb
Imports Microsoft
Imports System.ComponentModel.ComponentResourceManager
Imports GL


Partial Friend Class KABSA113
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Only iBS_CENTER is defined; its value 0 goes into DollarStatus just before ASK shows the
    ''' save-error dialog.
    ''' </summary>
    Private Enum FrmStatus
        iBS_CENTER = 0
    End Enum
    Dim Me_Text As String = "Sammeländerung Positionen [11.11.2020]"
    ''' <summary>
    ''' Supplies BENUTZER, which, together with the form name, selects the KAVOR row and is written
    ''' back into it.
    ''' </summary>
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' The KAVOR command runs on this connection; FormClosed closes it, and cnnPGMDBIBS, only after
    ''' L_SETZE_VG has finished.
    ''' </summary>
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    '
#Region "KAVOR"
    '
    '************************************************* Tabelle KAVOR
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Filled with the settings rows for this form and user; the save reads and writes only
    ''' Rows(0).
    ''' </summary>
    Dim dtKAVOR As New DataTable
    '
#End Region
#Region "KASFIT"
    '
    '************************************************* Tabelle KASFIT
    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
#End Region
    '
#Region "KABPRO"
    '
    '************************************************* Tabelle KABPRO
    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    '
#End Region
#Region "KABPOS"
    '
    '************************************************* Tabelle KABPOS
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As New Odbc.OdbcCommandBuilder
    '
#End Region
    '
    Dim AKPR As String = ""
    Dim LEPO As String = ""
    Dim MEMA As String = ""
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' True means the next Paint moves focus to SAANZ. Paint sets it to False, and L_SETZE_VG sets
    ''' it to True again.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Integer = 1
    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    ''' <summary>
    ''' The start value 36 equals the DefaultRowHeight that L_SETZE_VG assigns to SAANZ before
    ''' reading its row height.
    ''' </summary>
    Dim SAANZ_ZH As Integer = 36
    Dim AE_FELD As String = ""
    Dim ozanz_zh As Integer = 25
    Dim MitStufen As Boolean = True

#Region "Subs"
    ''' <summary>
    ''' Saves the form's layout and options into the DRVOR key string of the existing KAVOR row for
    ''' this form and user. Keys are overwritten one by one, so keys this method does not touch keep
    ''' their stored values. Any failure outside the inner guarded blocks, such as a missing row or
    ''' a failed update, lands in the outer Catch, which shows a single error dialog instead of
    ''' raising.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdKAVOR As Odbc.OdbcCommand
        cmdKAVOR = New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        '
        Try
            Dim SaveString As String
            Try
                cmdKAVOR.Connection = cnnPGMKAIBS
                ' The two ? placeholders are positional in ODBC, so the parameters must be added
                ' in this order: PROGRAMM first, then BENUTZER.
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdKAVOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                '
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The builder derives the INSERT, UPDATE and DELETE statements from the SELECT.
                ' Passing True names the parameters after the columns, and Update then sends only
                ' the rows that have changed.
                Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
                '
                daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
                '
                SaveString = ""
                ' If no KAVOR row exists for this form and user, Rows(0) throws here and nothing
                ' is saved; the outer Catch shows the error dialog. A DBNull DRVOR also throws at
                ' the CStr.
                SaveString = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
                With dtKAVOR.Rows(0)
                    ' When the form is not in normal state, RestoreBounds holds the normal window
                    ' bounds, so X_POS to ME_Y always hold the normal window size.
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' "T" or "F" records whether the window was maximised; the bounds below
                        ' are stored separately.
                        PutItemID(SaveString, "MERKER_MAX", "T")
                    Else
                        PutItemID(SaveString, "MERKER_MAX", "F")
                    End If
                    Dim NB As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
                    PutItemID(SaveString, "X_POS", CStr(NB.X))
                    PutItemID(SaveString, "Y_POS", CStr(NB.Y))
                    PutItemID(SaveString, "ME_X", CStr(NB.Width))
                    PutItemID(SaveString, "ME_Y", CStr(NB.Height))
                    '
                    If tsm_SCHRIST.Checked = True Then
                        PutItemID(SaveString, "tsm_SCHRIST", "T")
                    Else
                        PutItemID(SaveString, "tsm_SCHRIST", "F")
                    End If
                    '
                    If tsm_TT.Checked = True Then
                        PutItemID(SaveString, "tsm_TT", "T")
                    Else
                        PutItemID(SaveString, "tsm_TT", "F")
                    End If
                    '
                    If tsm_QUER.Checked = True Then
                        PutItemID(SaveString, "PDF_QUER", "T")
                    Else
                        PutItemID(SaveString, "PDF_QUER", "F")
                    End If
                    '
                    If tsm_09.Checked = True Then
                        ' The checks are tested from 09 to 12 in order. If none of them is set,
                        ' including when tsm_08 is the checked item, the grade is saved as "8".
                        PutItemID(SaveString, "GRAD", "9")
                    ElseIf tsm_10.Checked = True Then
                        PutItemID(SaveString, "GRAD", "10")
                    ElseIf tsm_11.Checked = True Then
                        PutItemID(SaveString, "GRAD", "11")
                    ElseIf tsm_12.Checked = True Then
                        PutItemID(SaveString, "GRAD", "12")
                    Else
                        PutItemID(SaveString, "GRAD", "8")
                    End If
                    '
                    Try
                        ' Throws when OZANZ has no active row; the empty Catch then leaves the
                        ' stored OZANZ_ZH value unchanged.
                        PutItemID(SaveString, "OZANZ_ZH", CStr(GLModule.iBSInt(OZANZ.ActiveRow.Height)))
                    Catch ex As Exception

                    End Try
                    '
                    If tsm_EXART_EXCEL.Checked = True Then
                        PutItemID(SaveString, "EXART_EXCEL", "T")
                    Else
                        PutItemID(SaveString, "EXART_EXCEL", "F")
                    End If

                    If tsm_SW.Checked = True Then
                        PutItemID(SaveString, "SCHWARZ_WEISS", "T")
                    Else
                        PutItemID(SaveString, "SCHWARZ_WEISS", "F")
                    End If

                    If tsm_EXART_PDF.Checked = True Then
                        PutItemID(SaveString, "EXART_PDF", "T")
                    Else
                        PutItemID(SaveString, "EXART_PDF", "F")
                    End If
                    '
                    Dim MSP As Integer = 0
                    ' The splitter position is stored as a whole number in the SPLITTER key.
                    MSP = SPLITTER.SplitterDistance
                    PutItemID(SaveString, "SPLITTER", CStr(MSP))
                    '
                    StartMerker = True
                    Try
                        Try
                            ' Ending edit mode and committing the row first moves any half-typed
                            ' cell entry into the cell values, so the loop below saves what the
                            ' user last typed.
                            Me.SAANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                            Me.SAANZ.PerformAction(UltraGridAction.CommitRow, False, False)
                            '
                            Me.SAANZ.DisplayLayout.Override.DefaultRowHeight = 36
                            '
                            Try
                                ' As with OZANZ_ZH, a grid without an active row keeps the stored
                                ' SAANZ_ZH.
                                PutItemID(SaveString, "SAANZ_ZH", CStr(GLModule.iBSInt(SAANZ.ActiveRow.Height)))
                            Catch ex As Exception
                            End Try
                            '
                            For I As Integer = 0 To 8 Step 1
                                '
                                If I = 0 Then PutItemID(SaveString, "SAANZ_01", CStr(SAANZ.Rows(I).Cells("S1").Value))
                                If I = 0 Then PutItemID(SaveString, "SAANZ_01T", CStr(SAANZ.Rows(I).Cells("ART").Value))
                                If I = 1 Then PutItemID(SaveString, "SAANZ_02", CStr(SAANZ.Rows(I).Cells("S1").Value))
                                If I = 1 Then PutItemID(SaveString, "SAANZ_02T", CStr(SAANZ.Rows(I).Cells("ART").Value))
                                If I = 2 Then PutItemID(SaveString, "SAANZ_03", CStr(SAANZ.Rows(I).Cells("S1").Value))
                                If I = 2 Then PutItemID(SaveString, "SAANZ_03T", CStr(SAANZ.Rows(I).Cells("ART").Value))
                                If I = 3 Then PutItemID(SaveString, "SAANZ_04", CStr(SAANZ.Rows(I).Cells("S1").Value))
                                If I = 3 Then PutItemID(SaveString, "SAANZ_04T", CStr(SAANZ.Rows(I).Cells("ART").Value))
                                If I = 4 Then PutItemID(SaveString, "SAANZ_05", CStr(SAANZ.Rows(I).Cells("S1").Value))
                                If I = 4 Then PutItemID(SaveString, "SAANZ_05T", CStr(SAANZ.Rows(I).Cells("ART").Value))
                                If I = 5 Then PutItemID(SaveString, "SAANZ_06", CStr(SAANZ.Rows(I).Cells("S1").Value))
                                If I = 5 Then PutItemID(SaveString, "SAANZ_06T", CStr(SAANZ.Rows(I).Cells("ART").Value))
                                If I = 6 Then PutItemID(SaveString, "SAANZ_07", CStr(SAANZ.Rows(I).Cells("S1").Value))
                                If I = 6 Then PutItemID(SaveString, "SAANZ_07T", CStr(SAANZ.Rows(I).Cells("ART").Value))
                                If I = 7 Then PutItemID(SaveString, "SAANZ_08", CStr(SAANZ.Rows(I).Cells("S1").Value))
                                If I = 7 Then PutItemID(SaveString, "SAANZ_08T", CStr(SAANZ.Rows(I).Cells("ART").Value))
                                If I = 8 Then PutItemID(SaveString, "SAANZ_09", CStr(SAANZ.Rows(I).Cells("S1").Value))
                                If I = 8 Then PutItemID(SaveString, "SAANZ_09T", CStr(SAANZ.Rows(I).Cells("ART").Value))

                                If I = 9 Then PutItemID(SaveString, "SAANZ_10", CStr(SAANZ.ActiveRow.Cells("S1").Value))
                                If I = 9 Then PutItemID(SaveString, "SAANZ_10T", CStr(SAANZ.ActiveRow.Cells("ART").Value))
                                If I = 10 Then PutItemID(SaveString, "SAANZ_11", CStr(SAANZ.ActiveRow.Cells("S1").Value))

                                If I = 10 Then PutItemID(SaveString, "SAANZ_11T", CStr(SAANZ.ActiveRow.Cells("ART").Value))

                                If I = 11 Then PutItemID(SaveString, "SAANZ_12", CStr(SAANZ.ActiveRow.Cells("S1").Value))
                                If I = 11 Then PutItemID(SaveString, "SAANZ_12T", CStr(SAANZ.ActiveRow.Cells("ART").Value))

                                If I = 12 Then PutItemID(SaveString, "SAANZ_13", CStr(SAANZ.ActiveRow.Cells("S1").Value))
                                If I = 12 Then PutItemID(SaveString, "SAANZ_13T", CStr(SAANZ.ActiveRow.Cells("ART").Value))

                                If I = 13 Then PutItemID(SaveString, "SAANZ_14", CStr(SAANZ.ActiveRow.Cells("S1").Value))
                                If I = 13 Then PutItemID(SaveString, "SAANZ_14T", CStr(SAANZ.ActiveRow.Cells("ART").Value))

                                If I = 14 Then PutItemID(SaveString, "SAANZ_15", CStr(SAANZ.ActiveRow.Cells("S1").Value))
                                If I = 14 Then PutItemID(SaveString, "SAANZ_15T", CStr(SAANZ.ActiveRow.Cells("ART").Value))

                                ' If row I does not exist, the first Rows access throws. The
                                ' outer Catch then ends the whole loop, and every SAANZ_nn key not
                                ' yet written keeps its stored value.
                                Try
                                    ' Leaves edit mode again after each row; errors here are
                                    ' ignored so that the loop keeps running.
                                    Me.SAANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                                Catch ex As Exception
                                End Try
                            Next
                        Catch ex As Exception
                        End Try
                    Finally
                    End Try
                    '
                    .Item("DRVOR") = SaveString
                    .Item("PROGRAMM") = Me.Name
                    .Item("BENUTZER") = AppVar.BENUTZER
                    ' The row is Modified here, so the generated UPDATE is used. Because it
                    ' compares the original column values, a row changed elsewhere since Fill
                    ' makes Update throw, and the error dialog is shown.
                    daKAVOR.Update(dtKAVOR)
                End With
            Catch ex As Exception
                ' Builds the dialog's key string from scratch: one message line in T0 and one OK
                ' button in B0, with the other text and button slots left blank.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Schreiben der Benutzervorgaben")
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
                DollarStatus = FrmStatus.iBS_CENTER     ';0
                ASK()
            End Try
        Finally
            ' Disposes the command, whether or not the save succeeded.
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
    End Sub

#End Region

#Region "Form Load, Activate and Close"
    ''' <summary>
    ''' Runs for every way the form closes, including tsm_ENDE and F7.
    ''' </summary>
    Private Sub KABSA113_FormClosed(ByVal sender As System.Object,
                                    ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Flashes F7 for 100 ms. Refresh repaints the button before Sleep blocks the UI thread, so
        ' the colour change is visible. When the form is closed via F7, the flash happens twice,
        ' once there and once here.
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' Saves the settings while the form's controls still exist, before Dispose below.
        L_SETZE_VG()
        ' A form shown with ShowDialog is not disposed on close, so its caller still owns it; only
        ' a modeless instance is disposed here.
        If Not Me.Modal Then Me.Dispose()
        '
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        '
    End Sub


    Private Sub KABSA113_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub


    Private Sub KABSA113_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

    ''' <summary>
    ''' Runs once per arming of StartMerker, so focus moves to SAANZ on the first paint and not on
    ''' each repaint.
    ''' </summary>
    Private Sub KABSA113_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        StartMerker = False
        SAANZ.Focus()

    End Sub

#End Region


#Region "Form"
    Sub New()
        InitializeComponent()
    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As Object,
                                     ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As Object,
                                    ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object,
                               ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object,
                               ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Uses the same 100 ms colour flash as FormClosed, then closes the form, which triggers the
    ''' settings save.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As Object,
                         ByVal e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub

    ''' <summary>
    ''' The same pattern is repeated for tsm_08 to tsm_12. If an item is unchecked when Click runs,
    ''' it is checked again and the menu reopened, with no list refresh. Only an item that is
    ''' already checked clears the other four and calls L_OZ_LIST. For example, clicking a checked
    ''' tsm_10 unchecks 08, 09, 11 and 12, refreshes the list, and is later saved as GRAD "10".
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As System.Object,
                             ByVal e As System.EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = True Then
        Else
            tsm_08.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        '
        L_OZ_LIST()
        ' Reopening the parent menu first and then the grade submenu keeps the menu open after a
        ' click, so another grade can be chosen straight away.
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_09_Click(ByVal sender As System.Object,
                             ByVal e As System.EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = True Then
        Else
            tsm_09.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        '
        L_OZ_LIST()
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_10_Click(ByVal sender As System.Object,
                             ByVal e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = True Then
        Else
            tsm_10.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        '
        L_OZ_LIST()
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_11_Click(ByVal sender As System.Object,
                             ByVal e As System.EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = True Then
        Else
            tsm_11.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        '
        L_OZ_LIST()
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_12_Click(ByVal sender As System.Object,
                             ByVal e As System.EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = True Then
        Else
            tsm_12.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        '
        L_OZ_LIST()
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object,
                                          ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

        ' Sets the export caption from the two export options. When neither is checked, the
        ' caption keeps its previous text.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If

    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object,
                                e As EventArgs) Handles tsm_EXCEL.Click
        ' Runs the same export path as the F8 button by clicking that button in code.
        F8.PerformClick()
    End Sub

#End Region

End Class
