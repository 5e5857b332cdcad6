Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Icon
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BAR.Icon", GetType(Icon).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Arrakis_Steersmans_Tank() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrakis_Steersmans_Tank", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Babylon5_Earth_Security() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Babylon5_Earth_Security", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Darth_Vader() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Darth_Vader", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property IBS() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IBS", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property IBS1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IBS1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Master_Joda() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Master_Joda", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Paranormal_Over_Roswell() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Paranormal_Over_Roswell", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property R2D2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("R2D2", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property R5_D4() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("R5_D4", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Robot_Menace_George() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Robot_Menace_George", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Robot_Menace_TeleVisor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Robot_Menace_TeleVisor", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Robot_Menace_UnderFootOne() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Robot_Menace_UnderFootOne", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Space_Bits_Comet() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Space_Bits_Comet", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Space_Bits_Cosmo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Space_Bits_Cosmo", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Space_Bits_Torpedo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Space_Bits_Torpedo", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend Shared ReadOnly Property Yoda_Kopf() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Yoda_Kopf", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
    End Class
End Namespace
