Partial Class KABNL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SW_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SW_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
End Class
