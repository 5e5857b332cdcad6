' Evaluates a short arithmetic expression typed into the first six rows of the FOEIN grid. Columns
' WE1 to WE5 hold operands, and RZ1 to RZ5 hold the operator that follows each operand.
' L_RECHNEN_00 reads all 60 cells in reading order and writes "=" into the operator slot before
' the first empty operand. It then checks that no filled operand lacks an operator in front of it
' and joins the cells into one string. That string is uppercased, passed repeatedly through
' L_ME_AW, has PI, SIN and TAN lowercased again, and is evaluated by a new rechnen instance with
' GRADEINGABEN. The rounded result, optionally scaled by FAKTOR, is shown through ASK, and
' DollarStatus is left at -1 on the error paths.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Aloaha_ZUGFeRD
Imports CYLARIA.ENTW.iBS.Windows.Controls
Imports GL

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Rechenfeld"

    ''' <summary>
    ''' Takes no arguments; all input comes from FOEIN and FAKTOR, and its effects are dialogs, "="
    ''' cells written back into FOEIN, the fields erg and rechner1, and the final value of
    ''' DollarStatus.
    ''' </summary>
    Private Sub L_RECHNEN_00()

        ' Operand slots: the digit after WE is the grid column and the digit after the underscore
        ' is the row, counted from 1, so WE3_2 is column WE3 of FOEIN.Rows(1).
        Dim WE1_1 As String
        Dim WE1_2 As String
        Dim WE1_3 As String
        Dim WE1_4 As String
        Dim WE1_5 As String
        Dim WE1_6 As String

        Dim WE2_1 As String
        Dim WE2_2 As String
        Dim WE2_3 As String
        Dim WE2_4 As String
        Dim WE2_5 As String
        Dim WE2_6 As String

        Dim WE3_1 As String
        Dim WE3_2 As String
        Dim WE3_3 As String
        Dim WE3_4 As String
        Dim WE3_5 As String
        Dim WE3_6 As String

        Dim WE4_1 As String
        Dim WE4_2 As String
        Dim WE4_3 As String
        Dim WE4_4 As String
        Dim WE4_5 As String
        Dim WE4_6 As String

        Dim WE5_1 As String
        Dim WE5_2 As String
        Dim WE5_3 As String
        Dim WE5_4 As String
        Dim WE5_5 As String
        Dim WE5_6 As String

        ' Operator slots use the same scheme, so RZ1_1 is the operator between WE1_1 and WE2_1,
        ' and RZ5_n sits between WE5_n and WE1 of the next row.
        Dim RZ1_1 As String
        Dim RZ1_2 As String
        Dim RZ1_3 As String
        Dim RZ1_4 As String
        Dim RZ1_5 As String
        Dim RZ1_6 As String

        Dim RZ2_1 As String
        Dim RZ2_2 As String
        Dim RZ2_3 As String
        Dim RZ2_4 As String
        Dim RZ2_5 As String
        Dim RZ2_6 As String

        Dim RZ3_1 As String
        Dim RZ3_2 As String
        Dim RZ3_3 As String
        Dim RZ3_4 As String
        Dim RZ3_5 As String
        Dim RZ3_6 As String

        Dim RZ4_1 As String
        Dim RZ4_2 As String
        Dim RZ4_3 As String
        Dim RZ4_4 As String
        Dim RZ4_5 As String
        Dim RZ4_6 As String

        Dim RZ5_1 As String
        Dim RZ5_2 As String
        Dim RZ5_3 As String
        Dim RZ5_4 As String
        Dim RZ5_5 As String
        Dim RZ5_6 As String

        ' Holds the joined expression, and later the text that the evaluation error dialog quotes.
        Dim Formel As String

        ' Each cell is read in its own Try, so a grid with fewer than six rows, or a value CStr
        ' cannot convert, empties only that one slot instead of aborting the whole read.
        Try : WE1_1 = CStr(FOEIN.Rows(0).Cells("WE1").Value) : Catch : WE1_1 = "" : End Try
        Try : WE2_1 = CStr(FOEIN.Rows(0).Cells("WE2").Value) : Catch : WE2_1 = "" : End Try
        Try : WE3_1 = CStr(FOEIN.Rows(0).Cells("WE3").Value) : Catch : WE3_1 = "" : End Try
        Try : WE4_1 = CStr(FOEIN.Rows(0).Cells("WE4").Value) : Catch : WE4_1 = "" : End Try
        Try : WE5_1 = CStr(FOEIN.Rows(0).Cells("WE5").Value) : Catch : WE5_1 = "" : End Try

        Try : WE1_2 = CStr(FOEIN.Rows(1).Cells("WE1").Value) : Catch : WE1_2 = "" : End Try
        Try : WE2_2 = CStr(FOEIN.Rows(1).Cells("WE2").Value) : Catch : WE2_2 = "" : End Try
        Try : WE3_2 = CStr(FOEIN.Rows(1).Cells("WE3").Value) : Catch : WE3_2 = "" : End Try
        Try : WE4_2 = CStr(FOEIN.Rows(1).Cells("WE4").Value) : Catch : WE4_2 = "" : End Try
        Try : WE5_2 = CStr(FOEIN.Rows(1).Cells("WE5").Value) : Catch : WE5_2 = "" : End Try

        Try : WE1_3 = CStr(FOEIN.Rows(2).Cells("WE1").Value) : Catch : WE1_3 = "" : End Try
        Try : WE2_3 = CStr(FOEIN.Rows(2).Cells("WE2").Value) : Catch : WE2_3 = "" : End Try
        Try : WE3_3 = CStr(FOEIN.Rows(2).Cells("WE3").Value) : Catch : WE3_3 = "" : End Try
        Try : WE4_3 = CStr(FOEIN.Rows(2).Cells("WE4").Value) : Catch : WE4_3 = "" : End Try
        Try : WE5_3 = CStr(FOEIN.Rows(2).Cells("WE5").Value) : Catch : WE5_3 = "" : End Try

        Try : WE1_4 = CStr(FOEIN.Rows(3).Cells("WE1").Value) : Catch : WE1_4 = "" : End Try
        Try : WE2_4 = CStr(FOEIN.Rows(3).Cells("WE2").Value) : Catch : WE2_4 = "" : End Try
        Try : WE3_4 = CStr(FOEIN.Rows(3).Cells("WE3").Value) : Catch : WE3_4 = "" : End Try
        Try : WE4_4 = CStr(FOEIN.Rows(3).Cells("WE4").Value) : Catch : WE4_4 = "" : End Try
        Try : WE5_4 = CStr(FOEIN.Rows(3).Cells("WE5").Value) : Catch : WE5_4 = "" : End Try

        Try : WE1_5 = CStr(FOEIN.Rows(4).Cells("WE1").Value) : Catch : WE1_5 = "" : End Try
        Try : WE2_5 = CStr(FOEIN.Rows(4).Cells("WE2").Value) : Catch : WE2_5 = "" : End Try
        Try : WE3_5 = CStr(FOEIN.Rows(4).Cells("WE3").Value) : Catch : WE3_5 = "" : End Try
        Try : WE4_5 = CStr(FOEIN.Rows(4).Cells("WE4").Value) : Catch : WE4_5 = "" : End Try
        Try : WE5_5 = CStr(FOEIN.Rows(4).Cells("WE5").Value) : Catch : WE5_5 = "" : End Try

        Try : WE1_6 = CStr(FOEIN.Rows(5).Cells("WE1").Value) : Catch : WE1_6 = "" : End Try
        Try : WE2_6 = CStr(FOEIN.Rows(5).Cells("WE2").Value) : Catch : WE2_6 = "" : End Try
        Try : WE3_6 = CStr(FOEIN.Rows(5).Cells("WE3").Value) : Catch : WE3_6 = "" : End Try
        Try : WE4_6 = CStr(FOEIN.Rows(5).Cells("WE4").Value) : Catch : WE4_6 = "" : End Try
        Try : WE5_6 = CStr(FOEIN.Rows(5).Cells("WE5").Value) : Catch : WE5_6 = "" : End Try

        ' An operator slot left as "" counts as "no operator entered" for the completeness check
        ' further down.
        Try : RZ1_1 = CStr(FOEIN.Rows(0).Cells("RZ1").Value) : Catch : RZ1_1 = "" : End Try
        Try : RZ2_1 = CStr(FOEIN.Rows(0).Cells("RZ2").Value) : Catch : RZ2_1 = "" : End Try
        Try : RZ3_1 = CStr(FOEIN.Rows(0).Cells("RZ3").Value) : Catch : RZ3_1 = "" : End Try
        Try : RZ4_1 = CStr(FOEIN.Rows(0).Cells("RZ4").Value) : Catch : RZ4_1 = "" : End Try
        Try : RZ5_1 = CStr(FOEIN.Rows(0).Cells("RZ5").Value) : Catch : RZ5_1 = "" : End Try

        Try : RZ1_2 = CStr(FOEIN.Rows(1).Cells("RZ1").Value) : Catch : RZ1_2 = "" : End Try
        Try : RZ2_2 = CStr(FOEIN.Rows(1).Cells("RZ2").Value) : Catch : RZ2_2 = "" : End Try
        Try : RZ3_2 = CStr(FOEIN.Rows(1).Cells("RZ3").Value) : Catch : RZ3_2 = "" : End Try
        Try : RZ4_2 = CStr(FOEIN.Rows(1).Cells("RZ4").Value) : Catch : RZ4_2 = "" : End Try
        Try : RZ5_2 = CStr(FOEIN.Rows(1).Cells("RZ5").Value) : Catch : RZ5_2 = "" : End Try

        Try : RZ1_3 = CStr(FOEIN.Rows(2).Cells("RZ1").Value) : Catch : RZ1_3 = "" : End Try
        Try : RZ2_3 = CStr(FOEIN.Rows(2).Cells("RZ2").Value) : Catch : RZ2_3 = "" : End Try
        Try : RZ3_3 = CStr(FOEIN.Rows(2).Cells("RZ3").Value) : Catch : RZ3_3 = "" : End Try
        Try : RZ4_3 = CStr(FOEIN.Rows(2).Cells("RZ4").Value) : Catch : RZ4_3 = "" : End Try
        Try : RZ5_3 = CStr(FOEIN.Rows(2).Cells("RZ5").Value) : Catch : RZ5_3 = "" : End Try

        Try : RZ1_4 = CStr(FOEIN.Rows(3).Cells("RZ1").Value) : Catch : RZ1_4 = "" : End Try
        Try : RZ2_4 = CStr(FOEIN.Rows(3).Cells("RZ2").Value) : Catch : RZ2_4 = "" : End Try
        Try : RZ3_4 = CStr(FOEIN.Rows(3).Cells("RZ3").Value) : Catch : RZ3_4 = "" : End Try
        Try : RZ4_4 = CStr(FOEIN.Rows(3).Cells("RZ4").Value) : Catch : RZ4_4 = "" : End Try
        Try : RZ5_4 = CStr(FOEIN.Rows(3).Cells("RZ5").Value) : Catch : RZ5_4 = "" : End Try

        Try : RZ1_5 = CStr(FOEIN.Rows(4).Cells("RZ1").Value) : Catch : RZ1_5 = "" : End Try
        Try : RZ2_5 = CStr(FOEIN.Rows(4).Cells("RZ2").Value) : Catch : RZ2_5 = "" : End Try
        Try : RZ3_5 = CStr(FOEIN.Rows(4).Cells("RZ3").Value) : Catch : RZ3_5 = "" : End Try
        Try : RZ4_5 = CStr(FOEIN.Rows(4).Cells("RZ4").Value) : Catch : RZ4_5 = "" : End Try
        Try : RZ5_5 = CStr(FOEIN.Rows(4).Cells("RZ5").Value) : Catch : RZ5_5 = "" : End Try

        Try : RZ1_6 = CStr(FOEIN.Rows(5).Cells("RZ1").Value) : Catch : RZ1_6 = "" : End Try
        Try : RZ2_6 = CStr(FOEIN.Rows(5).Cells("RZ2").Value) : Catch : RZ2_6 = "" : End Try
        Try : RZ3_6 = CStr(FOEIN.Rows(5).Cells("RZ3").Value) : Catch : RZ3_6 = "" : End Try
        Try : RZ4_6 = CStr(FOEIN.Rows(5).Cells("RZ4").Value) : Catch : RZ4_6 = "" : End Try
        Try : RZ5_6 = CStr(FOEIN.Rows(5).Cells("RZ5").Value) : Catch : RZ5_6 = "" : End Try

        '**** Rechenzeichen ergänzen

        If WE2_1 = "" Then
            ' The chain walks the operand slots in reading order, starting at WE2 of row 0, and
            ' stops at the first empty one. The operator just before that slot becomes "=", in the
            ' local copy and in the grid. Any operator already there is overwritten: with 3 + 4 *
            ' and WE3 empty, RZ2 changes from "*" to "=". WE1_1 itself is never tested.
            RZ1_1 = "="
            FOEIN.Rows(0).Cells("RZ1").Value = "="
        ElseIf WE3_1 = "" Then
            RZ2_1 = "="
            FOEIN.Rows(0).Cells("RZ2").Value = "="
        ElseIf WE4_1 = "" Then
            RZ3_1 = "="
            FOEIN.Rows(0).Cells("RZ3").Value = "="
        ElseIf WE5_1 = "" Then
            RZ4_1 = "="
            FOEIN.Rows(0).Cells("RZ4").Value = "="
        ElseIf WE1_2 = "" Then
            ' At a row boundary the next candidate operand is WE1 of the following row, so RZ5 of
            ' row 0 is the slot that receives "=" when WE1 of row 1 is the first empty operand.
            RZ5_1 = "="
            FOEIN.Rows(0).Cells("RZ5").Value = "="

        ElseIf WE2_2 = "" Then
            RZ1_2 = "="
            FOEIN.Rows(1).Cells("RZ1").Value = "="
        ElseIf WE3_2 = "" Then
            RZ2_2 = "="
            FOEIN.Rows(1).Cells("RZ2").Value = "="
        ElseIf WE4_2 = "" Then
            RZ3_2 = "="
            FOEIN.Rows(1).Cells("RZ3").Value = "="
        ElseIf WE5_2 = "" Then
            RZ4_2 = "="
            FOEIN.Rows(1).Cells("RZ4").Value = "="
        ElseIf WE1_3 = "" Then
            RZ5_2 = "="
            FOEIN.Rows(1).Cells("RZ5").Value = "="

        ElseIf WE2_3 = "" Then
            RZ1_3 = "="
            FOEIN.Rows(2).Cells("RZ1").Value = "="
        ElseIf WE3_3 = "" Then
            RZ2_3 = "="
            FOEIN.Rows(2).Cells("RZ2").Value = "="
        ElseIf WE4_3 = "" Then
            RZ3_3 = "="
            FOEIN.Rows(2).Cells("RZ3").Value = "="
        ElseIf WE5_3 = "" Then
            RZ4_3 = "="
            FOEIN.Rows(2).Cells("RZ4").Value = "="
        ElseIf WE1_4 = "" Then
            RZ5_3 = "="
            FOEIN.Rows(2).Cells("RZ5").Value = "="

        ElseIf WE2_4 = "" Then
            RZ1_4 = "="
            FOEIN.Rows(3).Cells("RZ1").Value = "="
        ElseIf WE3_4 = "" Then
            RZ2_4 = "="
            FOEIN.Rows(3).Cells("RZ2").Value = "="
        ElseIf WE4_4 = "" Then
            RZ3_4 = "="
            FOEIN.Rows(3).Cells("RZ3").Value = "="
        ElseIf WE5_4 = "" Then
            RZ4_4 = "="
            FOEIN.Rows(3).Cells("RZ4").Value = "="
        ElseIf WE1_5 = "" Then
            RZ5_4 = "="
            FOEIN.Rows(3).Cells("RZ5").Value = "="

        ElseIf WE2_5 = "" Then
            RZ1_5 = "="
            FOEIN.Rows(4).Cells("RZ1").Value = "="
        ElseIf WE3_5 = "" Then
            RZ2_5 = "="
            FOEIN.Rows(4).Cells("RZ2").Value = "="
        ElseIf WE4_5 = "" Then
            RZ3_5 = "="
            FOEIN.Rows(4).Cells("RZ3").Value = "="
        ElseIf WE5_5 = "" Then
            RZ4_5 = "="
            FOEIN.Rows(4).Cells("RZ4").Value = "="
        ElseIf WE1_6 = "" Then
            RZ5_5 = "="
            FOEIN.Rows(4).Cells("RZ5").Value = "="

        ElseIf WE2_6 = "" Then
            RZ1_6 = "="
            FOEIN.Rows(5).Cells("RZ1").Value = "="
        ElseIf WE3_6 = "" Then
            RZ2_6 = "="
            FOEIN.Rows(5).Cells("RZ2").Value = "="
        ElseIf WE4_6 = "" Then
            RZ3_6 = "="
            FOEIN.Rows(5).Cells("RZ3").Value = "="
        ElseIf WE5_6 = "" Then
            RZ4_6 = "="
            FOEIN.Rows(5).Cells("RZ4").Value = "="
        Else
            ' Reached only when all 29 operand slots after WE1_1 are filled; the expression then
            ' ends after WE5 of the last row.
            RZ5_6 = "="
            FOEIN.Rows(5).Cells("RZ5").Value = "="

        End If


        '****  Prüfen auf sauberes Rechenstatement
        Dim OK As Boolean = True
        ' A filled operand whose preceding operator is empty fails the check. Operands after a gap
        ' are also tested, because the fill step above set only one "=". RZ5_6 is not tested,
        ' since no operand follows it.
        If (WE2_1 <> "" And RZ1_1 = "") Then OK = False
        If (WE3_1 <> "" And RZ2_1 = "") Then OK = False
        If (WE4_1 <> "" And RZ3_1 = "") Then OK = False
        If (WE5_1 <> "" And RZ4_1 = "") Then OK = False
        If (WE1_2 <> "" And RZ5_1 = "") Then OK = False

        If (WE2_2 <> "" And RZ1_2 = "") Then OK = False
        If (WE3_2 <> "" And RZ2_2 = "") Then OK = False
        If (WE4_2 <> "" And RZ3_2 = "") Then OK = False
        If (WE5_2 <> "" And RZ4_2 = "") Then OK = False
        If (WE1_3 <> "" And RZ5_2 = "") Then OK = False

        If (WE2_3 <> "" And RZ1_3 = "") Then OK = False
        If (WE3_3 <> "" And RZ2_3 = "") Then OK = False
        If (WE4_3 <> "" And RZ3_3 = "") Then OK = False
        If (WE5_3 <> "" And RZ4_3 = "") Then OK = False
        If (WE1_4 <> "" And RZ5_3 = "") Then OK = False

        If (WE2_4 <> "" And RZ1_4 = "") Then OK = False
        If (WE3_4 <> "" And RZ2_4 = "") Then OK = False
        If (WE4_4 <> "" And RZ3_4 = "") Then OK = False
        If (WE5_4 <> "" And RZ4_4 = "") Then OK = False
        If (WE1_5 <> "" And RZ5_4 = "") Then OK = False

        If (WE2_5 <> "" And RZ1_5 = "") Then OK = False
        If (WE3_5 <> "" And RZ2_5 = "") Then OK = False
        If (WE4_5 <> "" And RZ3_5 = "") Then OK = False
        If (WE5_5 <> "" And RZ4_5 = "") Then OK = False
        If (WE1_6 <> "" And RZ5_5 = "") Then OK = False

        If (WE2_6 <> "" And RZ1_6 = "") Then OK = False
        If (WE3_6 <> "" And RZ2_6 = "") Then OK = False
        If (WE4_6 <> "" And RZ3_6 = "") Then OK = False
        If (WE5_6 <> "" And RZ4_6 = "") Then OK = False

        ' A missing operator stops the method before anything is concatenated or evaluated.
        If OK = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben ein Rechenzeichen vergessen. Bitte überprüfen!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W")
            ' DollarStatus is 0 while the dialog runs and is then set to -1, which is the state
            ' this error path leaves behind.
            DollarStatus = 0 : ASK() : DollarStatus = -1 : Exit Sub

        Else
            ' Joins operand, operator, operand and so on, row by row, in the same order the fill
            ' step walked. Empty slots add nothing, so 3, +, 4 and the added "=" give "3+4=".
            Formel = WE1_1 & RZ1_1 & WE2_1 & RZ2_1 & WE3_1 & RZ3_1 & WE4_1 & RZ4_1 & WE5_1 & RZ5_1 & WE1_2 & RZ1_2 & WE2_2 & RZ2_2 & WE3_2 & RZ3_2 & WE4_2 & RZ4_2 & WE5_2 & RZ5_2 & WE1_3 & RZ1_3 & WE2_3 & RZ2_3 & WE3_3 & RZ3_3 & WE4_3 & RZ4_3 & WE5_3 & RZ5_3 & WE1_4 & RZ1_4 & WE2_4 & RZ2_4 & WE3_4 & RZ3_4 & WE4_4 & RZ4_4 & WE5_4 & RZ5_4 & WE1_5 & RZ1_5 & WE2_5 & RZ2_5 & WE3_5 & RZ3_5 & WE4_5 & RZ4_5 & WE5_5 & RZ5_5 & WE1_6 & RZ1_6 & WE2_6 & RZ2_6 & WE3_6 & RZ3_6 & WE4_6 & RZ4_6 & WE5_6 & RZ5_6


            ' Every "=" is stripped, including the one just added, so "3+4=" becomes "3+4".
            Formel = Formel.Replace("=", "")


            Dim teile(2) As String
            ' Split replaces the three-element array declared above with its own result. After the
            ' Replace no "=" remains, so that result has exactly one element.
            teile = Formel.Split("=")

            DollarStatus = 0 ' keine Dollarstrings auflösen
            ' The loop body uppercases the whole string, so an expression such as "2*12a3" becomes
            ' "2*12A3". That is the shape the L_ME_AW loop below looks for.
            Do While teile(0) Like "*#[a-z]#*" Or teile(0) Like "*##[a-z]#*" Or teile(0) Like "*###[a-z]#*" Or teile(0) Like "*####[a-z]#*"
                teile(0) = teile(0).ToUpper
            Loop


            'ACHTUNG: nur die ERSTE Formel konvertieren --... !!!


            KeineTrigger = True
            Try
                ' With a single split element, teile(1) is out of range, and the Catch builds
                ' Formel as teile(0) followed by "=". KeineTrigger is true only while this
                ' assignment runs.
                Formel = teile(0) & "=" & teile(1)
            Catch
                Formel = teile(0) & "="
            End Try
            KeineTrigger = False

            ' The loop ends only when no digit–uppercase letter–digit sequence remains in teile(0)
            ' after an L_ME_AW call, or when DollarStatus is negative after it. In the second case
            ' the method stops without evaluating.
            Do While teile(0) Like "*#[A-Z]#*" Or teile(0) Like "*##[A-Z]#*" Or teile(0) Like "*###[A-Z]#*" Or teile(0) Like "*####[A-Z]#*"
                L_ME_AW(teile(0))
                If DollarStatus < 0 Then Exit Sub
            Loop

            ' These names are turned back to lowercase because the uppercase pass above would have
            ' changed them too.
            teile(0) = teile(0).Replace("PI", "pi")
            teile(0) = teile(0).Replace("SIN", "sin")
            teile(0) = teile(0).Replace("TAN", "tan")

            '****** Berechnungen initialisieren
            erg = 0
            ' A fresh rechnen instance is created for each run, and erg is reset first, so nothing
            ' from a previous calculation carries over.
            rechner1 = New rechnen

            '****** Berechnung ausführen
            Try : erg = Math.Round(rechner1.Eval(teile(0), GRADEINGABEN), KABME310_NAK, MidpointRounding.AwayFromZero) : Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler bei der Auswertung von '" & Formel & "'." & vbNewLine & "Bitte überprüfen!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W")
                DollarStatus = 0 : ASK() : DollarStatus = -1 : Exit Sub
            End Try

            ' A FAKTOR that iBSDec turns into 0 leaves erg unchanged. Otherwise the product is
            ' rounded again with the same rule: erg 2.5 and FAKTOR 1.2 give 3.000 at three
            ' decimals.
            If iBSDec(FAKTOR.Value) <> 0 Then erg = Math.Round(erg * iBSDec(FAKTOR.Value), KABME310_NAK, MidpointRounding.AwayFromZero)

            ASKText = ""
            ' The display format always shows three decimals, whatever KABME310_NAK is. Group and
            ' decimal separators follow the current culture, so 1234.5 is shown as 1,234.500 under
            ' en-US.
            PutItemID(ASKText, "T0", "Ergebnis der Formel '00': " & erg.ToString("###,###,##0.000")) : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "I")
            ' On the success path DollarStatus stays 0 after the dialog, unlike the error paths
            ' above.
            DollarStatus = 0 : ASK()
            ' When f5f8 holds "F8" after the dialog, the grid actions below are skipped and only
            ' the dialog has been shown.
            If f5f8 = "F8" Then Exit Sub

            ' The grid is driven by numeric action codes. The WE2 cell of whichever row is active
            ' after the first action is activated before the second action runs.
            FOEIN.PerformAction(31, False, False)
            FOEIN.ActiveRow.Cells("WE2").Activated = True
            FOEIN.PerformAction(24, False, False)

        End If

    End Sub

#End Region
End Class
