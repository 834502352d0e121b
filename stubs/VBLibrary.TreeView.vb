' Stand-in for the VB6 migration runtime (VBLibrary): the TreeView, Node and ImageList of VB6's
' common controls over Windows Forms. Nodes are added under the key of a relative node, keys are
' unique in the tree, images are 1-based into the tree's ImageList, and NodeClick comes on a click.

Imports System.ComponentModel
Imports System.Drawing

Namespace VBLibrary

    Public Class VB6ImageList
        Inherits Component
        Implements ISupportInitialize

        Public Property ImageList As ImageList
        Public Property MaskColor As Color
        Public Property Name As String
        Public Property Name6 As String
        Public Property ParentForm As IVB6ComponentContainer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class VB6Node
        Inherits TreeNode

        Private mExpandido As Boolean

        Public Property Key As String
            Get
                Return Name
            End Get
            Set(ByVal Value As String)
                Name = Value
            End Set
        End Property

        Public Shadows ReadOnly Property Parent As VB6Node
            Get
                Return CType(MyBase.Parent, VB6Node)
            End Get
        End Property

        ''' <summary>1-based into the tree's ImageList; 0 is no image.</summary>
        Public Property Image As Integer
            Get
                Return ImageIndex + 1
            End Get
            Set(ByVal Value As Integer)
                ImageIndex = Value - 1
                SelectedImageIndex = Value - 1
            End Set
        End Property

        ''' <summary>A node expanded before it has children shows them expanded when they come.</summary>
        Public Property Expanded As Boolean
            Get
                Return mExpandido
            End Get
            Set(ByVal Value As Boolean)
                mExpandido = Value
                If Value Then Expand() Else Collapse()
            End Set
        End Property

    End Class

    Public Class VB6Nodes

        Private ReadOnly mArvore As TreeView

        Friend Sub New(ByVal pArvore As TreeView)
            mArvore = pArvore
        End Sub

        ''' <summary>
        ''' Adds a node: a root when relative is Nothing, else (tvwChild) a child of the node whose
        ''' key is relative. A key already in the tree raises error 35602.
        ''' </summary>
        Public Function Add(Optional ByVal Relative As Object = Nothing, Optional ByVal Relationship As Object = Nothing, Optional ByVal Key As Object = Nothing, Optional ByVal Text As Object = Nothing, Optional ByVal Image As Object = Nothing, Optional ByVal SelectedImage As Object = Nothing) As VB6Node
            Dim oNo As New VB6Node With {.Key = CStr(Key), .Text = CStr(Text)}
            If oNo.Key <> "" AndAlso mArvore.Nodes.Find(oNo.Key, True).Length > 0 Then
                Err.Raise(35602, , "Key is not unique in collection")
            End If
            If Image IsNot Nothing AndAlso CInt(Image) > 0 Then oNo.Image = CInt(Image)
            If Relative Is Nothing Then
                mArvore.Nodes.Add(oNo)
            Else
                Dim aPais() As TreeNode = mArvore.Nodes.Find(CStr(Relative), True)
                If aPais.Length = 0 Then Err.Raise(35601, , "Element not found")
                Dim oPai As VB6Node = CType(aPais(0), VB6Node)
                oPai.Nodes.Add(oNo)
                If oPai.Expanded Then oPai.Expand()
            End If
            Return oNo
        End Function

        Public Sub Clear()
            mArvore.Nodes.Clear()
        End Sub

    End Class

    Public Class VB6TreeView
        Inherits TreeView

        Private ReadOnly mNodes As VB6Nodes
        Private mImageList As VB6ImageList

        Public Event NodeClick(ByVal Node As VB6Node)

        Public Sub New()
            mNodes = New VB6Nodes(Me)
        End Sub

        Public Shadows ReadOnly Property Nodes As VB6Nodes
            Get
                Return mNodes
            End Get
        End Property

        Public Property Style As MSComctlLib.TreeStyleConstants

        Public Property Indentation As Single

        Public Shadows Property LabelEdit As MSComctlLib.LabelEditConstants

        Public Shadows Property ImageList As VB6ImageList
            Get
                Return mImageList
            End Get
            Set(ByVal Value As VB6ImageList)
                mImageList = Value
                MyBase.ImageList = Value.ImageList
            End Set
        End Property

        Protected Overrides Sub OnNodeMouseClick(ByVal e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseClick(e)
            RaiseEvent NodeClick(CType(e.Node, VB6Node))
        End Sub

    End Class

End Namespace
