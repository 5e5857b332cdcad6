' Writes numeric editor values into DataRow fields and, on load, runs L_START before translating
' the form's controls.
Imports Infragistics.Win.UltraWinGrid
Imports VB = Microsoft.VisualBasic

Partial Friend Class KABEU111
  Inherits CYLARIA.ENTW.iBS.iBSForm

  Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

    ' Empty or zero editors store DBNull when ue_DBNull is True, else ue_Wert; e.g. zero with
    ' ue_DBNull False and ue_Wert 5 stores 5.
    If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso
      (CLng(ue_UNE.Value)) <> 0 Then
      ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
    ElseIf ue_DBNull = True Then
      ue_dr.Item(ue_FeldName) = System.DBNull.Value
    Else
      ue_dr.Item(ue_FeldName) = ue_Wert
    End If

  End Sub

  Private Sub KABEU111_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Call L_START()
    GL.iBSTranslate.iBSTranslateControl(Me)
  End Sub

End Class
