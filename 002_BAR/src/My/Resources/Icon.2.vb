Namespace My.Resources

    Partial Friend Class Icon

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon (KABNR220's window icon).
        '''</summary>
        Friend Shared ReadOnly Property Master_Calrotra() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Master_Calrotra", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

    End Class

End Namespace
