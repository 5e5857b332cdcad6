Imports CYLARIA.ENTW.iBS

Partial Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents KA65 As iBSuTextEditor
    Friend WithEvents KA61 As iBSuTextEditor
    Friend WithEvents KA72 As iBSuTextEditor
    Friend WithEvents KA73 As iBSuTextEditor
    Friend WithEvents KA74 As iBSuTextEditor
    Friend WithEvents KA75 As iBSuTextEditor
    Friend WithEvents KA71 As iBSuTextEditor
    Friend WithEvents KA82 As iBSuTextEditor
    Friend WithEvents KA83 As iBSuTextEditor
    Friend WithEvents KA84 As iBSuTextEditor
    Friend WithEvents KA85 As iBSuTextEditor
    Friend WithEvents KA81 As iBSuTextEditor
    Friend WithEvents BPA2 As iBSuTextEditor
    Friend WithEvents BPA3 As iBSuTextEditor
    Friend WithEvents BPA4 As iBSuTextEditor
    Friend WithEvents BPA5 As iBSuTextEditor
    Friend WithEvents APA2 As iBSuTextEditor
    Friend WithEvents APA3 As iBSuTextEditor
    Friend WithEvents APA4 As iBSuTextEditor
    Friend WithEvents APA5 As iBSuTextEditor
    Friend WithEvents APA1 As iBSuTextEditor
    Friend WithEvents NPA2 As iBSuTextEditor
    Friend WithEvents NPA3 As iBSuTextEditor
    Friend WithEvents NPA4 As iBSuTextEditor
    Friend WithEvents NPA5 As iBSuTextEditor

End Class
