' Provides a dialog for maintaining saved log queries, held in a dsQueries dataset as groups and
' queries and shown as a two-level tree of group nodes with query child nodes. Load reads
' Queries.xml from the startup folder, or from its parent folder, and LoadQueries then builds the
' tree. Later structural changes edit the dataset, accept the changes, and then either rebuild the
' tree or add a single node. Selecting a query node copies its row into the name, type and text
' editors through m_CurrentQuery, and leaving that node or pressing OK copies the editors back. OK
' writes the whole dataset back to XML after keeping a .bak copy.
Imports AlreLor.Win

Public Class frmLogQueries

    ''' <summary>
    ''' Serves both as the Tag of query nodes and as the prefix of their Key, which is this text
    ''' followed by the QueryId, so "query" plus 12 gives "query12"; stripping the prefix length
    ''' recovers the id.
    ''' </summary>
    Private c_QueryNodeTag As String = "query"
    ''' <summary>
    ''' Same role for group nodes: the key is this text followed by QueryGroupId, and NewQuery,
    ''' DeleteGroup and AfterLabelEdit strip it to find the group row.
    ''' </summary>
    Private c_GroupNodeTag As String = "group"

    Private m_dsQueries As dsQueries
    ''' <summary>
    ''' Row whose values the editors currently show; Nothing while a group or no node is selected.
    ''' BeforeSelect and OK write the editors back into it and then reset it, so editor changes
    ''' reach the dataset only through those two paths.
    ''' </summary>
    Private m_CurrentQuery As dsQueries.QueriesRow = Nothing

