' Builds a List & Label print job from an XML print file. The constructor reads the file into a
' DataSet together with its schema. Extended properties of the DataSet choose the project type,
' the form file and the data member. An optional template-selection dialog can replace the form
' path and output format. The job is then handed to LLAufruf.Starten.
Imports combit.Reporting

Public Class LLAUSUF
    ''' <summary>
    ''' All the work happens inside the constructor, so creating the object runs the whole read,
    ''' optional dialog and print sequence at once.
    ''' </summary>
    Public Sub New(ByVal ue_DruPfad As String, ByVal ue_LicensingInfo As String, ByVal ue_PfadLLVorlagen As String, ByVal ue_Verfahren As String, ByVal ue_Firma As Integer, ByVal ue_Benutzer As String)

        Dim aDSDr As New DataSet
        Dim aLLProjekttyp As combit.Reporting.LlProject = LlProject.List
        Dim aLLMasterMode As combit.Reporting.LlAutoMasterMode = LlAutoMasterMode.None

        Try
            ' ReadSchema mode loads the inline schema as well as the data, and the extended
            ' properties read below are part of that schema.
            aDSDr.ReadXml(ue_DruPfad, System.Data.XmlReadMode.ReadSchema)
        Catch ex As Exception
            MessageBox.Show("Druckdatei kann nicht gelesen werden. [" & ex.Message & "]", "LLausUF", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If the file cannot be read, a message box is shown and construction ends before any
            ' template or print step.
            Exit Sub
        End Try


        ' The comparison is case-insensitive through ToLower, so "LIST" or "List" both select
        ' List. An unknown value only shows a message and keeps the initial List.
        If aDSDr.ExtendedProperties.Item("LLAutoProjectType").ToString.ToLower = "list" Then
            aLLProjekttyp = combit.Reporting.LlProject.List
        ElseIf aDSDr.ExtendedProperties.Item("LLAutoProjectType").ToString.ToLower = "label" Then
            aLLProjekttyp = combit.Reporting.LlProject.Label
        Else
            MessageBox.Show("Falsche LLProjektArt")
        End If

        ' An unrecognised master mode shows a message and leaves the initial None in place.
        If aDSDr.ExtendedProperties.Item("LLAutoMasterMode").ToString.ToLower = "asvariables" Then
            aLLMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables
        ElseIf aDSDr.ExtendedProperties.Item("LLAutoMasterMode").ToString.ToLower = "asfields" Then
            aLLMasterMode = combit.Reporting.LlAutoMasterMode.AsFields
        Else
            MessageBox.Show("Falscher LLAutoMasterMode")
        End If

        Dim aLLausgabe As LLAufruf.CLSAusgabeFormat
        Dim aLLFoPfad As String
        Dim aLLAufruf As LLAufruf
        Dim aDRLLVorlage As DRLLVorlage
        Dim aWelcheAusgabeformate As DRLLVorlage.structWelcheAusgabeformate

        Try

            ' Default form path, for example "C:\LL" and LLFormular "Rechnung.lst" give
            ' "C:\LL\Standard\Rechnung.lst".
            aLLFoPfad = ue_PfadLLVorlagen & "\Standard\" & aDSDr.ExtendedProperties.Item("LLFormular").ToString

            ' The dialog only appears when the print file names a selection template, and it
            ' offers preview and PDF but not XLS.
            If aDSDr.ExtendedProperties.Contains("LLAuswahlVorlage") = True Then
                aDRLLVorlage = New DRLLVorlage()
                aWelcheAusgabeformate.Mit_Vorschau = True
                aWelcheAusgabeformate.Mit_PDF = True
                aWelcheAusgabeformate.Mit_XLS = False
                aDRLLVorlage.VorlagenAuswahl(ue_LicensingInfo, ue_PfadLLVorlagen, ue_Verfahren, ue_Firma, 0, aDSDr.ExtendedProperties.Item("LLAuswahlVorlage").ToString, aLLProjekttyp, DRLLVorlage.PGMAusgabeFormat.Vorschau)
                aDRLLVorlage.WelcheAusgabeFormate(aWelcheAusgabeformate)

                ' OK replaces the default form path with the chosen one. Cancel disposes the
                ' dialog and leaves without printing.
                If aDRLLVorlage.ShowDialog() = DialogResult.OK Then
                    aLLFoPfad = aDRLLVorlage.RueckLLPfad
                    ' Any returned format other than PDF or XLS falls back to preview.
                    Select Case aDRLLVorlage.RueckAusgabeFormat
                        Case DRLLVorlage.PGMAusgabeFormat.PDF
                            aLLausgabe = LLAufruf.CLSAusgabeFormat.PDF
                        Case DRLLVorlage.PGMAusgabeFormat.XLS
                            aLLausgabe = LLAufruf.CLSAusgabeFormat.XLS
                        Case Else
                            aLLausgabe = LLAufruf.CLSAusgabeFormat.Vorschau
                    End Select

                    aDRLLVorlage.Dispose()
                Else
                    aDRLLVorlage.Dispose()
                    Exit Sub
                End If

            End If

            aLLAufruf = New LLAufruf()

            ' A missing LLFormular or LLDataMember property fails inside this Try and is reported
            ' through Fehlermeldung below.
            aLLAufruf.Starten(ue_LicensingInfo, ue_Benutzer, aLLFoPfad, aDSDr, aDSDr.ExtendedProperties.Item("LLDataMember").ToString, aLLProjekttyp, combit.Reporting.LlAutoMasterMode.AsVariables, aLLausgabe, "")

        Catch ex As Exception
            Dim stackTrace1 As New StackTrace
            Dim aFehler1 As New Fehlermeldung(stackTrace1, ex, False, "")
        End Try

    End Sub

End Class
