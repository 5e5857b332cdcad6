' Reads and writes the user-data comment stored in a combit List & Label project file, either an
' .LST list or an .LBL label, through the DOM API. Each method creates its own ListLabel, applies
' the licensing info and chooses the project type by file extension. The ListLabel is disposed in
' Finally whatever the outcome. Success is returned as Boolean, with the reason for a failure in
' ue_FehlerText.
Option Explicit On
Option Strict On

Public Class LLKommentar

    Public Function LeseKommentar(ByVal ue_VorlagenPfad As String, ByVal ue_LL_LicensingInfo As String, ByRef ue_Kommentar As String, Optional ByRef ue_FehlerText As String = "") As Boolean
        ' Both outputs are cleared first, so a failed call never leaves earlier values behind.
        ue_Kommentar = ""
        ue_FehlerText = ""

        Dim objListLabel As New combit.Reporting.ListLabel

        Try
            objListLabel.LicensingInfo = ue_LL_LicensingInfo

            ' The extension is compared in upper case, so ".lst" also matches. Other extensions
            ' are rejected before any file is opened.
            If IO.Path.GetExtension(ue_VorlagenPfad).ToUpper = ".LST" Then
                Dim objProject As New combit.Reporting.Dom.ProjectList(objListLabel)
                ' The project is opened read-only, so reading never changes the file.
                objProject.Open(ue_VorlagenPfad, combit.Reporting.Dom.LlDomFileMode.Open, combit.Reporting.Dom.LlDomAccessMode.ReadOnly, True)
                ue_Kommentar = objProject.UserData
                ' Close runs only on success. After an exception, only the ListLabel is disposed.
                objProject.Close()
            ElseIf IO.Path.GetExtension(ue_VorlagenPfad).ToUpper = ".LBL" Then
                Dim Proj As New combit.Reporting.Dom.ProjectLabel(objListLabel)
                Proj.Open(ue_VorlagenPfad, combit.Reporting.Dom.LlDomFileMode.Open, combit.Reporting.Dom.LlDomAccessMode.ReadOnly, True)
                ue_Kommentar = Proj.UserData
                Proj.Close()
            Else
                ue_FehlerText = "Nur .LST- oder .LBL-Dateien erlaubt"
                Return False
            End If

            Return True

        Catch ex As Exception
            ' The exception message is handed back instead of being reported elsewhere.
            ue_FehlerText = ex.Message
            Return False
        Finally
            objListLabel.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Unlike LeseKommentar, ue_FehlerText is not cleared here. It is only assigned when the call
    ''' fails.
    ''' </summary>
    Public Function SchreibeKommentar(ByVal ue_VorlagenPfad As String, ByVal ue_LL_LicensingInfo As String, ByVal ue_Kommentar As String, ByRef ue_FehlerText As String) As Boolean
        Dim objListLabel As New combit.Reporting.ListLabel
        Try
            objListLabel.LicensingInfo = ue_LL_LicensingInfo

            If IO.Path.GetExtension(ue_VorlagenPfad).ToUpper = ".LST" Then
                Dim objProject As New combit.Reporting.Dom.ProjectList(objListLabel)
                objProject.Open(ue_VorlagenPfad, combit.Reporting.Dom.LlDomFileMode.Open, combit.Reporting.Dom.LlDomAccessMode.ReadWrite, True)
                ' The project is saved only when the comment actually differs, so an unchanged
                ' comment leaves the file untouched.
                If objProject.UserData <> ue_Kommentar Then
                    objProject.UserData = ue_Kommentar
                    objProject.Save()
                End If
                objProject.Close()
            ElseIf IO.Path.GetExtension(ue_VorlagenPfad).ToUpper = ".LBL" Then
                Dim Proj As New combit.Reporting.Dom.ProjectLabel(objListLabel)
                Proj.Open(ue_VorlagenPfad, combit.Reporting.Dom.LlDomFileMode.Open, combit.Reporting.Dom.LlDomAccessMode.ReadWrite, True)
                ' The label branch uses the same compare-then-save rule as the list branch.
                If Proj.UserData <> ue_Kommentar Then
                    Proj.UserData = ue_Kommentar
                    Proj.Save()
                End If
                Proj.Close()
            Else
                ue_FehlerText = "Nur .LST- oder .LBL-Dateien erlaubt"
                Return False
            End If

            Return True

        Catch ex As Exception
            ue_FehlerText = ex.Message
            Return False
        Finally
            objListLabel.Dispose()
        End Try
    End Function
End Class
