Imports System.Data.Odbc

Partial Module BAR_Subs

 ''' <summary>
 ''' Opens a connection of the program by its name: PGMKAIBS on the KAIBS login, any other
 ''' (PGMDBIBS) on the DBIBS login, as the screens open cnnPGMKAIBS and cnnPGMDBIBS themselves.
 ''' </summary>
 Public Function BAR_Connect(ByVal ue_Name As String) As OdbcConnection
  Dim cnn As New OdbcConnection
  If ue_Name.ToUpper.Contains("KAIBS") Then
   cnn.ConnectionString = AppVariable.cnnStrgKAIBS
  Else
   cnn.ConnectionString = AppVariable.cnnStrgDBIBS
  End If
  cnn.Open()
  Return cnn
 End Function

End Module
