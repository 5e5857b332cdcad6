' Moves values between database rows and the form's editors and combos, loads the catalogue list
' of type "M" for company KT_FIRMA, and reads the number-mask settings stored in KAVOR. L_HOLE_KT
' fills dtKASKAT and feeds both the DD_KAT dropdown and the toolbar combo tscb_KAT. If no
' catalogue exists, it closes the form. Choosing a catalogue in tscb_KAT sets DD_KAT, reloads
' through L_HOLE_MA and puts the first MNR into H_NUMMER. The shared flag StartMerker makes the
' change handlers return early while a reload is running. L_HOLE_SM reads or creates the default
' KAVOR row and turns its MA_ST levels into a sample pattern on LB_Nummer.
Option Explicit On
Option Infer On
Imports GL
Imports GL.iBSTranslate
Imports CYLARIA.ENTW.iBS

Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'DB - Verbindungs - Variablen

#Region "UNE, UCBO, DB - Allgemein"


    ''' <summary>
    ''' DBNull.ToString returns an empty string, so a DBNull field takes the Else branch, as an
    ''' empty field or a zero does. In all three cases the editor shows 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub 'DB2UNEDouble


    ''' <summary>
    ''' Unlike the Double variant, an empty, DBNull or zero field sets the editor to Nothing, so it
    ''' stays blank instead of showing 0.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub 'DB2UNEInteger


    ''' <summary>
    ''' Works like DB2UNEInteger but converts with CLng. Empty, DBNull or zero leaves the editor as
    ''' Nothing.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub 'DB2UNELong


    ''' <summary>
    ''' Any selected combo value is written as Integer. With no selection, ue_DBNull decides whether
    ''' the field gets DBNull or the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, _
                               ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CType(ue_UCBO.Value, Integer)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub 'UCBO2DB


    ''' <summary>
    ''' Nothing, an empty text and 0 all count as "no value", so a typed zero is never stored as
    ''' such. Example: editor 0, ue_DBNull False, ue_Wert 5 stores 5. With ue_DBNull True it stores
    ''' DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, _
                             ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub 'UNE2DBDouble


    ''' <summary>
    ''' Same rules as UNE2DBDouble. The zero test uses CDbl, and the value written is converted with
    ''' CInt.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, _
                             ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub 'UNE2DBInteger


    ''' <summary>
    ''' Same rules as UNE2DBDouble, with both the zero test and the stored value using CLng.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, _
                             ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub 'UNE2DBLong

#End Region

#Region "Form - Ereignisse"

    ''' <summary>
    ''' Translation runs after L_START, so it applies to the captions and controls in the state that
    ''' L_START leaves them.
    ''' </summary>
    Private Sub KASMA020_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        L_START()

        'automatische Sprachanpassung
        iBSTranslateControl(Me)

    End Sub 'KASMA020_Load

#End Region

#Region "Holen Kataloge"

    ''' <summary>
    ''' Fills dtKASKAT and builds both catalogue selectors from it. It then preselects the catalogue
    ''' whose number equals uk_ma and puts it into the window title.
    ''' </summary>
    Private Sub L_HOLE_KT()

        iBS_SetStatusText("Einlesen Kataloge aktiv...")

        'daKAUFA -> cnnPGMKAIBS  
        Dim T_CSTCN5 As String = ""
        Dim T_KT As New DataTable
        'Command - Objekt für's Holen der Gruppen
        Dim cmdKASKAT As New OdbcCommand
        cmdKASKAT.Parameters.Clear()

        Try
            'Select 
            cmdKASKAT.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the Parameters.Add calls
            ' must stay in the order FIRMA, TYP.
            cmdKASKAT.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER ASC"

            cmdKASKAT.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
            cmdKASKAT.Parameters.Add("TYP", OdbcType.Char).Value = "M"

            cmdKASKAT.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdKASKAT
            ' A fresh DataTable on each call keeps repeated loads from piling up rows.
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)

            '-----------------------------------------------------------------------------------------------------
            'keine Kataloge in Datentabelle
            If dtKASKAT.Rows.Count = 0 Then
                ' The message dialog is described as keyed items in ASKText and shown by ASK.
                ' After it the form is closed through L_ENDE and the method returns before any
                ' data source is assigned.
                ASKText = ""
                PutItemID(ASKText, "T0", "Es sind (noch) keine Kataloge vorhanden!")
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
                'aktuelles Form schließen 
                L_ENDE()
                Exit Sub
            End If

            '-----------------------------------------------------------------------------------------------------
            'und für Kopfdaten - Kataloge
            'Datenquelle mit 2 Spalten definieren: Katalog-Nr und -Bezeichnung 
            T_KT.Columns.Add("KEY", GetType(String))
            T_KT.Columns.Add("BEZ", GetType(String))
            ' Each catalogue becomes a KEY/BEZ row for DD_KAT and a "NUMMER-BEZ" entry in
            ' tscb_KAT. Later code splits the entry at "-" to get the number back, so NUMMER must
            ' not contain a hyphen. Example: "12-Bar" yields "12".
            For Each aktRow As DataRow In dtKASKAT.Rows
                T_KT.Rows.Add(New Object() {iBSStr(aktRow("NUMMER")).Trim, iBSStr(aktRow("BEZ")).Trim})
                ' TSCB
                tscb_KAT.Items.Add(iBSStr(aktRow("NUMMER")).Trim & "-" & iBSStr(aktRow("BEZ")).Trim)
                If T_CSTCN5 = "" Then T_CSTCN5 = aktRow("NUMMER").Trim
            Next

        Catch ex As Exception

            ' Errors are reported through GL.Fehlermeldung and not rethrown. Execution continues
            ' with the data source assignment below.
            Dim st As New StackTrace(True)
            Dim aMsg As New GL.Fehlermeldung(st, ex, False)

        Finally

            If Not cmdKASKAT Is Nothing Then cmdKASKAT.Dispose()

        End Try


        'Datenquelle zuweisen
        DD_KAT.DataSource = T_KT
        DD_KAT.DisplayMember = "BEZ"
        DD_KAT.ValueMember = "KEY"


        ' The toolbar loop assumes the combo items are in the same order as the rows of dtKASKAT.
        ' It selects the entry whose number part equals uk_ma and adds it to the title.
        Me.DD_KAT.Value = uk_ma
        ' TSCB 
        Dim iloop As Integer
        For iloop = 0 To dtKASKAT.Rows.Count - 1
            Dim x = Me.tscb_KAT.ComboBox.Items(iloop).split("-")
            If iBSStr(x(0)) = uk_ma Then
                Me.tscb_KAT.Text = Me.tscb_KAT.ComboBox.Items(iloop)
                Me.Text = Me_Text & " [Katalog = " & Me.tscb_KAT.Text & "]"    ' TSCB

            End If
        Next
        ' TSCB
        Me.tscb_KAT.ComboBox.Width = 300
        Me.tscb_KAT.ComboBox.BackColor = System.Drawing.Color.Beige


    End Sub 'L_HOLE_KAT

#End Region

    ''' <summary>
    ''' Switches the whole form to the catalogue picked in the toolbar combo. Texts with an empty
    ''' number part are ignored.
    ''' </summary>
    Private Sub tscb_KAT_TextChanged(sender As Object, e As EventArgs) Handles tscb_KAT.TextChanged
        If StartMerker Then Exit Sub
        Dim KAT_Teile = Me.tscb_KAT.Text.Split("-")
        If iBSStr(KAT_Teile(0)).Trim = "" Then Exit Sub
        Me.DD_KAT.Value = iBSStr(KAT_Teile(0)).Trim
        Try
            ' A text without "-" has no KAT_Teile(1). The empty Catch swallows that error and
            ' leaves the title unchanged.
            Me.Text = "[" & CStr(MA_FIRMA) & "] · " & Me_Text & " [" & KAT_Teile(0) & " · " & KAT_Teile(1) & "]"
        Catch ex As Exception
        End Try
        '--------------------------------------------------------------
        Me.SUEIN.Value = ""
        ' Setting StartMerker around L_HOLE_MA makes the guarded handlers in this class return at
        ' once while the reload changes controls.
        StartMerker = True
        L_HOLE_MA()
        If dtKASMAT.Rows.Count = 0 Then
            StartMerker = False
            Me.H_NUMMER.Focus()
            Exit Sub
        Else
            StartMerker = False

            Try
                ' On a successful reload, H_NUMMER takes the trimmed MNR of the first dtMAT row,
                ' or an empty value if reading it fails.
                Me.H_NUMMER.Value = iBSStr(dtMAT.Rows(0).Item("MNR")).Trim
            Catch ex As Exception
                Me.H_NUMMER.Value = ""
            End Try
            ' This title replaces the one built above, using the full combo text.
            Me.Text = Me_Text & " [" & Me.tscb_KAT.Text & "]"
            Me.H_NUMMER.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Clears SUEIN and moves the focus to H_NUMMER whenever the dropdown value changes outside a
    ''' guarded reload.
    ''' </summary>
    Private Sub DD_KAT_ValueChanged(sender As Object, e As EventArgs) Handles DD_KAT.ValueChanged
        If StartMerker Then Exit Sub
        Me.SUEIN.Value = ""
        StartMerker = True
        StartMerker = False
        Me.H_NUMMER.Focus()
    End Sub


    ''' <summary>
    ''' Shows only the BEZ column, without a header row, and gives the dropdown hot-track colours.
    ''' Every other column, including KEY, is hidden.
    ''' </summary>
    Private Sub DD_KAT_InitializeLayout(ByVal sender As System.Object, _
                                        ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
                                        Handles DD_KAT.InitializeLayout

        Try
            Dim iBand As UltraGridBand 'Hilfsobejekt für Bands

            iBand = e.Layout.Bands(0)

            'Festlegen von Farben und Eigenschaften für Spalten sowie die Definition der DropDown - Ansicht            
            Me.DD_KAT.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.DD_KAT.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


            'Ausnahme für Spaltenheader
            iBand.ColHeadersVisible = False
            Dim aktColumn As UltraGridColumn
            For Each aktColumn In iBand.Columns
                aktColumn.Header.Appearance.TextVAlign = VAlign.Middle
                aktColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                aktColumn.CellAppearance.TextVAlign = VAlign.Middle

                Select Case aktColumn.Key.ToLower

                    Case "bez"
                        aktColumn.Header.Caption = "Bezeichnung"
                        aktColumn.Width = 333
                        aktColumn.CellAppearance.TextHAlign = HAlign.Left
                        aktColumn.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        aktColumn.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                        aktColumn.Hidden = True

                End Select
            Next aktColumn

            Dim Idx As Integer = -1
            Idx += 1
            ' Idx ends at 0, so BEZ is placed in the first visible position.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Idx

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim aMsg As New GL.Fehlermeldung(st, ex, False)
        End Try
    End Sub 'DD_KAT_InitializeLayout

    ''' <summary>
    ''' Loads the shared KAVOR settings for PROGRAMM "STAUF" and BENUTZER "ALLE", creating them with
    ''' defaults on first use. It then derives the number-mask hint for LB_Nummer.
    ''' </summary>
    Sub L_HOLE_SM()
        Dim cmdkavor As New OdbcCommand
        'Holen der Standardmaske
        cmdkavor.Parameters.Clear()

        Try
            'Select 
            cmdkavor.Connection = cnnPGMKAIBS
            cmdkavor.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdkavor.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
            cmdkavor.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmdkavor.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdkavor
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives the insert, update and delete commands from the select.
            ' daKAVOR.Update below needs them to save the default row, and the builder needs a key
            ' column in the selected result.
            Dim cb As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim T_DRVOR As String = ""
            ' With no stored row, a DRVOR string of keyed items is built and saved: group flags
            ' "F", all levels and positions "0". The code below then reads these defaults as if
            ' they had been loaded.
            If dtKAVOR.Rows.Count = 0 Then
                '---------------------------------------------
                'Standard - Einstellungen during Programmstart
                Dim dr_neu As DataRow = dtKAVOR.NewRow
                'Feldwerte:Typ
                PutItemID(T_DRVOR, "TL_GRU", "F")
                PutItemID(T_DRVOR, "MA_GRU", "F")
                PutItemID(T_DRVOR, "GE_GRU", "F")
                PutItemID(T_DRVOR, "LO_GRU", "F")

                PutItemID(T_DRVOR, "TL_ST5", "0")
                PutItemID(T_DRVOR, "TL_ST4", "0")
                PutItemID(T_DRVOR, "TL_ST3", "0")
                PutItemID(T_DRVOR, "TL_ST2", "0")
                PutItemID(T_DRVOR, "TL_ST1", "0")

                PutItemID(T_DRVOR, "MA_ST5", "0")
                PutItemID(T_DRVOR, "MA_ST4", "0")
                PutItemID(T_DRVOR, "MA_ST3", "0")
                PutItemID(T_DRVOR, "MA_ST2", "0")
                PutItemID(T_DRVOR, "MA_ST1", "0")

                PutItemID(T_DRVOR, "GE_ST5", "0")
                PutItemID(T_DRVOR, "GE_ST4", "0")
                PutItemID(T_DRVOR, "GE_ST3", "0")
                PutItemID(T_DRVOR, "GE_ST2", "0")
                PutItemID(T_DRVOR, "GE_ST1", "0")

                PutItemID(T_DRVOR, "LO_ST5", "0")
                PutItemID(T_DRVOR, "LO_ST4", "0")
                PutItemID(T_DRVOR, "LO_ST3", "0")
                PutItemID(T_DRVOR, "LO_ST2", "0")
                PutItemID(T_DRVOR, "LO_ST1", "0")

                PutItemID(T_DRVOR, "X_POS", "0")
                PutItemID(T_DRVOR, "Y_POS", "0")

                dr_neu("DRVOR") = T_DRVOR
                dr_neu("PROGRAMM") = "STAUF"
                dr_neu("BENUTZER") = "ALLE"

                dtKAVOR.Rows.Add(dr_neu)
                daKAVOR.Update(dtKAVOR)
            Else
                ' An existing row supplies the stored DRVOR item string.
                T_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            '---------------------------------------------------------------------------------------------------
            'Masken - WERTE
            mast5 = iBSInt(GetItemID(T_DRVOR, "MA_ST5"))
            mast4 = iBSInt(GetItemID(T_DRVOR, "MA_ST4"))
            mast3 = iBSInt(GetItemID(T_DRVOR, "MA_ST3"))
            mast2 = iBSInt(GetItemID(T_DRVOR, "MA_ST2"))
            mast1 = iBSInt(GetItemID(T_DRVOR, "MA_ST1"))

            Dim t1 As String = "..."
            Dim t2 As String = ""
            Dim t3 As String = ""
            Dim t4 As String = ""
            Dim t5 As String = ""
            Dim t6 As String = ""

            ' The highest non-zero level picks the branch and the start digit. Each level then
            ' adds as many copies of its digit as its value, and "..." follows. Example: mast5 and
            ' mast4 = 0, mast3 = 2, mast2 = 1, mast1 = 3 gives "11" & "2" & "333" & "..." =
            ' "112333...". A zero level in between adds nothing.
            If mast5 > 0 Then
                t2 = "111"
                t3 = "222"
                t4 = "333"
                t5 = "444"
                t6 = "555"
                ozmas = t2.Substring(0, mast5) & t3.Substring(0, mast4) & t4.Substring(0, mast3) & t5.Substring(0, mast2) & t6.Substring(0, mast1) & t1

            ElseIf mast4 > 0 Then
                t3 = "111"
                t4 = "222"
                t5 = "333"
                t6 = "444"
                ozmas = t3.Substring(0, mast4) & t4.Substring(0, mast3) & t5.Substring(0, mast2) & t6.Substring(0, mast1) & t1

            ElseIf mast3 > 0 Then
                t4 = "111"
                t5 = "222"
                t6 = "333"
                ozmas = t4.Substring(0, mast3) & t5.Substring(0, mast2) & t6.Substring(0, mast1) & t1

            ElseIf mast2 > 0 Then
                t5 = "111"
                t6 = "222"
                ozmas = t5.Substring(0, mast2) & t6.Substring(0, mast1) & t1

            ElseIf mast1 > 0 Then
                t6 = "111"
                ozmas = t6.Substring(0, mast1) & t1

            Else
                ozmas = t1

            End If

            ' With MA_GRU set to "T", or mast1 = 0, the label shows only "Nummer". Otherwise the
            ' pattern is appended, e.g. "Nummer  [112333...]".
            If iBSStr(GetItemID(T_DRVOR, "MA_GRU")) = "T" Then
                Me.LB_Nummer.Text = "Nummer"
            Else
                If mast1 = 0 Then
                    Me.LB_Nummer.Text = "Nummer"
                Else
                    Me.LB_Nummer.Text = "Nummer " & " [" & ozmas & "]"
                End If
            End If

        Catch ex As Exception

            ' Exception - Behandlung

            Dim st As New StackTrace(True)                  'Für Ausgabe der Prozedurzeile
            Dim aMsg As New GL.Fehlermeldung(st, ex, False) 'True=Endemeldung

            ' Leaving inside Catch still runs Finally, so the command is disposed on the error
            ' path too.
            Exit Sub

        Finally

            If Not cmdkavor Is Nothing Then cmdkavor.Dispose()

        End Try

    End Sub

End Class
