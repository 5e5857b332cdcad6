' Form startup for variant 025. L_START refuses access when "025" appears in VerboteneVarianten.
' Otherwise it applies the screen and font settings, opens both database connections and loads
' data through L_HOLE_VG. L_SCHRIST is called during startup to set the font on the form's
' top-level controls.
Imports System.Globalization.CultureInfo
Imports System.Math
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Report
Imports System.Drawing
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Convert
Imports System.Drawing.Printing
Imports IBS
Imports GL
Imports GL.GL_Funktionen1
Imports GL.GL_Funktionen2
Partial Public Class KASSM025
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Start"

    Public Sub L_START()
        '-----------------------------------------------
        'LOKALE VARIABLEN
        '-----------------------------------------------

        '-----------------------------------------------
        'PR7FEN
        '-----------------------------------------------

        'PR7FEN BERECHTIGUNG
        If VerboteneVarianten.IndexOf("025") >= 0 Then
            ' ASKText is cleared, then filled only through the PutItemID keys below before ASK is
            ' called.
            ASKText = ""

            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            ' Close returns to this method, so Exit Sub is what stops the rest of startup from
            ' running on a closing form.
            Me.Close()
            Exit Sub
        End If

        '-----------------------------------------------
        '1. VORBEREITUNGEN
        '-----------------------------------------------
        'VORBEREITUNGEN BILDSCHIRM
        START_INI()
        L_SCHRIST()
        PALAB(Me)
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        '------------------------------------------------------------

        Try
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            ' Both connections are opened in one Try, so if the first Open fails, the second is
            ' never attempted.
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' After a failure, startup still goes on to L_HOLE_VG; only DollarStatus records the
            ' error.
            DollarStatus = -999
        End Try


        L_HOLE_VG()
        '--------------------------------------------------
        'FOCUS
        tl_st5.Focus()
    End Sub

#Region "Schriftart"

    Private Sub L_SCHRIST()

        ' Only "Bold" or "Regular" change anything; any other SCHRIST value keeps the fonts from
        ' the designer.
        If SCHRIST = "Bold" Then
            ' Me.Controls holds only the form's direct children, so nested controls are not
            ' assigned a font here.
            For Each CTL1 As Control In Me.Controls
                CTL1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each CTL1 As Control In Me.Controls
                CTL1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If

    End Sub

#End Region



#End Region
End Class
