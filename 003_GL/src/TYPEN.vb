''' <summary>
''' SListe is a plain string record made of an ID and two independent pairs, VALUE/NAME and
''' Wert/Zusatz, each with its own field and property, so a change made through one pair never shows
''' in the other. UebersetzeInfragistics keeps no state. Constructing it writes German texts into
''' the shared Infragistics resource customizer, covering the grid's column chooser, filter dialog,
''' filter drop-downs, group-by row text and delete prompts, so later grid lookups of these keys
''' return the German wording.
''' </summary>
Public Class SListe
    ''' <summary>
    ''' Der eigentliche Key
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private myID As String
    ''' <summary>
    ''' Der Wert
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private myVALUE As String
    ''' <summary>
    ''' Zusatzinfos
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private myNAME As String

    ''' <summary>
    ''' Backing field for Wert, separate from myVALUE, so the two agree only where a constructor or
    ''' caller sets both.
    ''' </summary>
    Private myWert As String
    Private myZusatz As String

    ''' <summary>
    ''' Leaves every field Nothing until the properties are set.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets only ID and Wert, so VALUE, NAME and Zusatz stay Nothing and reading VALUE from such an
    ''' item gives Nothing.
    ''' </summary>
    Public Sub New(ByVal iID As String, ByVal sWert As String)
        Me.ID = iID
        Me.Wert = sWert
    End Sub

    ''' <summary>
    ''' Fills both pairs from the same arguments, e.g. New("7", "Rot", "Farbe") gives VALUE = Wert =
    ''' "Rot" and NAME = Zusatz = "Farbe"; later changes to one pair are not copied to the other.
    ''' </summary>
    Public Sub New(ByVal strID As String, ByVal strVALUE As String, ByVal strNAME As String)
        Me.myID = strID
        Me.myVALUE = strVALUE
        Me.myNAME = strNAME

        Me.myWert = strVALUE
        Me.myZusatz = strNAME
    End Sub

    ''' <summary>
    ''' Sets all five fields independently, so Wert and VALUE, and likewise Zusatz and NAME, may
    ''' differ from the start.
    ''' </summary>
    Public Sub New(ByVal strID As String, ByRef strWert As String, ByVal strZusatz As String, ByVal strVALUE As String, ByVal strNAME As String)
        Me.myID = strID
        Me.myWert = strWert
        Me.myZusatz = strZusatz
        Me.myVALUE = strVALUE
        Me.myNAME = strNAME
    End Sub
    Public Property ID() As String
        Get
            Return myID
        End Get
        Set(ByVal Value As String)
            myID = Value
        End Set
    End Property
    Public Property NAME() As String
        Get
            Return myNAME
        End Get
        Set(ByVal Value As String)
            myNAME = Value
        End Set
    End Property
    Public Property VALUE() As String
        Get
            Return myVALUE
        End Get
        Set(ByVal Value As String)
            myVALUE = Value
        End Set
    End Property
    ''' <summary>
    ''' entspricht dem Wert von 'VALUE'
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Wert() As String
        Get
            Return Me.myWert
        End Get
        Set(ByVal Value As String)
            Me.myWert = Value
        End Set
    End Property

    ''' <summary>
    ''' entspricht dem Wert von 'NAME'
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Zusatz() As String
        Get
            Return Me.myZusatz
        End Get
        Set(ByVal Value As String)
            Me.myZusatz = Value
        End Set
    End Property

End Class

