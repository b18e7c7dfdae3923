<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogQueries
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents treeQueries As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlQuery As System.Windows.Forms.Panel
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmLogQueries_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmLogQueries_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmLogQueries_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmLogQueries_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbLogTypes As System.Windows.Forms.ComboBox
    Friend WithEvents btnProperties As Infragistics.Win.Misc.UltraButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogQueries))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Toolbar")
        Dim NewGroup1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGroup")
        Dim DeleteGroup1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteGroup")
        Dim NewQuery1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewQuery")
        Dim DeleteQuery1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteQuery")
        Dim NewQuery3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewQuery")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim NewGroup2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGroup")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DeleteQuery2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteQuery")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DeleteGroup2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteGroup")
        Me.treeQueries = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtQuery = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.pnlQuery = New System.Windows.Forms.Panel()
        Me.btnProperties = New Infragistics.Win.Misc.UltraButton()
        Me.cmbLogTypes = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmLogQueries_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmLogQueries_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmLogQueries_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmLogQueries_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.treeQueries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlQuery.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'treeQueries
        '
        Me.treeQueries.Dock = System.Windows.Forms.DockStyle.Left
        Me.treeQueries.Location = New System.Drawing.Point(0, 24)
        Me.treeQueries.Name = "treeQueries"
        Me.treeQueries.Size = New System.Drawing.Size(160, 329)
        Me.treeQueries.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(160, 24)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 329)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(65, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(296, 20)
        Me.txtName.TabIndex = 2
        '
        'txtQuery
        '
        Me.txtQuery.AcceptsReturn = True
        Me.txtQuery.AcceptsTab = True
        Me.txtQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuery.Location = New System.Drawing.Point(11, 93)
        Me.txtQuery.Multiline = True
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtQuery.Size = New System.Drawing.Size(350, 195)
        Me.txtQuery.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Title"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Query"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnOK.Appearance = Appearance1
        Me.btnOK.Location = New System.Drawing.Point(205, 294)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnCancel.Appearance = Appearance2
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(286, 294)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'pnlQuery
        '
        Me.pnlQuery.Controls.Add(Me.btnProperties)
        Me.pnlQuery.Controls.Add(Me.cmbLogTypes)
        Me.pnlQuery.Controls.Add(Me.Label3)
        Me.pnlQuery.Controls.Add(Me.txtName)
        Me.pnlQuery.Controls.Add(Me.txtQuery)
        Me.pnlQuery.Controls.Add(Me.Label1)
        Me.pnlQuery.Controls.Add(Me.Label2)
        Me.pnlQuery.Controls.Add(Me.btnOK)
        Me.pnlQuery.Controls.Add(Me.btnCancel)
        Me.pnlQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlQuery.Location = New System.Drawing.Point(163, 24)
        Me.pnlQuery.Name = "pnlQuery"
        Me.pnlQuery.Size = New System.Drawing.Size(373, 329)
        Me.pnlQuery.TabIndex = 7
        '
        'btnProperties
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnProperties.Appearance = Appearance3
        Me.btnProperties.Location = New System.Drawing.Point(265, 48)
        Me.btnProperties.Name = "btnProperties"
        Me.btnProperties.Size = New System.Drawing.Size(96, 23)
        Me.btnProperties.TabIndex = 9
        Me.btnProperties.Text = "Properties..."
        '
        'cmbLogTypes
        '
        Me.cmbLogTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogTypes.Location = New System.Drawing.Point(80, 48)
        Me.cmbLogTypes.Name = "cmbLogTypes"
        Me.cmbLogTypes.Size = New System.Drawing.Size(179, 21)
        Me.cmbLogTypes.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Log format"
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.Text = "Toolbar"
        NewQuery1.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewGroup1, DeleteGroup1, NewQuery1, DeleteQuery1})
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.UltraToolbarsManager1.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        NewQuery3.SharedProps.AppearancesSmall.Appearance = Appearance4
        NewQuery3.SharedProps.Caption = "New query"
        NewQuery3.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        NewGroup2.SharedProps.AppearancesSmall.Appearance = Appearance5
        NewGroup2.SharedProps.Caption = "New group"
        NewGroup2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        DeleteQuery2.SharedProps.AppearancesSmall.Appearance = Appearance6
        DeleteQuery2.SharedProps.Caption = "Delete query..."
        DeleteQuery2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        DeleteGroup2.SharedProps.AppearancesSmall.Appearance = Appearance7
        DeleteGroup2.SharedProps.Caption = "Delete group..."
        DeleteGroup2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageOnlyOnToolbars
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewQuery3, NewGroup2, DeleteQuery2, DeleteGroup2})
        '
        '_frmLogQueries_Toolbars_Dock_Area_Left
        '
        Me._frmLogQueries_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmLogQueries_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._frmLogQueries_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmLogQueries_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmLogQueries_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 24)
        Me._frmLogQueries_Toolbars_Dock_Area_Left.Name = "_frmLogQueries_Toolbars_Dock_Area_Left"
        Me._frmLogQueries_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 329)
        Me._frmLogQueries_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmLogQueries_Toolbars_Dock_Area_Right
        '
        Me._frmLogQueries_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmLogQueries_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._frmLogQueries_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmLogQueries_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmLogQueries_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(536, 24)
        Me._frmLogQueries_Toolbars_Dock_Area_Right.Name = "_frmLogQueries_Toolbars_Dock_Area_Right"
        Me._frmLogQueries_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 329)
        Me._frmLogQueries_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmLogQueries_Toolbars_Dock_Area_Top
        '
        Me._frmLogQueries_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmLogQueries_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmLogQueries_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmLogQueries_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmLogQueries_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmLogQueries_Toolbars_Dock_Area_Top.Name = "_frmLogQueries_Toolbars_Dock_Area_Top"
        Me._frmLogQueries_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(536, 24)
        Me._frmLogQueries_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmLogQueries_Toolbars_Dock_Area_Bottom
        '
        Me._frmLogQueries_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmLogQueries_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._frmLogQueries_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmLogQueries_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmLogQueries_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 353)
        Me._frmLogQueries_Toolbars_Dock_Area_Bottom.Name = "_frmLogQueries_Toolbars_Dock_Area_Bottom"
        Me._frmLogQueries_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(536, 0)
        Me._frmLogQueries_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'frmLogQueries
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(536, 353)
        Me.Controls.Add(Me.pnlQuery)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.treeQueries)
        Me.Controls.Add(Me._frmLogQueries_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmLogQueries_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmLogQueries_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmLogQueries_Toolbars_Dock_Area_Bottom)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogQueries"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log Parser Queries"
        CType(Me.treeQueries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlQuery.ResumeLayout(False)
        Me.pnlQuery.PerformLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
