' Form logic for maintaining GLSL_UST keys. Load opens cnnPGM, runs InitPGM and translation, then
' clicks the save button with iBSEbene 99 set, and only afterwards clears KeineEvents; closing the
' form closes cnnPGM. Menu and toolbar items forward to btnNeu, btnSpeichern and btnEnde, so each
' action lives in one button handler. Activating a grid row loads that key through LeseGLSL_UST,
' but only while iBSEbene is 1 or lower. Deleting removes the current key from GLSL_UST and logs
' it in one transaction, drops the matching dtHISL_UST row, and then activates a neighbouring grid
' row.
Option Strict On

Imports Infragistics.Win.UltraWinGrid

Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports CYLARIA.ENTW

Partial Public Class FISTEUERSCHLUESSEL
    Inherits iBS.iBSForm

#Region "Variablendefinition"

    ' für den Zugriff auf GLSL_UST
#End Region

#Region "globale Variablendefinition"
#End Region

#Region "Hilfsroutinen"
    ''' <summary>
    ''' Copies an option set value into a DataRow field. An empty or whitespace-only value becomes
    ''' DBNull; otherwise only trailing blanks are cut, so "  A1 " is stored as "  A1".
    ''' </summary>
    Private Sub UOS2DBString(ByVal ue_dr As DataRow, _
                             ByVal ue_FeldName As String, _
                               ByRef ue_UOS As iBS.iBSuOptionSet)
        Try
            If iBSStr(ue_UOS.Value).Trim <> "" Then
                ue_dr(ue_FeldName) = iBSStr(ue_UOS.Value).TrimEnd

            Else
                ue_dr(ue_FeldName) = DBNull.Value


            End If
        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and not rethrown, so the field keeps its
            ' previous value.
            Dim st As New StackTrace()
            Dim FMld As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as UOS2DBString, but it reads the Text of a text editor instead of an option set
    ''' Value.
    ''' </summary>
    Private Sub UTE2DBString(ByVal ue_dr As DataRow, _
                             ByVal ue_FeldName As String, _
                              ByRef ue_UTE As iBS.iBSuTextEditor)
        Try
            If iBSStr(ue_UTE.Text).Trim <> "" Then
                ue_dr(ue_FeldName) = iBSStr(ue_UTE.Text).TrimEnd

            Else
                ue_dr(ue_FeldName) = DBNull.Value


            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FMld As New Fehlermeldung(st, ex)
        End Try
    End Sub

