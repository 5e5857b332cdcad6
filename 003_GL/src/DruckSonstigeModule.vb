' Checks whether an Excel template exists for a company and plant by searching a fixed chain of
' subfolders below a template root. XLS4Druck asks ErmittleDateien about each folder level in turn
' and stops at the first hit. Any exception creates a Fehlermeldung with the stack trace and
' yields False.
Option Explicit On
Option Strict On

Public Module DruckSonstigeModule

    Public Function XLS4Druck(ByVal ue_PfadVorlagen As String, ByVal ue_VorlagenName As String, ByVal ue_Firma As Integer, ByVal ue_Werk As Integer) As Boolean

        Try
            ' den Firmen-Pfad prüfen
            If ErmittleDateien(ue_PfadVorlagen, ue_VorlagenName, "FIRMA", ue_Firma, 0) Then Return True
            ' den Werks-Pfad prüfen
            If ErmittleDateien(ue_PfadVorlagen, ue_VorlagenName, "WERK", ue_Firma, ue_Werk) Then Return True
            ' den FA000-Pfad prüfen
            If ErmittleDateien(ue_PfadVorlagen, ue_VorlagenName, "FA000", 0, 0) Then Return True
            ' den Standard-Pfad prüfen
            If ErmittleDateien(ue_PfadVorlagen, ue_VorlagenName, "STANDARD", 0, 0) Then Return True

            ' None of the four levels holds a matching file.
            Return False

        Catch ex As Exception
            Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

            Return False
        End Try

    End Function

    Private Function ErmittleDateien(ByVal ue_PfadVorlagen As String, ByVal ue_VorlagenName As String, ByVal ue_Art As String, ByVal ue_Firma As Integer, ByVal ue_Werk As Integer) As Boolean
        Dim strPfad As String = ue_PfadVorlagen
        Dim strFundDatei As String = ""

        Try
            ' An unknown ue_Art leaves strPfad at the root, so the root itself is searched.
            Select Case ue_Art
                Case "FA000", "STANDARD"
                    strPfad &= "\" & ue_Art
                Case "FIRMA"
                    strPfad &= "\FA" & ue_Firma.ToString("000")
                Case "WERK"
                    ' For example, with company 5 and plant 12 the result is Root\FA005\WE012.
                    strPfad &= "\FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
            End Select

            If My.Computer.FileSystem.DirectoryExists(strPfad) Then
                ' The loop returns on the first file found, so it only tests existence. The
                ' pattern Name*.XLS* matches both .XLS and .XLSX style files.
                For Each strFundDatei In My.Computer.FileSystem.GetFiles(strPfad, FileIO.SearchOption.SearchTopLevelOnly, ue_VorlagenName & "*.XLS*")
                    Return True
                Next
            End If

            Return False

        Catch ex As Exception
            Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

            Return False
        End Try

    End Function

End Module
