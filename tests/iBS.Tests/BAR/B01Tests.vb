Imports Xunit

' BAR chunk B01: the shared modules that the screens compute with.
Public Class B01Tests

    ' KAS113_RSHIFT builds the sort key of a position (levels right-aligned in 3, position in 8),
    ' under which the imports delete and write KABPOS rows.
    <Fact>
    Public Sub Position_key_is_right_aligned_and_keeps_zero_apart_from_empty()
        Dim saus As String = "", sstu As String = ""
        BAR.KAS113.KAS113_RSHIFT(saus, sstu, "", "", "", "01", "03", "0012", "A")
        Assert.Equal("   :   :   :  1:  3:      12:A", saus)
        Assert.Equal("   :   :   :  1:  3:        :   ", sstu)

        BAR.KAS113.KAS113_RSHIFT(saus, sstu, "", "", "", "000", "", "0000", "")
        Assert.Equal("   :   :   :  0:   :       0:   ", saus)

        ' Blank padding sorts "9" before "10" as strings.
        Dim k9 As String = "", k10 As String = ""
        BAR.KAS113.KAS113_RSHIFT(k9, sstu, "", "", "", "", "", "9", "")
        BAR.KAS113.KAS113_RSHIFT(k10, sstu, "", "", "", "", "", "10", "")
        Assert.True(String.CompareOrdinal(k9, k10) < 0)
    End Sub

    ' DateToWeek gives year and ISO week ("YYYYWW"), also across the turn of the year.
    <Fact>
    Public Sub Calendar_week_follows_ISO_weeks_at_the_turn_of_the_year()
        Assert.Equal("202110", BAR.BAR_Subs.DateToWeek(New Date(2021, 3, 10)))
        Assert.Equal("202001", BAR.BAR_Subs.DateToWeek(New Date(2019, 12, 30)))
        Assert.Equal("202053", BAR.BAR_Subs.DateToWeek(New Date(2021, 1, 1)))
        Assert.Equal(New Date(2019, 12, 30), BAR.BAR_Subs.CalendarWeek(1, 2020))
    End Sub

    ' iBSInterpolation.BGLRunden rounds device values in the steps of the BGL; BGL 1991 rounds
    ' to hundreds from 1000 on.
    <Fact>
    Public Sub BGL_rounding_steps_and_the_1991_table()
        Dim ip As New BAR.iBSInterpolation
        Assert.Equal(0.55, ip.BGLRunden(0.57), 6)
        Assert.Equal(0.6, ip.BGLRunden(0.58), 6)
        Assert.Equal(12.5, ip.BGLRunden(12.34), 6)
        Assert.Equal(13.0, ip.BGLRunden(12.8), 6)
        Assert.Equal(610.0, ip.BGLRunden(612.34), 6)
        Assert.Equal(-610.0, ip.BGLRunden(-612.34), 6)
        Assert.Equal(6100.0, ip.BGLRunden(6123.0), 6)
        Assert.Equal(6100.0, ip.BGLRunden(6123.0, 2015), 6)
        Assert.Equal(6120.0, ip.BGLRunden(6123.0, 1991), 6)
    End Sub

    ' The calculation fields evaluate through rechnen and rechenFunctionen: angles are read in
    ' degrees or gon as GRADEINGABEN says.
    <Fact>
    Public Sub Calculation_reads_angles_in_degrees_or_gon()
        Dim r As New BAR.rechnen
        Assert.Equal(1.0, r.Eval("sin(30)*2", "0"), 9)
        Assert.Equal(1.0, r.Eval("sin(100)", "1"), 9)
        Assert.Equal(2.0, r.Eval("Round(2,5)", "0"), 9)
    End Sub

End Class
