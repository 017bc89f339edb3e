''' <summary>
''' A TreeView that keeps a flat, insertion-ordered list of its nodes and a parallel list of levels,
''' so callers address nodes by integer index rather than by TreeNode. AddNode appends each node at
''' the root with level 1. SetNodeOrder then moves a node under the nearest earlier node with a
''' lower level, so levels should be set in index order for the hierarchy to build. A mouse press
''' records the index of the node under the cursor, and GetSelectedIndex reports it.
''' </summary>
Public NotInheritable Class NodeIndexTreeView
    Inherits System.Windows.Forms.TreeView


    ''' <summary>
    ''' The position in this list is the public node index, and listaLivelli holds the level for the
    ''' same position; AddNode and ClearAll change both lists together to keep them aligned.
    ''' </summary>
    Private listaInternaElementi As List(Of TreeNode) = New List(Of TreeNode)
    Private listaLivelli As List(Of Integer) = New List(Of Integer)
    Private PathImmagineCartellaChiusa As String = StringTable.drh(1771171357)
    Private indiceSelezionato As Integer


    Public Function GetNodeStyle() As DisplayMode
        Return Nothing
    End Function
    Public Sub SetNodeStyle(ByVal value As DisplayMode)
    End Sub

    Public Function GetNormalIcon() As Image
        Return Nothing
    End Function
    Public Sub SetNormalIcon(ByVal value As Image)
    End Sub
    Public Function GetSelectedIcon() As Image
        Return Nothing
    End Function
    Public Sub SetSelectedIcon(ByVal value As Image)
    End Sub
    Public Function GetExpandedIcon() As Image
        Return Nothing
    End Function
    Public Sub SetExpandedIcon(ByVal value As Image)
    End Sub
    Public Function GetCollapsedIcon() As Image
        Return Nothing
    End Function
    Public Sub SetCollapsedIcon(ByVal value As Image)
    End Sub
    Public Function GetDisabledIcon() As Image
        Return Nothing
    End Function
    Public Sub SetDisabledIcon(ByVal value As Image)
    End Sub

    Public Function IndexOfNode(ByVal node As TreeNode) As Integer
        Return listaInternaElementi.IndexOf(node)
    End Function
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Taken on mouse down, which comes before Click (Mono raises NodeMouseClick only after
        ' Click). Gets -1 when no node in the internal list is under the mouse.
        indiceSelezionato = IndexOfNode(MyBase.GetNodeAt(e.Location))
    End Sub

    Public Function GetSelectedIndex() As Integer
        Return indiceSelezionato
    End Function
    Public Sub SetSelectedIndex(ByVal value As Integer)
        indiceSelezionato = value
        ' An out-of-range value is still stored, but the selection is cleared because GetNodeAt
        ' returns Nothing.
        Me.SelectedNode = GetNodeAt(value)
    End Sub

    Public Function GetNodeCount2() As Integer
        Return listaInternaElementi.Count
    End Function
    Public Sub ResetSelectedIndex(ByVal value As Integer)
    End Sub

    Private Function GetNodeAt(ByVal id As Integer) As TreeNode
        ' Returns Nothing for any index outside 0 to Count-1, so the index-based accessors below
        ' get Nothing for such an index and fail when they use the node.
        If id < 0 OrElse (id >= listaInternaElementi.Count) OrElse listaInternaElementi.Count = 0 Then Return Nothing
        Return listaInternaElementi(id)
    End Function

    Public Sub ClearAll()
        listaInternaElementi.Clear()
        listaLivelli.Clear()
        Me.Nodes.Clear()
    End Sub

    Public Sub ExpandAllNodes()
        Try
            ' Only the first root node is expanded and scrolled into view; with no nodes Nodes(0)
            ' throws, and the message goes to the log file instead.
            Me.Nodes(0).ExpandAll()
            Me.Nodes(0).EnsureVisible()
        Catch er As Exception
            PrintLine(ReportBuilder.LogFileNumber, StringTable.drh(1771171351) & er.Message)
        End Try

    End Sub

    Public Sub AddNode(ByVal text As String, ByVal par As Integer)
        Dim nd As New TreeNode
        nd.Text = text
        ' Name keeps the par argument as text; nothing in this class reads it back.
        nd.Name = CStr(par)
        listaInternaElementi.Add(nd)
        listaLivelli.Add(1)
        Me.Nodes.Add(nd)
    End Sub
    Public Function GetNodeText(ByVal index As Integer) As String
        Return listaInternaElementi(index).Text
    End Function
    Public Sub SetNodeText(ByVal index As Integer, ByVal value As String)
        listaInternaElementi(index).Text = value
    End Sub
    Public Function GetNodeOrder(ByVal index As Integer) As Integer
        Return listaLivelli(index)
    End Function
    Public Sub SetNodeOrder(ByVal index As Integer, ByVal value As Integer)
        listaLivelli(index) = value
        'gestione gerarchia
        Dim nodoFiglio As TreeNode = GetNodeAt(index)
        ' Example: with levels [1,2,2,1], SetNodeOrder(3,3) scans back from index 2, finds level 2
        ' < 3, and moves node 3 under node 2. If no earlier node has a lower level, the node stays
        ' where it is.
        For i As Integer = index - 1 To 0 Step -1
            If listaLivelli(i) < value Then
                Dim nodoPadre As TreeNode = GetNodeAt(i)
                ' The node is detached from its current collection before it is added to the new
                ' parent, because a TreeNode can sit in only one collection at a time.
                nodoFiglio.Remove()
                nodoPadre.Nodes.Add(nodoFiglio)
                Exit For
            End If
        Next
    End Sub
    Public Function IsNodeExpanded(ByVal index As Integer) As Boolean
        Return GetNodeAt(index).IsExpanded
    End Function
    Public Sub SetNodeExpanded(ByVal index As Integer, ByVal value As Boolean)
        If value Then
            GetNodeAt(index).Expand()
        Else
            GetNodeAt(index).Collapse()
        End If
    End Sub
    Public Function GetNodeTag(ByVal index As Integer) As Integer
        ' SetNodeTag stores the tag as a string, and CInt converts it back; an unset Tag (Nothing)
        ' converts to 0.
        Return CInt(GetNodeAt(index).Tag)
    End Function
    Public Sub SetNodeTag(ByVal index As Integer, ByVal value As Integer)
        GetNodeAt(index).Tag = CStr(value)
    End Sub
    Public Function GetNodeFullPath(ByVal index As Integer) As String
        ' FullPath joins the texts of the node and its ancestors with the control's PathSeparator.
        Return GetNodeAt(index).FullPath
    End Function

    Public Function HasChildNodes(ByVal index As Integer) As Boolean
        ' False counts only direct children, not deeper descendants.
        Return GetNodeAt(index).GetNodeCount(False) > 0
    End Function


End Class
