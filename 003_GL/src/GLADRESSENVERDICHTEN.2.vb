' Handles keyboard shortcuts for the address consolidation form and reads the highest running
' number (LFDNR) from several tables. F1 opens help, Esc and F7 close the form, F8 presses OK, and
' Enter becomes Tab for one specific message. Three lookups (GLADAP, GLBESCHEINIGUNG,
' GLFREISTELLUNG) filter by IDENT_HAUPTADRESSE and each runs only when its checkbox is ticked. The
' GLADRESSENVERD lookup filters by the VIDENT passed in. All queries share the connection cnnPGM,
' which must already be open when they are called.
Imports System.Data.Odbc

Partial Public Class GLADRESSENVERDICHTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"
#End Region 'Declarations 
#Region "Tastensteuerung"

#Region "Form"

    ''' <summary>
    ''' Die Funktionstasten F1 für Hilfe, F7 und Esc zum Beenden
    ''' aufrufen.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True marks a key as handled, so the base class never sees it.
        Select Case keyData
            Case Keys.F1
                Dim oGlobal As New telleRioGlobal
                oGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
                Return True
            Case Keys.Escape, Keys.F7
                Me.Close()
                Return True
            ' Focus moves to btnOK before the click, as it would for a mouse click. This case has
            ' no Return True, so after the click F8 is still passed to MyBase.ProcessDialogKey.
            Case Keys.F8
                btnOK.Focus()
                btnOK.PerformClick()
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Die Taste Return als Tab interpretieren
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            If (keyData = Keys.Return) Then
                ' Only an Enter whose LParam equals exactly this value is turned into Tab. Any
                ' other Enter goes to the base handler unchanged.
                If msg.LParam.ToInt32() = 18612225 Then '28.02.2012 Sonderbehandlung der ENTER Taste
                    SendKeys.Send("{TAB}")
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim e As New Fehlermeldung(st, ex, False, "")
        End Try
    End Function

#End Region 'Form 
#End Region 'Tastensteuerung 

#Region "Private Methoden"
    ''' <summary>
    ''' Ermittelt den höchsten Wert (GLADAP.LFDNR)
    ''' </summary>
    ''' <returns>
    ''' GLADAP.LFDNR max, da bei GLADRESSENVERD ADAP.LFDNR auch noch leer sein kann
    ''' </returns>
    Private Function ErmittleGLADAP_LFDNR_MAX() As Long
        Dim cmdDB As OdbcCommand = Nothing
        Try
            ' With the checkbox unticked there is no database access and 0 is returned.
            If uchkMitGLADAP.Checked = False Then
                Return 0
            End If
            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT MAX(LFDNR) FROM GLADAP WHERE IDENT = ?"
            cmdDB.CommandType = CommandType.Text
            ' ODBC binds parameters by position to the ?, so the parameter name does not affect
            ' the query.
            cmdDB.Parameters.Add("IDENT", OdbcType.Numeric).Value = IDENT_HAUPTADRESSE

            Return iBSLng(cmdDB.ExecuteScalar)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim e As New Fehlermeldung(st, ex, False, "")
            ' On any failure the error is reported and this fixed high value is returned instead
            ' of an exception.
            Return 9999999999
        Finally
            ' The null check is needed because the early Return 0 leaves cmdDB as Nothing, and
            ' Finally runs on that path too.
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Ermittelt den höchsten Wert (GLADRESSENVERD.LFDNR)
    ''' </summary>
    ''' <param name="ue_VIDENT">Ident von der Verdichtungsadresse</param>
    ''' <returns>GLADRESSENVERD.LFDNR max</returns>
    Private Function ErmittleGLADRESSENVERD_LFDNR_MAX(ByVal ue_VIDENT As Long) As Integer
        Dim cmdDB As OdbcCommand = Nothing
        Try
            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT MAX(LFDNR) FROM GLADRESSENVERD WHERE VIDENT = ?"
            cmdDB.CommandType = CommandType.Text
            ' The parameter is named IDENT but carries ue_VIDENT. Only its position matters.
            cmdDB.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_VIDENT

            ' This result is Integer, while the GLADAP lookup returns Long.
            Return iBSInt(cmdDB.ExecuteScalar)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim e As New Fehlermeldung(st, ex, False, "")
            ' On failure 99999 is returned after the error has been reported.
            Return 99999
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Ermittelt den höchsten Wert (GLBESCHEINIGUNG.LFDNR)
    ''' </summary>
    ''' <returns>GLBESCHEINIGUNG.LFDNR max</returns>
    Private Function ErmittleGLBESCHEINIGUNG_LFDNR_MAX() As Integer
        Dim cmdDB As OdbcCommand = Nothing
        Try
            ' An unticked checkbox skips the query and yields 0, as in the GLADAP lookup.
            If uchkMitGLBESCHEINIGUNG.Checked = False Then
                Return 0
            End If
            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT MAX(LFDNR) FROM GLBESCHEINIGUNG WHERE IDENT = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("IDENT", OdbcType.Numeric).Value = IDENT_HAUPTADRESSE

            Return iBSInt(cmdDB.ExecuteScalar)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim e As New Fehlermeldung(st, ex, False, "")
            ' The failure value here is 9999, smaller than the values used by the other two
            ' lookups.
            Return 9999
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Ermittelt den höchsten Wert (GLFREISTELLUNG.LFDNR)
    ''' </summary>
    ''' <returns>GLFREISTELLUNG.LFDNR max</returns>
    Private Function ErmittleGLFREISTELLUNG_LFDNR_MAX() As Integer
        Dim cmdDB As OdbcCommand = Nothing
        Try
            ' An unticked checkbox skips the query and yields 0.
            If uchkMitGLFREISTELLUNG.Checked = False Then
                Return 0
            End If
            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM
            cmdDB.CommandText = "SELECT MAX(LFDNR) FROM GLFREISTELLUNG WHERE IDENT = ?"
            cmdDB.CommandType = CommandType.Text
            cmdDB.Parameters.Add("IDENT", OdbcType.Numeric).Value = IDENT_HAUPTADRESSE

            Return iBSInt(cmdDB.ExecuteScalar)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim e As New Fehlermeldung(st, ex, False, "")
            ' On failure 9999 is returned after the error has been reported.
            Return 9999
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Function
#End Region
End Class 'GLADRESSENVERDICHTEN 
