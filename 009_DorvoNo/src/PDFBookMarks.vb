' Builds a Windows Forms tree from a PDF's outline entries, read through a late-bound document
' object, and passes the tree's selection and mouse events on to the host. Assigning PDFObject
' clears the tree and walks the top-level outlines with GetFirstOutline and GetNextOutline,
' creating one myTreeNode per entry with its outline id, resolved page and any web link. AddChilds
' then recurses into each entry's children through GetFirstChildOutline. Selection goes through
' TreeView1_AfterSelect, which raises AfterSelect and then reselects through Select_Node while a
' flag blocks re-entry. Most handlers swallow errors with On Error Resume Next.
Imports System.Windows.Forms

''' <summary>
''' A tree node that keeps an outline id, a page number and an optional web link next to its
''' displayed text.
''' </summary>
Public Class myTreeNode
    Inherits System.Windows.Forms.TreeNode

    ''' <summary>
    ''' A zero id or an empty title counts as not given, so the defaults leave ID at 0 and Text
    ''' empty; an untitled node later gets no children from AddChilds, which requires non-empty
    ''' Text.
    ''' </summary>
    Public Sub New(Optional ByVal PDFID As Integer = 0, Optional ByVal Title As String = "")
        On Error Resume Next
        If PDFID <> 0 Then ID = PDFID
        If Title <> "" Then Me.Text = Title
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Holds the outline id that CreateBookmarks and AddChilds pass back to the PDF object's
    ''' outline calls.
    ''' </summary>
    Private PDF_ID As Integer
    ''' <summary>
    ''' Stays 0 when neither the outline nor its destination yields a page.
    ''' </summary>
    Private PDF_Page As Integer
    ''' <summary>
    ''' Stays Nothing unless the outline returned a non-empty link.
    ''' </summary>
    Private Web_link As String

    Public Property WebLink As String
        Get
            WebLink = Web_link
        End Get
        Set(ByVal value As String)
            Web_link = value
        End Set
    End Property

    Public Property Page As Integer
        Get
            Page = PDF_Page
        End Get
        Set(ByVal value As Integer)
            PDF_Page = value
        End Set
    End Property

    Public Property ID As Integer
        Get
            ID = PDF_ID
        End Get
        Set(ByVal value As Integer)
            PDF_ID = value
        End Set
    End Property
End Class

Public Class PDFBookMarks


#Region "Variables"

    ''' <summary>
    ''' Late-bound, so every outline member is looked up at run time and a missing member raises an
    ''' error that the surrounding On Error Resume Next skips.
    ''' </summary>
    Private PDF As Object = Nothing
    ''' <summary>
    ''' Holds OutlineCount from the last load, or 0 when there are no outlines or the count call
    ''' failed.
    ''' </summary>
    Private Bookmarks As Integer = 0


#End Region

#Region "Events"

    Public Event AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs, ByVal MyNode As DorvoNo.myTreeNode)

    Public Event RightMouseUP(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal MyNode As myTreeNode)

    Public Event Mouse_Hover(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region "Propriedades Publicas"

    Public ReadOnly Property PDFBookmarks() As Integer
        Get
            PDFBookmarks = Bookmarks
   
        End Get
    End Property

    ''' <summary>
    ''' Every assignment rebuilds the whole tree, including a repeat assignment of the same object.
    ''' </summary>
    Public WriteOnly Property PDFObject() As Object
        Set(ByVal value As Object)
            PDF = value
            CreateBookmarks()
        End Set
    End Property

#End Region

