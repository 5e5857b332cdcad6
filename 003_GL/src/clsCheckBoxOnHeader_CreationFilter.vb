' Adds check boxes to the column headers of an Infragistics grid whose column keys were passed to
' Einstellungen, and removes them from all other headers. Einstellungen must be called before the
' grid creates header elements, because AfterCreateChildElements calls Contains on that list. The
' check state is stored in the header Tag, so it survives every rebuild of the header elements. A
' click stores the new state and raises HeaderCheckBoxClicked with the header, the state and the
' header's rows.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Public Class clsCheckBoxOnHeader_CreationFilter
    Implements IUIElementCreationFilter

    ''' <summary>
    ''' Keys of the columns that get a check box. ArrayList.Contains compares these with Column.Key
    ''' using Equals.
    ''' </summary>
    Private SpaltenNamen As ArrayList

    Public Event HeaderCheckBoxClicked(ByVal sender As Object, ByVal e As clsHeaderCheckBoxEventArgs)

    Public Sub Einstellungen(ByVal ue_SpaltenNamen As ArrayList)
        SpaltenNamen = ue_SpaltenNamen
    End Sub
    ''' <summary>
    ''' Runs each time the grid has rebuilt a header's child elements, so the check box has to be
    ''' re-added and repositioned on every pass.
    ''' </summary>
    Private Sub AfterCreateChildElements(ByVal parent As Infragistics.Win.UIElement) Implements IUIElementCreationFilter.AfterCreateChildElements
        If TypeOf parent Is Infragistics.Win.UltraWinGrid.HeaderUIElement Then
            Dim aHeader As HeaderBase = CType(parent, HeaderUIElement).Header

            ' Headers without a column, such as group headers, fall into the removal branch.
            If aHeader.Column Is Nothing = False AndAlso SpaltenNamen.Contains(aHeader.Column.Key) Then

                Dim aTextUIElement As TextUIElement

                ' An existing check box is reused if one is already present; otherwise a new one
                ' is created.
                Dim aCheckBoxUIElement = CType(parent.GetDescendant(GetType(CheckBoxUIElement)), CheckBoxUIElement)
                If aCheckBoxUIElement Is Nothing Then aCheckBoxUIElement = New CheckBoxUIElement(parent)

                aTextUIElement = CType(parent.GetDescendant(GetType(TextUIElement)), TextUIElement)
                ' Without a text element the method leaves before the check box is added or laid
                ' out.
                If aTextUIElement Is Nothing Then Exit Sub

                Dim aHeadera = CType(CType(aCheckBoxUIElement.GetAncestor(GetType(HeaderUIElement)), UIElement).GetContext(GetType(HeaderBase)), HeaderBase)

                ' The first time, Unchecked is stored in the Tag. On later rebuilds the saved
                ' state is restored from the Tag.
                If aHeadera.Tag Is Nothing Then
                    aHeadera.Tag = CheckState.Unchecked
                Else
                    aCheckBoxUIElement.CheckState = CType(CInt(aHeadera.Tag), CheckState)
                End If

                AddHandler aCheckBoxUIElement.ElementClick, AddressOf aCheckBoxUIElement_ElementClick

                parent.ChildElements.Add(aCheckBoxUIElement)
                If aHeadera.Caption = "" Then
                    ' An empty caption centres the box. For example, a header at X=100 with width
                    ' 80 and a 13 px box gives 100+(80-13)/2=133.5, which CInt rounds to 134.
                    aCheckBoxUIElement.Rect = New Rectangle(CInt(parent.Rect.X + (parent.Rect.Width - aCheckBoxUIElement.CheckSize.Width) / 2), CInt(parent.Rect.Y + (parent.Rect.Height - aCheckBoxUIElement.CheckSize.Height) / 2), aCheckBoxUIElement.CheckSize.Width, aCheckBoxUIElement.CheckSize.Height)
                Else
                    ' With a caption, the box sits 3 px from the left and the text starts 3 px
                    ' after it. For example, X=100, width 80 and a 13 px box give box Right 116,
                    ' text X 119 and text width 80-(116-100)=64.
                    aCheckBoxUIElement.Rect = New Rectangle(parent.Rect.X + 3, CInt(parent.Rect.Y + (parent.Rect.Height - aCheckBoxUIElement.CheckSize.Height) / 2), aCheckBoxUIElement.CheckSize.Width, aCheckBoxUIElement.CheckSize.Height)
                    aTextUIElement.Rect = New Rectangle(aCheckBoxUIElement.Rect.Right + 3, aTextUIElement.Rect.Y, parent.Rect.Width - (aCheckBoxUIElement.Rect.Right - parent.Rect.X), aTextUIElement.Rect.Height)


                End If
            Else
                'alle Checkboxen löschen
                Dim aCheckBoxUIElement = CType(parent.GetDescendant(GetType(CheckBoxUIElement)), CheckBoxUIElement)
                ' Removes a check box left over from an earlier pass for a header that is no
                ' longer listed.
                If aCheckBoxUIElement Is Nothing = False Then
                    parent.ChildElements.Remove(aCheckBoxUIElement)
                    aCheckBoxUIElement.Dispose()
                End If
            End If
        End If
    End Sub

    Public Function BeforeCreateChildElements(ByVal parent As Infragistics.Win.UIElement) As Boolean Implements IUIElementCreationFilter.BeforeCreateChildElements
        ' Returning False lets the grid create its default child elements before
        ' AfterCreateChildElements adds to them.
        Return False
    End Function

    Private Sub aCheckBoxUIElement_ElementClick(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs)
        Dim aCheckBoxElement = CType(e.Element, CheckBoxUIElement)
        Dim aHeaderUIElement = CType(aCheckBoxElement.GetAncestor(GetType(HeaderUIElement)), HeaderUIElement)
        Dim aHeader As HeaderBase = CType(aHeaderUIElement.GetContext(GetType(HeaderBase)), HeaderBase)

        ' The state is stored in the Tag before the event is raised, so handlers and the next
        ' rebuild both see the new value.
        aHeader.Tag = aCheckBoxElement.CheckState
        Dim aRows = CType(aHeaderUIElement.GetContext(GetType(RowsCollection)), RowsCollection)

        RaiseEvent HeaderCheckBoxClicked(Me, New clsHeaderCheckBoxEventArgs(aHeader, aCheckBoxElement.CheckState, aRows))
    End Sub

    ''' <summary>
    ''' Carries the clicked header, its new check state and the rows collection from the header's
    ''' context. Only CheckState is writable.
    ''' </summary>
    Public Class clsHeaderCheckBoxEventArgs
        Inherits System.EventArgs

        Private mvarRowsCollection As Infragistics.Win.UltraWinGrid.RowsCollection
        Private mvarHeader As Infragistics.Win.UltraWinGrid.HeaderBase
        Private mvarCheckState As CheckState

        Public Sub New(ByVal Header As Infragistics.Win.UltraWinGrid.HeaderBase, ByVal CheckState As System.Windows.Forms.CheckState, ByRef Rows As Infragistics.Win.UltraWinGrid.RowsCollection)
            mvarHeader = Header
            mvarCheckState = CheckState
            mvarRowsCollection = Rows
        End Sub
        ReadOnly Property Rows() As Infragistics.Win.UltraWinGrid.RowsCollection
            Get
                Return mvarRowsCollection
            End Get
        End Property
        ReadOnly Property Header() As Infragistics.Win.UltraWinGrid.HeaderBase
            Get
                Return Me.mvarHeader
            End Get
        End Property
        Public Property CheckState() As System.Windows.Forms.CheckState
            Get
                Return Me.mvarCheckState
            End Get
            Set(ByVal value As System.Windows.Forms.CheckState)
                Me.mvarCheckState = value
            End Set
        End Property

    End Class
End Class