#Region "Event handlers"

    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
        ' Cancelling here stops the toolbar list dropdown from ever opening.
        e.Cancel = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            ' Commits the editor values for the open query, since no BeforeSelect runs when the
            ' dialog closes with a query still selected.
            If m_CurrentQuery IsNot Nothing Then
                m_CurrentQuery.QueryName = txtName.Text.Trim
                m_CurrentQuery.QueryType = cmbLogTypes.SelectedIndex
                m_CurrentQuery.Query = txtQuery.Text
                m_CurrentQuery = Nothing
            End If

            ' Under a debugger the dataset is also written one folder above the startup path, the
            ' fallback location Load reads from, after copying any existing file to a .bak that is
            ' overwritten each time.
            If Debugger.IsAttached Then
                If System.IO.File.Exists(Application.StartupPath() & "\..\Queries.xml") Then
                    System.IO.File.Copy(Application.StartupPath() & "\..\Queries.xml", Application.StartupPath() & "\..\Queries.xml.bak", True)
                End If
                m_dsQueries.WriteXml(Application.StartupPath() & "\..\" & "\Queries.xml")
            End If

            ' The copy is taken before WriteXml replaces the file, so the previous saved set
            ' survives one save.
            If System.IO.File.Exists(Application.StartupPath() & "\Queries.xml") Then
                System.IO.File.Copy(Application.StartupPath() & "\Queries.xml", Application.StartupPath() & "\Queries.xml.bak", True)
            End If
            m_dsQueries.WriteXml(Application.StartupPath() & "\" & "Queries.xml")

            ' Only reached when every write succeeded; after an exception the dialog stays open.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try

    End Sub

    Private Sub frmLogQueries_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load

        m_dsQueries = New dsQueries()

        LoadQueryTypes()

        ' The startup folder wins over its parent; if neither file exists the dataset stays empty
        ' and the tree shows no groups.
        If System.IO.File.Exists(Application.StartupPath() & "\Queries.xml") Then
            m_dsQueries.ReadXml(Application.StartupPath() & "\Queries.xml")
        ElseIf System.IO.File.Exists(Application.StartupPath() & "\..\Queries.xml") Then
            m_dsQueries.ReadXml(Application.StartupPath() & "\..\Queries.xml")
        End If

        LoadQueries()

        ' No node is selected yet, so the editors start disabled and cleared, matching the group
        ' branch of AfterSelect.
        cmbLogTypes.Enabled = False
        btnProperties.Enabled = False
        txtQuery.Enabled = False
        txtName.Enabled = False
        cmbLogTypes.SelectedIndex = -1
        txtQuery.Text = ""
        txtName.Text = ""
        ' Label editing is switched on for the whole tree, but BeforeLabelEdit cancels it for
        ' everything except group nodes.
        treeQueries.Override.LabelEdit = Infragistics.Win.DefaultableBoolean.True

        UpdateToolbar()

    End Sub

    Private Sub treeQueries_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles treeQueries.AfterSelect

        Try

            UpdateToolbar()

            ' With no new selection the editors keep what they showed, while BeforeSelect has
            ' already detached m_CurrentQuery from them.
            If e.NewSelections.Count = 0 Then Return

            If e.NewSelections(0).Tag = c_QueryNodeTag Then
                cmbLogTypes.Enabled = True
                btnProperties.Enabled = True
                txtQuery.Enabled = True
                txtName.Enabled = True
                ' Finds the row from the node key: key "query7" becomes the filter "QueryId=7",
                ' and the first match is taken.
                m_CurrentQuery = m_dsQueries.Queries.Select("QueryId=" & e.NewSelections(0).Key.Substring(c_QueryNodeTag.Length))(0)
                txtName.Text = m_CurrentQuery.QueryName
                ' QueryType holds a combo position, matching the index order in which
                ' LoadQueryTypes fills the list.
                cmbLogTypes.SelectedIndex = m_CurrentQuery.QueryType
                txtQuery.Text = m_CurrentQuery.Query
            Else
                m_CurrentQuery = Nothing
                cmbLogTypes.Enabled = False
                btnProperties.Enabled = False
                txtQuery.Enabled = False
                txtName.Enabled = False
                cmbLogTypes.SelectedIndex = -1
                txtQuery.Text = ""
                txtName.Text = ""
            End If

        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try

    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        Try

            Select Case e.Tool.Key
                Case "NewQuery"
                    If treeQueries.SelectedNodes IsNot Nothing AndAlso treeQueries.SelectedNodes.Count > 0 Then
                        Dim f_Node As Infragistics.Win.UltraWinTree.UltraTreeNode = treeQueries.SelectedNodes(0)
                        If f_Node IsNot Nothing AndAlso f_Node.Tag = c_GroupNodeTag Then
                            ' New queries go only into the selected group; with a query or nothing
                            ' selected this case does nothing, matching the disabled NewQuery
                            ' tool.
                            Dim f_NewQ As dsQueries.QueriesRow = m_dsQueries.Queries.NewRow()
                            f_NewQ.BeginEdit()
                            f_NewQ.QueryName = "New Query"
                            f_NewQ.QueryGroupId = CInt(f_Node.Key.Substring(c_GroupNodeTag.Length))
                            f_NewQ.QueryType = 0
                            f_NewQ.Query = ""
                            f_NewQ.EndEdit()
                            m_dsQueries.Queries.Rows.Add(f_NewQ)
                            ' AcceptChanges commits the new row at once, and its QueryId then
                            ' builds the node key; the dataset reaches disk only through the XML
                            ' write on OK.
                            m_dsQueries.AcceptChanges()
                            Dim f_QNode As New Infragistics.Win.UltraWinTree.UltraTreeNode
                            f_QNode.Key = c_QueryNodeTag & f_NewQ.QueryId
                            f_QNode.Text = f_NewQ.QueryName
                            f_QNode.Tag = c_QueryNodeTag
                            f_Node.Nodes.Add(f_QNode)
                            ' Expands the group holding the new node, then selects and activates
                            ' the node so it becomes the current one.
                            f_QNode.RootNode.Expanded = True
                            f_QNode.Selected = True
                            treeQueries.ActiveNode = f_QNode
                        End If
                    End If
                Case "NewGroup"
                    ' Groups can be added whatever is selected; the node is appended at the root
                    ' without rebuilding the tree.
                    Dim f_NewG As dsQueries.QueryGroupsRow = m_dsQueries.QueryGroups.NewRow()
                    f_NewG.BeginEdit()
                    f_NewG.QueryGroupName = "New group"
                    f_NewG.EndEdit()
                    m_dsQueries.QueryGroups.Rows.Add(f_NewG)
                    m_dsQueries.AcceptChanges()
                    Dim f_GNode As New Infragistics.Win.UltraWinTree.UltraTreeNode
                    f_GNode.Key = c_GroupNodeTag & f_NewG.QueryGroupId
                    f_GNode.Text = f_NewG.QueryGroupName
                    f_GNode.Tag = c_GroupNodeTag
                    treeQueries.Nodes.Add(f_GNode)
                Case "DeleteQuery"
                    If XMsgBox.Confirm(Me, "Are you really sure that you want to delete this query?") = XMsgBox.XMsgBoxResults.YES Then
                        If treeQueries.SelectedNodes IsNot Nothing AndAlso treeQueries.SelectedNodes.Count > 0 Then
                            Dim f_Node As Infragistics.Win.UltraWinTree.UltraTreeNode = treeQueries.SelectedNodes(0)
                            If f_Node IsNot Nothing AndAlso f_Node.Tag = c_QueryNodeTag Then
                                ' Looks the row up by the id in the node key, as AfterSelect does.
                                Dim f_OldQ As dsQueries.QueriesRow = m_dsQueries.Queries.Select("QueryId=" & f_Node.Key.Substring(c_QueryNodeTag.Length))(0)
                                f_OldQ.Delete()
                                m_dsQueries.AcceptChanges()
                                ' The deleted query was the open one, so OK and Properties no
                                ' longer reach its row.
                                m_CurrentQuery = Nothing
                                btnProperties.Enabled = False
                                ' Rebuilds the tree from the dataset, which no longer holds the
                                ' row once AcceptChanges has removed it.
                                LoadQueries()
                            End If
                        End If
                    End If
                Case "DeleteGroup"
                    If XMsgBox.Confirm(Me, "Are you really sure that you want to delete this group?") = XMsgBox.XMsgBoxResults.YES Then
                        If treeQueries.SelectedNodes IsNot Nothing AndAlso treeQueries.SelectedNodes.Count > 0 Then
                            Dim f_Node As Infragistics.Win.UltraWinTree.UltraTreeNode = treeQueries.SelectedNodes(0)
                            If f_Node IsNot Nothing AndAlso f_Node.Tag = c_GroupNodeTag Then
                                Dim f_OldG As dsQueries.QueryGroupsRow = m_dsQueries.QueryGroups.Select("QueryGroupId=" & f_Node.Key.Substring(c_GroupNodeTag.Length))(0)
                                Dim f_OldQ As dsQueries.QueriesRow
                                ' Queries of the group are deleted before the group itself, so no
                                ' query row is left pointing at a missing group; LoadQueries would
                                ' never show such rows, since it only lists queries under existing
                                ' groups.
                                For Each f_OldQ In m_dsQueries.Queries.Select("QueryGroupId=" & f_OldG.QueryGroupId)
                                    f_OldQ.Delete()
                                Next
                                f_OldG.Delete()
                                m_dsQueries.AcceptChanges()
                                LoadQueries()
                            End If
                        End If
                    End If
            End Select

        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try

    End Sub

    Private Sub treeQueries_AfterLabelEdit(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.NodeEventArgs) Handles treeQueries.AfterLabelEdit

        Dim f_Node As Infragistics.Win.UltraWinTree.UltraTreeNode = e.TreeNode

        If f_Node IsNot Nothing AndAlso f_Node.Tag = c_GroupNodeTag Then
            Dim f_Group As dsQueries.QueryGroupsRow = m_dsQueries.QueryGroups.Select("QueryGroupId=" & f_Node.Key.Substring(c_GroupNodeTag.Length))(0)
            ' Only group names are stored from the tree; query names come from the name box
            ' instead.
            f_Group.QueryGroupName = e.TreeNode.Text
        End If

    End Sub

    Private Sub treeQueries_BeforeLabelEdit(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.CancelableNodeEventArgs) Handles treeQueries.BeforeLabelEdit

        Dim f_Node As Infragistics.Win.UltraWinTree.UltraTreeNode = e.TreeNode

        ' Query nodes cannot be renamed in the tree because BeforeSelect rewrites their text from
        ' txtName.
        If f_Node Is Nothing OrElse f_Node.Tag <> c_GroupNodeTag Then
            e.Cancel = True
            XMsgBox.Error(Me, "You can edit only group names.")
        End If

    End Sub

    Private Sub treeQueries_BeforeSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.BeforeSelectEventArgs) Handles treeQueries.BeforeSelect

        ' Runs before the selection moves, while SelectedNodes still holds the node being left, so
        ' that node and its row receive the editor values.
        If m_CurrentQuery Is Nothing Then Return

        If treeQueries.SelectedNodes.Count = 0 Then Return

        Dim f_Node As Infragistics.Win.UltraWinTree.UltraTreeNode = treeQueries.SelectedNodes(0)

        If f_Node IsNot Nothing AndAlso f_Node.Tag = c_QueryNodeTag Then
            ' Keeps the tree label in step with a name typed in the editor.
            f_Node.Text = txtName.Text.Trim
        End If

        m_CurrentQuery.QueryName = txtName.Text.Trim
        m_CurrentQuery.QueryType = cmbLogTypes.SelectedIndex
        m_CurrentQuery.Query = txtQuery.Text
        ' Reset so AfterSelect either loads the next row fresh or leaves Nothing when a group is
        ' chosen.
        m_CurrentQuery = Nothing

    End Sub

    Private Sub btnProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProperties.Click

        Try

            ' The button is enabled only while a query is open, so m_CurrentQuery is set here.
            Dim f_frmLogProperties As New frmQueryProperties()

            'Set query type
            f_frmLogProperties.QueryType = cmbLogTypes.SelectedIndex

            'Set existing properties
            If Not m_CurrentQuery.IsOptionsNull Then
                f_frmLogProperties.QueryProperties = m_CurrentQuery.Options
            Else
                f_frmLogProperties.QueryProperties = ""
            End If

            ' Options change only when the properties dialog returns OK; a cancel leaves the
            ' stored string as it was.
            If f_frmLogProperties.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'Save existing properties
                m_CurrentQuery.Options = CType(f_frmLogProperties.QueryProperties, String)
            End If
            f_frmLogProperties.Dispose()

        Catch ex As Exception
            MyAppContext.HandleException(ex)
        End Try

    End Sub

#End Region

#Region "Helper methods"

    Private Sub LoadQueryTypes()

        cmbLogTypes.Items.Clear()

        Dim lit As LogParser.LogInputTypes
        ' Items follow the order Enum.GetValues returns, and the saved QueryType is the list
        ' index, so reordering or inserting enum members would shift which type a stored query
        ' shows.
        For Each Log As Integer In [Enum].GetValues(GetType(LogParser.LogInputTypes))
            lit = DirectCast(Log, LogParser.LogInputTypes)
            cmbLogTypes.Items.Add(EnumDescriptionAttribute.GetEnumDescription(lit))
        Next

    End Sub

    Private Sub LoadQueries()

        Dim f_Node As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim f_SubNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim f_Query As dsQueries.QueriesRow
        Dim f_SubQ As dsQueries.QueryGroupsRow

        treeQueries.Nodes.Clear()

        ' Each group becomes a root node and every query is scanned once per group, so queries
        ' whose group id matches no group are left out of the tree.
        For Each f_SubQ In m_dsQueries.QueryGroups
            f_SubNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
            f_SubNode.Key = c_GroupNodeTag & f_SubQ.QueryGroupId
            f_SubNode.Text = f_SubQ.QueryGroupName
            f_SubNode.Tag = c_GroupNodeTag
            For Each f_Query In m_dsQueries.Queries
                If f_Query.QueryGroupId = f_SubQ.QueryGroupId Then
                    f_Node = New Infragistics.Win.UltraWinTree.UltraTreeNode()
                    f_Node.Key = c_QueryNodeTag & f_Query.QueryId
                    f_Node.Text = f_Query.QueryName
                    f_Node.Tag = c_QueryNodeTag
                    f_SubNode.Nodes.Add(f_Node)
                End If
            Next
            treeQueries.Nodes.Add(f_SubNode)
        Next

        ' Everything is expanded because the rebuilt tree starts with no expansion state.
        treeQueries.ExpandAll()

    End Sub

    Private Sub UpdateToolbar()
        ' Three toolbar states: nothing selected allows only a new group, a group also allows a
        ' new query and deleting the group, and a query allows deleting that query.
        If treeQueries.SelectedNodes IsNot Nothing AndAlso treeQueries.SelectedNodes.Count > 0 Then
            Dim f_Node As Infragistics.Win.UltraWinTree.UltraTreeNode = treeQueries.SelectedNodes(0)
            If f_Node Is Nothing Then
                Me.UltraToolbarsManager1.Tools("NewGroup").SharedProps.Enabled = True
                Me.UltraToolbarsManager1.Tools("DeleteGroup").SharedProps.Enabled = False
                Me.UltraToolbarsManager1.Tools("NewQuery").SharedProps.Enabled = False
                Me.UltraToolbarsManager1.Tools("DeleteQuery").SharedProps.Enabled = False
            Else
                ' A tag that matches neither constant leaves the tools as they were.
                Select Case CType(f_Node.Tag, String)
                    Case c_GroupNodeTag
                        Me.UltraToolbarsManager1.Tools("NewGroup").SharedProps.Enabled = True
                        Me.UltraToolbarsManager1.Tools("DeleteGroup").SharedProps.Enabled = True
                        Me.UltraToolbarsManager1.Tools("NewQuery").SharedProps.Enabled = True
                        Me.UltraToolbarsManager1.Tools("DeleteQuery").SharedProps.Enabled = False
                    Case c_QueryNodeTag
                        Me.UltraToolbarsManager1.Tools("NewGroup").SharedProps.Enabled = True
                        Me.UltraToolbarsManager1.Tools("DeleteGroup").SharedProps.Enabled = False
                        Me.UltraToolbarsManager1.Tools("NewQuery").SharedProps.Enabled = False
                        Me.UltraToolbarsManager1.Tools("DeleteQuery").SharedProps.Enabled = True
                End Select
            End If
        Else
            Me.UltraToolbarsManager1.Tools("NewGroup").SharedProps.Enabled = True
            Me.UltraToolbarsManager1.Tools("DeleteGroup").SharedProps.Enabled = False
            Me.UltraToolbarsManager1.Tools("NewQuery").SharedProps.Enabled = False
            Me.UltraToolbarsManager1.Tools("DeleteQuery").SharedProps.Enabled = False
        End If
    End Sub

#End Region

End Class
