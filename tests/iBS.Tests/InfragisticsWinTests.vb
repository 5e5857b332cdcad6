' Tests of the Infragistics.Win stand-in: its editors take what the user types and report it the way
' CYLARIA's iBSu* controls (which inherit them) expect.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinEditors
Imports Xunit

Public Class InfragisticsWinTests

    ' Built like iBSuTextEditor: inherits the editor and handles its events through MyBase.
    Private Class AktivTextEditor
        Inherits UltraTextEditor
        Public Geaendert As Integer

        Private Sub Editor_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ValueChanged
            Geaendert += 1
        End Sub
    End Class

    Private Shared Function Eingabefeld(ByVal editor As Control) As TextBox
        Return editor.Controls.OfType(Of TextBox)().Single()
    End Function

    <Fact>
    Public Sub TextEditor_TakesTypedText_RaisesValueChanged_ShowsActiveColour()
        Using form As New Form(), editor As New AktivTextEditor()
            form.Controls.Add(editor)
            form.Show()
            editor.Value = DBNull.Value
            Dim vorher = editor.Geaendert
            Eingabefeld(editor).Text = "Baustelle Nord"
            Assert.Equal("Baustelle Nord", editor.Value)
            Assert.Equal("Baustelle Nord", editor.Text)
            Assert.True(editor.Geaendert > vorher)
            ' iBSuTextEditor_Enter colours the field through its Appearance.
            editor.Appearance.BackColor = Drawing.Color.Yellow
            Assert.Equal(Drawing.Color.Yellow, Eingabefeld(editor).BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub NumericEditor_ReadsGermanNumber_EmptyIsDBNullWhenNullable()
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using form As New Form(), editor As New UltraNumericEditor()
                editor.NumericType = NumericType.Double
                editor.MaskInput = "-nnn,nnn.nn"
                editor.Nullable = True
                form.Controls.Add(editor)
                form.Show()
                Dim geaendert = 0
                AddHandler editor.ValueChanged, Sub() geaendert += 1
                Eingabefeld(editor).Text = "1.234,5"
                Assert.Equal(1234.5R, editor.Value)
                Assert.Equal(1, geaendert)
                Eingabefeld(editor).Text = ""
                Assert.Equal(DBNull.Value, editor.Value)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = kultur
        End Try
    End Sub

    <Fact>
    Public Sub TabControl_ShowsTheSharedPageControlsOnEachTabButTheExcluding()
        ' Built as the designer builds GLSUBVERW: shared controls named first, placed on the shared page last.
        Using form As New Form(), tabs As New Infragistics.Win.UltraWinTabControl.UltraTabControl()
            Dim geteilt As New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
            Dim seiteA As New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
            Dim seiteB As New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
            Dim speichern As New Button(), hinweis As New Label()
            tabs.Controls.AddRange({geteilt, seiteA, seiteB})
            tabs.SharedControlsPage = geteilt
            tabs.SharedControls.AddRange(New Control() {speichern})
            Dim a As New Infragistics.Win.UltraWinTabControl.UltraTab() With {.Key = "A", .TabPage = seiteA}
            Dim b As New Infragistics.Win.UltraWinTabControl.UltraTab() With {.Key = "B", .TabPage = seiteB}
            b.ExcludedSharedControls.AddRange(New Control() {speichern})
            tabs.Tabs.AddRange({a, b})
            geteilt.Controls.AddRange({speichern, hinweis})
            form.Controls.Add(tabs)
            form.Show()
            Assert.True(speichern.Visible)
            tabs.SelectedTab = b
            Assert.False(speichern.Visible)
            ' A control only on the shared page still shows on the second tab.
            Assert.True(hinweis.Visible)
            tabs.SelectedTab = a
            Assert.True(speichern.Visible)
        End Using
    End Sub

End Class
