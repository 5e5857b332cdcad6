''' <summary>
''' Declares the class frm_stufe_pos with an empty body, adding no members.
''' </summary>
Public Class frm_stufe_pos

End Class
