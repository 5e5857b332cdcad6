' Turns the rows of dtKASTL_ALL into a nested DataSet for TLANZ by cutting each trimmed NUMMER
' into fixed-width segments. One method handles two group levels and the other handles three. Each
' creates one table per level plus a 'pos' table and files every record into the deepest level its
' number reaches. It then links the tables with DataRelations on the shared segment columns and
' binds the DataSet to TLANZ. Any exception, whether from a number too short for the widths or
' from relations the rows do not satisfy, ends in an ASK message, after which tltre is cleared and
' L_TL_EIN runs instead.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL.GLModule
Imports GL.UFModule

Imports System.Runtime.InteropServices
Imports CYLARIA.ENTW.WIN.tdaModule
Imports GL.GlobalTypes
Imports GL.StartModule

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Deklarationen
    ' =============

    '-> L_TL_TREE2
    '--------------
    Private Sub L_TL_TREE2(ByVal tlst1, ByVal tlst2)

        ' Builds the two-level tree. tlst2 is the width of the leading segment and tlst1 the width
        ' of the second; whatever follows both is the position segment. The parameters are
        ' untyped, so with Option Strict Off they arrive as Object and the Substring and sum
        ' arithmetic below is late-bound.
        Dim s0 As String = ""
        Dim s1 As String = ""
        Dim s2 As String = ""

        ' Length of the current NUMMER, compared against the segment widths to decide how many
        ' segments it has.
        Dim tlst2lng As Integer = 0

        Try

            Dim dtst_ALL As New DataSet
            '                       ----------------
            ' INIT ------------------------------------------------------------------------------------------------------
            Dim tabs2 As New DataTable
            ' Top-level groups, one row per number exactly tlst2 long. Column S2 holds the leading
            ' segment s0, so column names count down from the outermost level.
            tabs2.TableName = "st2"
            tabs2.Columns.Add("S2", Type.GetType("System.String"))      'Gruppenstufe
            tabs2.Columns.Add("TX", Type.GetType("System.String"))      'Bezeichnung
            tabs2.Columns.Add("OZ", Type.GetType("System.String"))      'Gruppenstufe
            dtst_ALL.Tables.Add(tabs2)
            Dim tabs1 As New DataTable
            ' Second-level groups keyed by leading segment (S2) and second segment (S1). S2 must
            ' match an st2 row once relation S2_S1 is added.
            tabs1.TableName = "st1"
            tabs1.Columns.Add("S2", Type.GetType("System.String"))      'Gruppenstufe1
            tabs1.Columns.Add("S1", Type.GetType("System.String"))      'Gruppenstufe2
            tabs1.Columns.Add("TX", Type.GetType("System.String"))      'Bezeichnung                    '20160920
            tabs1.Columns.Add("OZ", Type.GetType("System.String"))      'Ordnungszahl
            dtst_ALL.Tables.Add(tabs1)
            Dim tabpos As New DataTable
            ' Positions carry all three segments, and the pair S2/S1 must match an st1 row for
            ' relation S1_S0.
            tabpos.TableName = "pos"
            tabpos.Columns.Add("S2", Type.GetType("System.String"))     'Gruppenstufe
            tabpos.Columns.Add("S1", Type.GetType("System.String"))     'Gruppenstufe
            tabpos.Columns.Add("S0", Type.GetType("System.String"))     'Gruppenstufe
            tabpos.Columns.Add("TX", Type.GetType("System.String"))     'Bezeichnung
            tabpos.Columns.Add("OZ", Type.GetType("System.String"))     'Ordnungszahl
            dtst_ALL.Tables.Add(tabpos)

            '-----------------------------------------------------------------------------------------------------------------------
            Dim NewGruStuZ As Integer = 0
            Dim newposnr As String
            Dim txstu As String
            Dim newtxst As String
            Dim txme As String
            Dim txpre As Double

            Dim i_tlz_prz As Integer = 0

            '+---------------------------------------
            '  Einlesen der TL-Datensaetze            
            '+---------------------------------------
            For z = 0 To Me.dtKASTL_ALL.Rows.Count - 1

                'Statische Anzige um Anzahl korr. Datensaetze bzw. Prozentualen Stand anzuzeigen        
                '                                                     -------------------------                                                                                  
                i_tlz_prz = z Mod 100
                ' Every 100th record after the first updates the status text with the current
                ' index and the total in tlzae. Refresh repaints the form so the progress shows
                ' while the loop runs.
                If i_tlz_prz = 0 And z > 0 Then
                    iBS_SetStatusText("Einlesen Stamm-TL ['" & CStr(z) & "' von'" & CStr(tlzae) & "'] aktiv...")
                    Me.Refresh()
                End If

                ' NUMMER is trimmed before slicing, so surrounding blanks do not shift the segment
                ' boundaries.
                newposnr = iBSStr(Me.dtKASTL_ALL.Rows(z).Item("NUMMER")).Trim
                txstu = iBSStr(Me.dtKASTL_ALL.Rows(z).Item("BEZ")).Trim
                txme = iBSStr(Me.dtKASTL_ALL.Rows(z).Item("ME")).Trim
                txpre = CDbl(iBSDec(Me.dtKASTL_ALL.Rows(z).Item("KOS")).ToString("###,###,##0.00"))
                newtxst = newposnr & " " & txstu

                'Parsen der Positionsnummer gem. der Struktur und aufteilung in denen Stufen
                'Stufe X
                '+-------+
                '31112345
                '44222311
                '+++++++++
                '00111312
                '00031222
                '+-------+
                '1000000.110
                '1000111.130
                '+++++++++++
                '1011101.010
                '1011100.000
                '+---------+
                '      \     der Bereich ist nicht definiert / wird ignoriert
                s0 = newposnr.Substring(0, tlst2)
                'TL-P-Nummer Rest ?
                tlst2lng = newposnr.Length
                'Stufe 3
                If tlst2lng > tlst2 Then
                    ' Substring throws when the number ends inside this segment, and so does the
                    ' leading Substring for numbers shorter than tlst2; either sends processing
                    ' into the Catch. Valid numbers are therefore exactly tlst2 long, exactly
                    ' tlst2 + tlst1 long, or longer.
                    s1 = newposnr.Substring(tlst2, CInt(tlst1))     'Stufe2 - vorletzter Bereich (rechts)
                Else
                    s1 = ""                                         'Stufe2
                End If
                'Stufe 2
                If tlst2lng > tlst1 + tlst2 Then
                    ' Everything after the first tlst2 + tlst1 characters, of any length, is the
                    ' position segment. Example with tlst2 = 3 and tlst1 = 2: '12345678' gives s0
                    ' '123', s1 '45', s2 '678'; '12345' stops at s1, and '123' stops at s0.
                    s2 = newposnr.Substring(tlst2 + tlst1, CInt((tlst2lng - tlst1) - tlst2))      'Stufe1 - letzter Bereich (rechts)
                Else
                    s2 = ""                                         'Stufe1
                End If

                'Stufe X
                If s2 <> "" Then
                    ' NewGruStuZ = 1 means the previous record was a top-level group. A position
                    ' directly after it gets a 'Fehlstufe' st1 row with TX 's0.s1' as its parent
                    ' for relation S1_S0. Only that first position gets one, because the flag is
                    ' reset to 0 below.
                    If NewGruStuZ = 1 Then
                        tabs1.Rows.Add(s0, s1, s0 & "." & s1, "Fehlstufe")
                    End If
                    tabpos.Rows.Add(s0, s1, s2, newtxst, newposnr)
                    NewGruStuZ = 0
                    'Stufe 3
                ElseIf s1 <> "" Then
                    ' A number with exactly two segments is a second-level group. It resets the
                    ' flag because an st1 row now precedes any following position.
                    tabs1.Rows.Add(s0, s1, newtxst, newposnr)
                    NewGruStuZ = 0
                    'Stufe 2
                ElseIf s0 <> "" Then
                    ' A number exactly tlst2 long is a top-level group. Setting the flag makes a
                    ' position that follows straight after add a placeholder parent.
                    tabs2.Rows.Add(s0, newtxst, newposnr)
                    NewGruStuZ = 1
                End If
            Next

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Zusammenfassen der Ebenen in DataSet
            Dim pk0 As DataColumn() = {dtst_ALL.Tables("st2").Columns("S2")}
            ' Relations are added only after all rows exist. With default constraint creation,
            ' each Relations.Add puts a unique constraint on the parent columns and a foreign key
            ' on the child columns and checks the loaded rows. Duplicate group keys, or children
            ' with no matching parent, therefore raise here and the Catch takes over.
            Dim fk0 As DataColumn() = {dtst_ALL.Tables("st1").Columns("S2")}
            Dim rel2a As New DataRelation("S2_S1", pk0, fk0)
            dtst_ALL.Relations.Add(rel2a)
            ' A position matches an st1 row only when both s0 and s1 are equal.
            Dim pk1 As DataColumn() = {dtst_ALL.Tables("st1").Columns("S2"), dtst_ALL.Tables("st1").Columns("S1")}
            Dim fk1 As DataColumn() = {dtst_ALL.Tables("pos").Columns("S2"), dtst_ALL.Tables("pos").Columns("S1")}
            Dim rel2b As New DataRelation("S1_S0", pk1, fk1)
            dtst_ALL.Relations.Add(rel2b)
            '                                      +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Me.TLANZ.DataSource = dtst_ALL
            '                       ----------------

        Catch ex As Exception

            ' Reached when a NUMMER does not fit the widths or a relation rejects the data.
            ' ASKText is rebuilt from empty: T0 says the TL number structure is faulty and a list
            ' will be produced, and B0 'OK' is the only button with text.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der TL-Nummer ist fehlerhaft! Es wird eine Liste erzeugt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0                'Standart-Dollar-Icon / Text anzeigen:
            ASK()                           'nicht anzeigen

            ' tltre is set to False before L_TL_EIN builds the flat list. TLANZ is not bound in
            ' this call when the exception came before the binding.
            Me.tltre = False

            L_TL_EIN()

        Finally
        End Try

    End Sub

    '-> L_TL_TREE3
    '--------------
    Private Sub L_TL_TREE3(ByVal tlst1, ByVal tlst2, ByVal tlst3)

        ' Three-level version. tlst3 is the width of the leading segment, tlst2 of the second and
        ' tlst1 of the third, so the widths are passed innermost first; whatever follows them is
        ' the position segment.
        Dim s0 As String = ""
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim s3 As String = ""

        Dim tlst3lng As Integer = 0

        Try

            Dim dtst_ALL As New DataSet
            '                       ----------------
            ' INIT ------------------------------------------------------------------------------------------------------
            Dim tabs3 As New DataTable
            ' Top-level groups with the leading segment in column S3. As in the two-level tree,
            ' column numbers count down from the outside.
            tabs3.TableName = "st3"
            tabs3.Columns.Add("S3", Type.GetType("System.String"))      'Gruppenstufe3
            tabs3.Columns.Add("TX", Type.GetType("System.String"))      'Bezeichnung
            tabs3.Columns.Add("OZ", Type.GetType("System.String"))      'Gruppenstufe
            dtst_ALL.Tables.Add(tabs3)
            Dim tabs2 As New DataTable
            ' Second-level groups keyed S3/S2. They are children of st3 and parents of st1.
            tabs2.TableName = "st2"
            tabs2.Columns.Add("S3", Type.GetType("System.String"))      'Gruppenstufe3
            tabs2.Columns.Add("S2", Type.GetType("System.String"))      'Gruppenstufe2
            tabs2.Columns.Add("TX", Type.GetType("System.String"))      'Bezeichnung
            tabs2.Columns.Add("OZ", Type.GetType("System.String"))      'Ordnungszahl
            dtst_ALL.Tables.Add(tabs2)
            Dim tabs1 As New DataTable
            ' Third-level groups keyed S3/S2/S1, the parents of positions.
            tabs1.TableName = "st1"
            tabs1.Columns.Add("S3", Type.GetType("System.String"))      'Gruppenstufe3
            tabs1.Columns.Add("S2", Type.GetType("System.String"))      'Gruppenstufe2
            tabs1.Columns.Add("S1", Type.GetType("System.String"))      'Gruppenstufe1
            tabs1.Columns.Add("TX", Type.GetType("System.String"))      'Bezeichnung
            tabs1.Columns.Add("OZ", Type.GetType("System.String"))      'Ordnungszahl
            dtst_ALL.Tables.Add(tabs1)
            Dim tabpos As New DataTable
            tabpos.TableName = "pos"
            tabpos.Columns.Add("S3", Type.GetType("System.String"))     'Gruppenstufe
            tabpos.Columns.Add("S2", Type.GetType("System.String"))     'Gruppenstufe
            tabpos.Columns.Add("S1", Type.GetType("System.String"))     'Gruppenstufe
            tabpos.Columns.Add("S0", Type.GetType("System.String"))     'Gruppenstufe
            tabpos.Columns.Add("TX", Type.GetType("System.String"))     'Bezeichnung
            tabpos.Columns.Add("OZ", Type.GetType("System.String"))     'Ordnungszahl
            dtst_ALL.Tables.Add(tabpos)

            '+++++
            Dim NewGruStuZ As Integer = 0
            Dim newposnr As String
            Dim txstu As String
            Dim newtxst As String
            Dim txme As String
            Dim txpre As Double

            Dim i_tlz_prz As Integer = 0

            '+---------------------------------------
            '  Einlesen der TL-Datensaetze            
            '+---------------------------------------
            For z = 0 To Me.dtKASTL_ALL.Rows.Count - 1

                'Statische Anzige um Anzahl korr. Datensaetze bzw. Prozentualen Stand anzuzeigen        
                '                                                     -------------------------                                                                                  
                i_tlz_prz = z Mod 100
                ' Same progress update every 100 records as in L_TL_TREE2.
                If i_tlz_prz = 0 And z > 0 Then
                    iBS_SetStatusText("Einlesen Stamm-TL ['" & CStr(z) & "' von'" & CStr(tlzae) & "'] aktiv...")
                    Me.Refresh()
                End If

                newposnr = iBSStr(Me.dtKASTL_ALL.Rows(z).Item("NUMMER")).Trim
                txstu = iBSStr(Me.dtKASTL_ALL.Rows(z).Item("BEZ")).Trim
                newtxst = newposnr & " " & txstu
                txme = iBSStr(Me.dtKASTL_ALL.Rows(z).Item("ME")).Trim
                txpre = CDbl(iBSDec(Me.dtKASTL_ALL.Rows(z).Item("KOS")).ToString("###,###,##0.00"))

                'Parsen der Positionsnummer gem. der Struktur und aufteilung in denen Stufen
                'Stufe X
                '+---------+
                '311112345
                '111122311
                '+++++++++
                '011110312
                '111100022  
                '+---------+ 
                '11000000.110
                '11100000.130
                '+++++++++++++
                '10111100.010
                '11011110.000
                '+---------+
                '      \     der Bereich ist nicht definiert / wird ignoriert
                s0 = newposnr.Substring(0, tlst3)
                'TL-P-Nummer Rest ?
                tlst3lng = newposnr.Length
                'Stufe 1
                If tlst3lng > tlst3 Then
                    ' A number ending inside any segment makes Substring throw and leads to the
                    ' fallback. Valid lengths are tlst3, tlst3 + tlst2, tlst3 + tlst2 + tlst1, or
                    ' longer.
                    s1 = newposnr.Substring(tlst3, tlst2)                               'Stufe3 - vorletzter Bereich
                Else
                    s1 = ""                                                             'Stufe3
                End If
                'Stufe 2
                If tlst3lng > tlst3 + tlst2 Then
                    s2 = newposnr.Substring(tlst3 + tlst2, CInt(tlst1))                     'Stufe2      
                Else
                    s2 = ""                                                             'Stufe2
                End If
                'Stufe 3
                If tlst3lng > tlst1 + tlst2 + tlst3 Then
                    ' Example with tlst3 = 3, tlst2 = 2 and tlst1 = 2: '1234567890' yields s0
                    ' '123', s1 '45', s2 '67', s3 '890' and becomes a pos row; '1234567' becomes
                    ' an st1 row.
                    s3 = newposnr.Substring(tlst3 + tlst2 + tlst1, CInt(tlst3lng - tlst1 - tlst2 - tlst3))    'Stufe1 - letzter Bereich
                Else
                    s3 = ""                                                             'Stufe1
                End If

                'Stufe X
                If s3 <> "" Then
                    ' NewGruStuZ is 2 after a top-level row and 1 after a second-level row. A
                    ' position right after a top-level row gets placeholders in both st2 and st1;
                    ' one right after a second-level row gets one only in st1. Both placeholders
                    ' use 's0.s1' as TX and 'Fehlstufe' as OZ.
                    If NewGruStuZ = 2 Then 'Ohne STUFE 1 ?
                        tabs2.Rows.Add(s0, s1, s0 & "." & s1, "Fehlstufe")
                    End If
                    If NewGruStuZ = 1 Or NewGruStuZ = 2 Then
                        tabs1.Rows.Add(s0, s1, s2, s0 & "." & s1, "Fehlstufe")
                    End If
                    tabpos.Rows.Add(s0, s1, s2, s3, newtxst, newposnr)
                    NewGruStuZ = 0
                    'Stufe 3
                ElseIf s2 <> "" Then
                    ' No placeholder is added for a third-level group, so one that follows a
                    ' top-level group directly needs a matching st2 row from elsewhere. Otherwise
                    ' relation S2_S1 raises and the fallback runs.
                    tabs1.Rows.Add(s0, s1, s2, newtxst, newposnr)
                    NewGruStuZ = 0
                    'Stufe 2
                ElseIf s1 <> "" Then
                    ' Second-level group; the flag 1 makes a position that follows straight after
                    ' add only the st1 placeholder.
                    tabs2.Rows.Add(s0, s1, newtxst, newposnr)
                    NewGruStuZ = 1
                    'Stufe 1
                ElseIf s0 <> "" Then
                    ' Top-level group; the flag 2 makes a position that follows straight after add
                    ' both placeholders.
                    tabs3.Rows.Add(s0, newtxst, newposnr)
                    NewGruStuZ = 2
                End If
            Next

            '++++++++++++++++++++++++
            ' Zusammenfassen der Ebenen in DataSet
            Dim pk0 As DataColumn() = {dtst_ALL.Tables("st3").Columns("S3")}
            ' Same constraint checking as in the two-level tree, now over three relations, each
            ' keyed on one more leading segment than the one before.
            Dim fk0 As DataColumn() = {dtst_ALL.Tables("st2").Columns("S3")}
            Dim rel3a As New DataRelation("S3_S2", pk0, fk0)
            dtst_ALL.Relations.Add(rel3a)
            Dim pk1 As DataColumn() = {dtst_ALL.Tables("st2").Columns("S3"), dtst_ALL.Tables("st2").Columns("S2")}
            Dim fk1 As DataColumn() = {dtst_ALL.Tables("st1").Columns("S3"), dtst_ALL.Tables("st1").Columns("S2")}
            Dim rel3b As New DataRelation("S2_S1", pk1, fk1)
            dtst_ALL.Relations.Add(rel3b)
            Dim pk2 As DataColumn() = {dtst_ALL.Tables("st1").Columns("S3"), dtst_ALL.Tables("st1").Columns("S2"), dtst_ALL.Tables("st1").Columns("S1")}
            Dim fk2 As DataColumn() = {dtst_ALL.Tables("pos").Columns("S3"), dtst_ALL.Tables("pos").Columns("S2"), dtst_ALL.Tables("pos").Columns("S1")}
            Dim rel3c As New DataRelation("S1_S0", pk2, fk2)
            dtst_ALL.Relations.Add(rel3c)
            '                                        +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Me.TLANZ.DataSource = dtst_ALL
            '                       ----------------

        Catch ex As Exception

            ' Same fallback as in L_TL_TREE2: the message is shown, then tltre is cleared and
            ' L_TL_EIN builds the flat list.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der TL-Nummer ist fehlerhaft! Es wird eine Liste erzeugt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0                 'Standart-Dollar-Icon / Text anzeigen:
            ASK()                        'nicht anzeigen

            Me.tltre = False
            L_TL_EIN()

        Finally
        End Try

    End Sub

End Class