Public Class UebersetzeInfragistics
    ''' <summary>
    ''' All the work happens here and the instance keeps nothing, so creating it again only writes
    ''' the same texts once more.
    ''' </summary>
    Public Sub New()
        ' Customizer is reached through the Resources type rather than through a grid instance, so
        ' these replacements apply to UltraWinGrid controls across the whole application, not just
        ' to one grid.
        With Infragistics.Win.UltraWinGrid.Resources.Customizer
            .SetCustomizedString("ColumnChooserAllBandsItem", "Alle Ebenen")
            .SetCustomizedString("ColumnChooserButtonToolTip", "Feldauswahl öffnen")
            .SetCustomizedString("ColumnChooserDialogCaption", "Feldauswahl")

            ' Text in square brackets is substituted by the grid and not shown literally, so those
            ' tokens must be kept whenever the wording changes.
            .SetCustomizedString("LDR_Layout_mask", "[caption] : [value] ([count] [count,Einträge,Eintrag,Einträge])")

            ' {0} is a format placeholder that the grid fills in, and removing it drops that value
            ' from the tooltip.
            .SetCustomizedString("FilterClearButtonToolTip_FilterCell", "Hier drücken um die Auswahl für {0} zu löschen.")
            .SetCustomizedString("FilterClearButtonToolTip_RowSelector", "Hier drücken, um alle Auswahlkriterien zu löschen.")
            .SetCustomizedString("FilterDialogAddConditionButtonText", "Bedingung hinzufügen")
            .SetCustomizedString("FilterDialogAndRadio_AccessibleDescription", "Bedingungen mit einem logischen UND verknüpfen.")
            .SetCustomizedString("FilterDialogAndRadioText", "UND-Bedingung")
            .SetCustomizedString("FilterDialogAllComboItem", "allen (UND)")
            .SetCustomizedString("FilterDialogAnyComboItem", "irgendeinem (ODER)")
            .SetCustomizedString("FilterDialogApplyLabelText", "Filter beruht auf {0} der folgenden Bedingungen:")
            .SetCustomizedString("FilterDialogCancelButtonText", "Abbrechen")
            .SetCustomizedString("FilterDialogConditionAddButtonText", "hinzufügen")
            .SetCustomizedString("FilterDialogConditionDeleteButtonText", "löschen")
            .SetCustomizedString("FilterDialogDeleteButton_AccessibleDescription", "Die ausgewählte Bedingung löschen")
            .SetCustomizedString("FilterDialogDeleteButtonText", "Bedingung löschen")
            .SetCustomizedString("FilterDialogOkButtonNoFiltersText", "Kein Filter")
            .SetCustomizedString("FilterDialogOrRadio_AccessibleDescription", "Bedingungen mit einem logischen ODER verknüpfen.")
            .SetCustomizedString("FilterDialogOrRadioText", "ODER-Bedingung")
            .SetCustomizedString("FilterDialogTitle", "Benutzerdefinierter Filter")
            .SetCustomizedString("RowFilterDialogTitlePrefix", "Auswahlkriterien für")
            .SetCustomizedString("RowFilterDropDown_Operator_Contains", "enthält")
            .SetCustomizedString("RowFilterDropDown_Operator_DoesNotContain", "enthält nicht")
            .SetCustomizedString("RowFilterDropDown_Operator_DoesNotEndWith", "endet nicht mit")
            .SetCustomizedString("RowFilterDropDown_Operator_DoesNotMatch", "entspricht nicht")
            .SetCustomizedString("RowFilterDropDown_Operator_DoesNotStartWith", "beginnt nicht mit")
            .SetCustomizedString("RowFilterDropDown_Operator_EndsWith", "endet mit")
            ' The comparison operators keep their symbols, while the RowFilterDropDown entries
            ' further down spell the same comparisons out in words.
            .SetCustomizedString("RowFilterDropDown_Operator_Equals", "=")
            .SetCustomizedString("RowFilterDropDown_Operator_GreaterThan", ">")
            .SetCustomizedString("RowFilterDropDown_Operator_GreaterThanOrEqualTo", ">=")
            .SetCustomizedString("RowFilterDropDown_Operator_LessThan", "<")
            .SetCustomizedString("RowFilterDropDown_Operator_LessThanOrEqualTo", "<=")
            ' Like and Match keep their English names here, while NotLike and the
            ' RowFilterDropDownLike and RowFilterDropDownMatch entries are translated.
            .SetCustomizedString("RowFilterDropDown_Operator_Like", "Like")
            .SetCustomizedString("RowFilterDropDown_Operator_Match", "Match")
            .SetCustomizedString("RowFilterDropDown_Operator_NotEquals", "!=")
            .SetCustomizedString("RowFilterDropDown_Operator_NotLike", "nicht wie")
            .SetCustomizedString("RowFilterDropDown_Operator_StartsWith", "beginnt mit")
            .SetCustomizedString("RowFilterDropDownAllItem", "(Alle)")
            .SetCustomizedString("RowFilterDropDownCustomItem", "(Benutzerdefiniert...)")
            .SetCustomizedString("RowFilterDropDownBlanksItem", "(Leere)")
            .SetCustomizedString("RowFilterDropDownNonBlanksItem", "(Nichtleere)")
            .SetCustomizedString("RowFilterDropDownEquals", "ist gleich")
            .SetCustomizedString("RowFilterDropDownGreaterThan", "ist größer als")
            .SetCustomizedString("RowFilterDropDownGreaterThanOrEqualTo", "ist größer oder gleich")
            .SetCustomizedString("RowFilterDropDownLessThan", "ist kleiner als")
            .SetCustomizedString("RowFilterDropDownLessThanOrEqualTo", "ist kleiner oder gleich")
            .SetCustomizedString("RowFilterDropDownLike", "wie")
            .SetCustomizedString("RowFilterDropDownMatch", "entspricht dem regulärem Ausdruck")
            .SetCustomizedString("RowFilterDropDownNotEquals", "ist nicht gleich")
            .SetCustomizedString("RowFilterLogicalOperator_And", "UND")
            .SetCustomizedString("RowFilterLogicalOperator_Or", "ODER")

            ' Deleting one row and deleting several rows use separate title and prompt keys, so a
            ' wording change must be made in both pairs.
            .SetCustomizedString("DeleteSingleRowMessageTitle", "Zeile löschen?")
            .SetCustomizedString("DeleteSingleRowPrompt", "Wollen Sie die ausgewählte Zeile wirklich löschen?")

            .SetCustomizedString("DeleteRowsMessageTitle", "Zeilen löschen?")
            ' {0} is the number of selected rows, e.g. "Wollen Sie die 3 ausgewählten Zeilen
            ' wirklich löschen?".
            .SetCustomizedString("DeleteMultipleRowsPrompt", "Wollen Sie die {0} ausgewählten Zeilen wirklich löschen?")
        End With
    End Sub
End Class
