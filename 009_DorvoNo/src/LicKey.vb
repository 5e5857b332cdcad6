''' <summary>
''' Asks the licence component whether any licence is stored. Without the component, nothing is
''' licensed.
''' </summary>
Friend Module LicKey

    Public Function IsAnythingLicensed() As Boolean
        Try
            Return CreateObject("SelravioLic.Licensing").HighestLicenseCount > 0
        Catch
            Return False
        End Try
    End Function

End Module
