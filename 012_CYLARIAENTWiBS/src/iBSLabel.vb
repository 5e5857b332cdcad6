''' <summary>
''' Label with two free text tags. This class only stores them and never reads them.
''' </summary>
<System.Drawing.ToolboxBitmap("d:\dotnet\_icons\IBS2.ico")>
Public Class iBSLabel

    Dim m_Merkmal01 As String              ' Allgemeines Merkmal
    Dim m_Merkmal02 As String              ' Allgemeines Merkmal

    <System.ComponentModel.Description("Merkmal01 zur freien Verwednung"),
     System.ComponentModel.Category("iBS"),
     System.ComponentModel.DefaultValue("")>
    Public Property iBSMerkmal01() As String
        Get
            iBSMerkmal01 = m_Merkmal01
        End Get
        Set(ByVal value As String)
            m_Merkmal01 = value
        End Set
    End Property

    <System.ComponentModel.Description("Merkmal02 zur freien Verwednung"),
     System.ComponentModel.Category("iBS"),
     System.ComponentModel.DefaultValue("")>
    Public Property iBSMerkmal02() As String
        Get
            iBSMerkmal02 = m_Merkmal02
        End Get
        Set(ByVal value As String)
            m_Merkmal02 = value
        End Set
    End Property

End Class