#Region "Funções Publicas de Criação de Bookmarks"

    Private Sub CreateBookmarks()
      
        Dim a As Integer

        Dim Titulo As String
        Dim EndReade As Boolean = False
        Dim Area_Escolhida As Integer = 0
        Dim Area_Id As Integer = 0
        Dim Titulo_Nr As Integer = 0
        Dim Area_Escolhida_Numero As Integer = 0
        Dim Area_Escolhida_Destino As Integer = 0
        Dim WeblinkEnderecoURL As String = ""

        On Error Resume Next

        Titulo = ""
        Area_Id = 0
        Area_Escolhida = 0
        Area_Escolhida_Numero = 0
        WeblinkEnderecoURL = ""
        Titulo_Nr = 0

        TreeView1.Nodes.Clear()
        Bookmarks = 0

        ' If OutlineCount fails, for example because PDF is Nothing, Resume Next continues into
        ' this block, which is why Err.Number is tested before anything is read.
        If PDF.OutlineCount > 0 Then

            If Err.Number = 0 Then

                ' This count is reset to 0 above, so PDFBookmarks reports 0 when the document has
                ' no outlines.
                Bookmarks = PDF.OutlineCount
                ' Outline ids use 0 to mean no entry, so a 0 here skips the walk.
                Titulo_Nr = PDF.GetFirstOutline

                Area_Id = Titulo_Nr
                If Titulo_Nr <> 0 Then

                    ' The loop stops one pass after the id becomes 0; for example, with ids 5, 9
                    ' and then 0, nodes are made for 5 and 9, and the third pass sets EndReade and
                    ' exits.
                    Do While True
                        If Area_Id = 0 Then EndReade = True

                        If EndReade = False Then

                            ' espera que a próxima seja Null

                            Titulo = ""
                            Titulo = PDF.OutLineTitle(Area_Id)

                            WeblinkEnderecoURL = ""
                            Area_Escolhida_Numero = 0
                            Area_Escolhida_Destino = 0

                            Area_Escolhida_Destino = PDF.GetOutlineDest(Area_Id)
                            Area_Escolhida_Numero = PDF.GetOutlinePage(Area_Id)
                            WeblinkEnderecoURL = PDF.GetOutlineWebLink(Area_Id)

                           

                            ' The outline's own page takes precedence; for example, page 0 with
                            ' destination 12 takes its page from GetDestPage(12), and page 0 with
                            ' destination 0 stays 0.
                            If Area_Escolhida_Numero = 0 And Area_Escolhida_Destino <> 0 Then
                                Area_Escolhida_Numero = PDF.GetDestPage(Area_Escolhida_Destino)

                            End If


                            If Area_Id <> 0 Then



                                Dim TreeNode As myTreeNode
                                TreeNode = New myTreeNode(Area_Id, Titulo)
                                If WeblinkEnderecoURL <> "" Then TreeNode.WebLink = WeblinkEnderecoURL
                                TreeNode.Page = Area_Escolhida_Numero

                                ' Top-level entries go directly under the tree root, in the order
                                ' GetNextOutline returns them.
                                a = TreeView1.Nodes.Add(TreeNode)

                                ' Verifica Existe Childs
                                If PDF.GetFirstChildOutline(Area_Id) <> 0 And Area_Id <> 0 Then
                                    AddChilds(Area_Id, TreeNode)
                                End If


                            End If

                            Area_Id = PDF.GetNextOutline(Area_Id)

                        End If

                        If EndReade = True Then Exit Do

                    Loop

                End If

            Else

                EndReade = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds every descendant of outline PDF_ID beneath NewNode, depth first, using the same
    ''' first-then-next walk and page resolution as CreateBookmarks.
    ''' </summary>
    Private Sub AddChilds(ByVal PDF_ID As Integer, ByVal NewNode As myTreeNode)


        Dim ID As Integer = 0

        Dim TreeNode As myTreeNode
        Dim Area_Sub_Escolhida As Integer
        Dim Area_Sub_Escolhida_Numero As Integer
        Dim Area_Sub_Escolhida_Destino As Integer
        Dim Classificação As String
        Dim EndReade As Boolean = False
        Dim Area_Sub_Id As Integer = 0
        Dim Next_Area_Sub_Id As Integer = 0
        Dim WeblinkEnderecoURL As String = ""
        Dim Titulo As String = ""
        Dim GetNode As myTreeNode
      
        On Error Resume Next

        GetNode = NewNode

        If GetNode.Text <> "" And PDF_ID <> 0 Then

            Area_Sub_Id = PDF.GetFirstChildOutline(PDF_ID)

            If Area_Sub_Id <> 0 Then

                ID = Area_Sub_Id

                Do While True

                    If ID = 0 Then EndReade = True

                    If EndReade = False Then

                        ' espera que a próxima seja Null

                        Titulo = ""
                        Titulo = PDF.OutLineTitle(ID)

                        WeblinkEnderecoURL = ""
                        Area_Sub_Escolhida_Numero = 0
                        Area_Sub_Escolhida_Destino = 0
                        Area_Sub_Escolhida_Destino = PDF.GetOutlineDest(ID)
                        Area_Sub_Escolhida_Numero = PDF.GetOutlinePage(ID)

                        WeblinkEnderecoURL = PDF.GetOutlineWebLink(ID)


                        If Area_Sub_Escolhida_Numero = 0 And Area_Sub_Escolhida_Destino <> 0 Then
                            Area_Sub_Escolhida_Numero = PDF.GetDestPage(Area_Sub_Escolhida_Destino)
                        End If

                        If ID <> 0 Then

                            TreeNode = New myTreeNode(ID, Titulo)
                            If WeblinkEnderecoURL <> "" Then TreeNode.WebLink = WeblinkEnderecoURL
                            TreeNode.Page = Area_Sub_Escolhida_Numero
                            Area_Sub_Escolhida = GetNode.Nodes.Add(TreeNode)

                            'Verifica Existe Childs
                            If PDF.GetFirstChildOutline(ID) <> 0 And ID <> 0 Then
                                AddChilds(ID, TreeNode)
                            End If

                        End If

                        ID = PDF.GetNextOutline(ID)

                        ' Unlike the top-level loop, this ends the walk right away instead of
                        ' waiting for another pass.
                        If ID = 0 Then EndReade = True

                    End If

                    If EndReade = True Then Exit Do

                Loop

            End If
        End If


        ' Leaves the Err object cleared on return, so errors swallowed here do not remain in the
        ' error state that CreateBookmarks checks.
        Err.Clear()


    End Sub

