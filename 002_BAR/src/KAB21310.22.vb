' Handles the hover look of the F8 button, opens an info window whose file path comes from the
' global settings table, and inserts a new address row into the FOEIN grid. The info handler fills
' dtKAVOR through daKAVOR with the GLOBAL/ALLE settings row and stores the derived path in
' PROGRAMM_INFO before ANZINFO is shown. The insert handler copies dtADR into a fresh table and
' places a new row before the active one, with an address one higher than its predecessor's. It
' then makes that copy both dtADR and the grid's data source.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports System.Data.Odbc
Imports GL.GLModule
Imports GL.UFModule
Imports CYLARIA.ENTW.iBS
Imports System.Windows.Forms

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Highlights F8 and gives it focus while the pointer is over it.
    ''' </summary>
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    ''' <summary>
    ''' Restores the resting colour and font that F8_MouseEnter replaced.
    ''' </summary>
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim Sqlcmd As OdbcCommand = New OdbcCommand()
        Sqlcmd.Parameters.Clear()
        Try
            Sqlcmd.Connection = cnnPGMKAIBS
            ' Positional ? parameters are bound in the order they are added, so PROGRAMM must be
            ' added before BENUTZER.
            Sqlcmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Sqlcmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            Sqlcmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            Sqlcmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = Sqlcmd
            ' Clearing first keeps rows from earlier clicks from being merged into this result.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim KAVOR_DRVOR As String = ""
            ' Without a global settings row the user is told the INFO directory is missing, and no
            ' window opens.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                Exit Sub
            Else
                ' DRVOR holds keyed items, and its INFO item is the directory to which this
                ' program's fixed file name is appended, e.g. X:\Info gives X:\Info\310
                ' Mengenermittlung_Formel23.
                KAVOR_DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
                PROGRAMM_INFO = iBSStr(GetItemID(KAVOR_DRVOR, "INFO")).Trim + "\" + "310 Mengenermittlung_Formel23"
            End If
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
            ' A failed lookup reports the error and leaves, so ANZINFO is not shown afterwards.
            Exit Sub
        Finally
            If Not Sqlcmd Is Nothing Then Sqlcmd.Dispose()
        End Try
        Dim newMDIChild As ANZINFO = New ANZINFO()
        ' Owning the window ties it to this form, so it is minimized and closed together with it.
        AddOwnedForm(newMDIChild)

        newMDIChild.ShowInTaskbar = True
        newMDIChild.Text = Me.Text
        Try
            newMDIChild.Show()
            newMDIChild.Activate()
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
        Finally
        End Try
    End Sub

    Private Sub tsb_EIN_Click(sender As Object, e As EventArgs) Handles tsb_EIN.Click
        L_EINFG()
    End Sub

    ''' <summary>
    ''' Inserts an empty row before the active row of FOEIN by copying dtADR row by row into a new
    ''' table. Nothing changes when the active row is the first one or the previous address cannot
    ''' be incremented.
    ''' </summary>
    Private Sub L_EINFG()
        Dim Zeile As String
        If FOEIN.ActiveRow Is Nothing Then Exit Sub
        Zeile = FOEIN.ActiveRow.Cells("ADR").Value
        Dim Ze As Integer = 0
        Dim ZN As Integer = 0
        Dim NrAlt As String
        NrAlt = ""
        Dim NZN As Integer = 0
        Dim dtTMP As DataTable = New DataTable
        dtTMP.Columns.Add("ADR", GetType(System.String))
        dtTMP.Columns.Add("WE1", GetType(System.String))
        dtTMP.Columns.Add("WE2", GetType(System.String))
        dtTMP.Columns.Add("WE3", GetType(System.String))
        dtTMP.Columns.Add("WE4", GetType(System.String))
        dtTMP.Columns.Add("WE5", GetType(System.String))
        dtTMP.Columns.Add("ERG", GetType(System.String))
        'TMP-Tabelle ist bei 310 anders aufgebaut bei Gruppen unterschieden !!!!
        If KABME310_FNR = 0 Then
            dtTMP.Columns.Add("RZ1", GetType(System.String))
            dtTMP.Columns.Add("RZ2", GetType(System.String))
            dtTMP.Columns.Add("RZ3", GetType(System.String))
            dtTMP.Columns.Add("RZ4", GetType(System.String))
            dtTMP.Columns.Add("RZ5", GetType(System.String))
        ElseIf KABME310_FNR = 23 Then
            dtTMP.Columns.Add("FAK", GetType(System.String))
            dtTMP.Columns.Add("RZ5", GetType(System.String))
        End If
        ' Ze counts rows from 1, and NrAlt holds the address of the row copied just before the
        ' current one.
        For Each dRow As DataRow In dtADR.Rows
            Ze = Ze + 1
            If Zeile = dRow("ADR") Then
                ZN = Ze
                If Ze = 1 Then
                    MessageBox.Show("Automatisches Einfügen vor der ersten Zeile nicht möglich!",
                                "Achtung",
                                System.Windows.Forms.MessageBoxButtons.OK,
                                System.Windows.Forms.MessageBoxIcon.Error)
                    ' Leaving inside the loop discards dtTMP, so dtADR and the grid stay as they
                    ' were.
                    Exit Sub
                End If
                Try
                    ' The sixth character of the previous address is the index digit. The new
                    ' address keeps the first five characters and adds one to that digit, e.g.
                    ' ABCDE3 becomes ABCDE4. A 9 would give a two-digit index, so the insert is
                    ' refused.
                    If iBSInt(NrAlt.Substring(5, 1)) = 9 Then
                        MessageBox.Show("Automatisches Einfügen nicht mehr möglich. Index ist schon '9'!",
                                        "Achtung",
                                        System.Windows.Forms.MessageBoxButtons.OK,
                                        System.Windows.Forms.MessageBoxIcon.Error)
                        Exit Sub
                    Else
                        ' This row is added before the copy of the matching row, so it lands
                        ' directly in front of it.
                        Dim drTMP = dtTMP.NewRow
                        drTMP("ADR") = NrAlt.Substring(0, 5) & (iBSInt(NrAlt.Substring(5, 1)) + 1)
                        dtTMP.Rows.Add(drTMP)
                    End If
                Catch ex As Exception
                    ' An address shorter than six characters makes Substring throw, which lands
                    ' here.
                    MessageBox.Show("Automatisches Einfügen nicht mehr möglich. Es ist keine Adresse eingestellt!",
                            "Achtung",
                            System.Windows.Forms.MessageBoxButtons.OK,
                            System.Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If
            Dim drNEW As DataRow
            drNEW = dtTMP.NewRow
            drNEW("ADR") = dRow("ADR")
            drNEW("WE1") = dRow("WE1")
            drNEW("WE2") = dRow("WE2")
            drNEW("WE3") = dRow("WE3")
            drNEW("WE4") = dRow("WE4")
            drNEW("WE5") = dRow("WE5")
            If KABME310_FNR = 0 Then
                drNEW("RZ1") = dRow("RZ1")
                drNEW("RZ2") = dRow("RZ2")
                drNEW("RZ3") = dRow("RZ3")
                drNEW("RZ4") = dRow("RZ4")
                drNEW("RZ5") = dRow("RZ5")
            ElseIf KABME310_FNR = 23 Then
                drNEW("FAK") = dRow("FAK")
                drNEW("RZ5") = dRow("RZ5")
            End If
            dtTMP.Rows.Add(drNEW)
            NrAlt = dRow("ADR")
        Next
        ' Ze - 1 rows were copied before the inserted row, so it sits at zero-based index ZN - 1,
        ' and activating that index selects it.
        dtADR = dtTMP
        Me.FOEIN.DataSource = dtTMP
        Me.FOEIN.Rows(ZN - 1).Activated = True
        ' The new row has only ADR set, so its value cells are given empty strings instead of
        ' being left without a value.
        Me.FOEIN.ActiveRow.Cells("WE1").Value = ""
        Me.FOEIN.ActiveRow.Cells("WE2").Value = ""
        Me.FOEIN.ActiveRow.Cells("WE3").Value = ""
        Me.FOEIN.ActiveRow.Cells("WE4").Value = ""
        Me.FOEIN.ActiveRow.Cells("WE5").Value = ""
    End Sub
End Class
