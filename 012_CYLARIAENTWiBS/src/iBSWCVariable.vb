''' <summary>
''' Holds the shared record WCVar, a flag and a color for each of AktivFarbe, NewRowFarbe and
''' ActiveRowFarbe. InitWCVar switches every flag off and sets every color to Color.Empty. The
''' editor controls read the AktivFarbe pair on Enter and Leave.
''' </summary>
Public Module iBSWCVariable

    Public WCVar As structWCVar
    Public Structure structWCVar
        Public MitAktivFarbe As Boolean
        Public AktivFarbe As Color
        Public MitNewRowFarbe As Boolean
        Public NewRowFarbe As Color
        Public MitActiveRowFarbe As Boolean
        Public ActiveRowFarbe As Color
    End Structure

    Public Sub InitWCVar()
        WCVar.MitAktivFarbe = False
        WCVar.AktivFarbe = Color.Empty
        WCVar.MitNewRowFarbe = False
        WCVar.NewRowFarbe = Color.Empty
        WCVar.MitActiveRowFarbe = False
        WCVar.ActiveRowFarbe = Color.Empty
    End Sub
End Module