#End Region

    Private Sub FISTEUERSCHLUESSEL_Load(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) Handles MyBase.Load

        If GLDLLVar.MitMenueProgramm Then SetDesktopLocation(Me.StartPosX, Me.StartPosY)
        ' The company number is padded to three digits, so company 7 gives "Firma 007 : " in front
        ' of the existing title.
        Me.Text = "Firma " & Format(GLDLLVar.Firma, "000") & " : " & Me.Text
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        cnnPGM.ConnectionString = GLDLLVar.cnnStrgDBIBS
        cnnPGM.Open()

        ' If InitPGM fails, the form closes and skips translation and the initial click; the
        ' connection opened above is closed in FormClosing.
        If Not InitPGM() Then
            Me.Close()
            Exit Sub
        End If

        iBSTranslate.iBSTranslateControl(Me)

        Me.iBSEbene = 99
        ' The click runs with iBSEbene already at 99, which also keeps ugAnzeige_AfterRowActivate
        ' from reloading while it runs.
        Me.btnSpeichern.PerformClick()


        KeineEvents = False

    End Sub

    Private Sub FISTEUERSCHLUESSEL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The callback is invoked only for a non-modal form, and only when one was assigned, but
        ' the connection is closed in every case.
        If Not Me.Modal Then
            If Not myPGMEnde Is Nothing Then myPGMEnde.Invoke(Me.Name)
        End If
        Me.cnnPGM.Close()
    End Sub

    Private Sub tsmiHilfeInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click

    End Sub

    Private Sub tsmiMaskeNeuerSatz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiMaskeNeuerSatz.Click
        Me.btnNeu.PerformClick()
    End Sub

    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        Me.btnSpeichern.PerformClick()
    End Sub

    Private Sub tsmiDateiBeenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        Me.btnEnde.PerformClick()
    End Sub

    Private Sub tsmiHilfeHilfe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' Sends an F1 keystroke so the focused control shows its help.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        btnNeu.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub

    Private Sub tsbLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click
        Dim myWert As Integer = 0
        Try
            Dim lngIndex As Integer = ugAnzeige.ActiveRow.Index

            ' Only a key above zero is deleted, and deletion stops at once when
            ' SteuerschluesselWirdVerwendet returns True.
            If iBSInt(uneSL_UST.Value) > 0 Then
                If SteuerschluesselWirdVerwendet() Then Exit Sub

                If MessageBox.Show("Soll der angezeigte Steuerschlüssel wirklich gelöscht werden ?", _
                                   Me.Text, _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2 _
                                  ) = System.Windows.Forms.DialogResult.Yes Then

                    lngIndex = ugAnzeige.ActiveRow.Index
                    transPGM = cnnPGM.BeginTransaction()
                    daGLSL_UST.DeleteCommand.Transaction = transPGM

                    ' The row is only marked Deleted here; the database delete happens in
                    ' daGLSL_UST.Update.
                    drGLSL_UST.Delete()

                    Dim blnCommitted As Boolean = False
                    Try

                        ' The change log runs before Update, while the row is still marked
                        ' Deleted, and it shares transPGM, so the log entry and the delete commit
                        ' or roll back together.
                        SchreibeGLTABCHANGE(GLDLLVar.Firma, GLDLLVar.Benutzer, Me.Name, "GLSL_UST", dtGLSL_UST, transPGM)

                        daGLSL_UST.Update(dtGLSL_UST)
                        transPGM.Commit()
                        blnCommitted = True

                        For Index As Integer = 0 To dtHISL_UST.Rows.Count - 1
                            ' Deleted rows are skipped because reading their fields throws; only
                            ' the first live row with the same SL_UST is removed.
                            If dtHISL_UST.Rows(Index).RowState <> System.Data.DataRowState.Deleted AndAlso iBSInt(dtHISL_UST.Rows(Index)("SL_UST")) = iBSInt(uneSL_UST.Value) Then
                                dtHISL_UST.Rows(Index).Delete()
                                Exit For
                            End If
                        Next Index

                    Catch ex As Exception
                        ' After a commit there is nothing to roll back, so a later failure in the
                        ' dtHISL_UST loop only shows the message. Before a commit, RejectChanges
                        ' restores the row in dtGLSL_UST.
                        If Not blnCommitted Then
                            transPGM.Rollback()
                            dtGLSL_UST.RejectChanges()
                        End If
                        MessageBox.Show("Satz kann nicht gelöscht werden [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                    End Try
                End If
                ' This runs even when the user answers No, so the level and grid selection are
                ' refreshed either way.
                Me.iBSEbene = 1

                Ebene()

                ' Reselection example: with five rows, deleting index 4 leaves four, so index 3 is
                ' activated; deleting index 2 activates the new index 2, the row that followed. If
                ' no rows are left, LeseGLSL_UST(0) is called.
                If lngIndex > 0 And ugAnzeige.Rows.Count = lngIndex Then
                    ugAnzeige.Rows(lngIndex - 1).Activated = True
                    myWert = iBSInt(ugAnzeige.ActiveRow.Cells.Item("SL_UST").Value)
                ElseIf lngIndex > 0 Then
                    ugAnzeige.Rows(lngIndex).Activated = True
                    myWert = iBSInt(ugAnzeige.ActiveRow.Cells.Item("SL_UST").Value)
                ElseIf lngIndex = 0 And ugAnzeige.Rows.Count > 0 Then
                    ugAnzeige.Rows(lngIndex).Activated = True
                    myWert = iBSInt(ugAnzeige.ActiveRow.Cells.Item("SL_UST").Value)
                Else
                    LeseGLSL_UST(0)
                End If
                uneSL_UST.Select()

            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FMld As New Fehlermeldung(st, ex)
        End Try
    End Sub

#Region "Griddarstellung"

    Private Sub ugAnzeige_AfterRowActivate(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles ugAnzeige.AfterRowActivate

        ' At levels above 1, such as editing or the 99 set during load, a row change does not
        ' overwrite the edit fields.
        If Me.iBSEbene > 1 Then
            Exit Sub
        End If

        ' The filter row has no SL_UST of its own, so activating it loads nothing.
        If ugAnzeige.ActiveRow.IsFilterRow Then
            Exit Sub
        End If

        Try
            LeseGLSL_UST(iBSInt(ugAnzeige.ActiveRow.Cells.Item("SL_UST").Value))

            Me.iBSEbene = 1
            Ebene()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FMld As New Fehlermeldung(st, ex)
        End Try
    End Sub

    Private Sub ugAnzeige_BeforeColumnChooserDisplayed(ByVal sender As Object, _
                                                       ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) _
                                                        Handles ugAnzeige.BeforeColumnChooserDisplayed
        Try
            ' Loesche_alle_Filter receives the grid and the column chooser is cancelled, so it
            ' never opens. If the constructor throws, the exception is swallowed, Cancel stays
            ' unset and the chooser appears.
            Dim fa As New Loesche_alle_Filter(ugAnzeige)
            e.Cancel = True
        Catch ex As Exception
            'Fehler abfangen
        End Try
    End Sub

#End Region

End Class