#End Region

#Region "Funções Privadas"

    Public Sub New()
        InitializeComponent()
        ' Together with AllPaintingInWmPaint, this double-buffers painting to reduce flicker.
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)

    End Sub

#End Region

#Region "Propriedades Privadas"

    ''' <summary>
    ''' Only indexes top-level nodes; a bad index, or a node that does not convert to myTreeNode,
    ''' throws inside the Try and returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property myNode(ByVal Index As Integer) As myTreeNode
        Get
            Try
                Dim myTreeNode As myTreeNode = TreeView1.Nodes(Index)
                Return myTreeNode
            Catch ex As Exception
                Return Nothing
            End Try
         
        End Get
    End Property

#End Region

#Region "Variaveis de Controlo"

    ''' <summary>
    ''' Setting SelectedNode inside the AfterSelect handler can raise AfterSelect again; while this
    ''' flag is set, those nested calls do nothing.
    ''' </summary>
    Private TreeView1_AfterSelectLock As Boolean = False
#End Region

#Region "Eventos da Treeview"

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect

        On Error Resume Next
        If TreeView1_AfterSelectLock = False Then
            TreeView1_AfterSelectLock = True
            ' The event fires before Select_Node moves focus, so handlers run while the original
            ' selection change is still in progress.
            RaiseEvent AfterSelect(sender, e, e.Node)
            Select_Node = e.Node
            TreeView1_AfterSelectLock = False
        End If

        Err.Clear()

    End Sub

    ''' <summary>
    ''' Brings the tree to the front and focuses it both before and after the selection is set.
    ''' </summary>
    Public WriteOnly Property Select_Node() As myTreeNode
        Set(ByVal value As myTreeNode)
            TreeView1.BringToFront()
            TreeView1.Focus()
            TreeView1.SelectedNode = value
            TreeView1.BringToFront()
            TreeView1.Focus()

        End Set
    End Property

    Private Sub TreeView1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.MouseHover

        On Error Resume Next
        RaiseEvent Mouse_Hover(sender, e)
        Err.Clear()

    End Sub

    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        Dim MyNode As myTreeNode
        On Error Resume Next
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            ' GetNodeAt returns Nothing when the click is not over a node, so RightMouseUP
            ' handlers can receive Nothing.
            MyNode = TreeView1.GetNodeAt(e.X, e.Y)
            RaiseEvent RightMouseUP(sender, e, MyNode)

        End If

        Err.Clear()

    End Sub

#End Region

End Class
