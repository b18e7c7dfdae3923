<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogReportCommand
    Inherits frmLogReportBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Query")
        Dim Run1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Run")
        Dim Run2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Run")
        Dim Properties1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim Properties2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim Export1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export")
        Dim Export2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export")
        Dim Columns1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Columns")
        Dim Columns2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Columns")
        Dim ExportToExcel1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExportToExcel")
        Dim ExportToExcel2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExportToExcel")
        Dim PrintPreview1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintPreview")
        Dim PrintPreview2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintPreview")
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmLogReportCommand_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.pnlQuery = New System.Windows.Forms.Panel
        Me.txtQuery = New System.Windows.Forms.TextBox
        Me.pnlLogType = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbLogTypes = New System.Windows.Forms.ComboBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.grdResults = New LogParserLizard.UltraWinGridHelpers.UltraGridWithRowAndColumnErrors
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlQuery.SuspendLayout()
        Me.pnlLogType.SuspendLayout()
        CType(Me.grdResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.Text = "Query"
        Properties1.InstanceProps.IsFirstInGroup = True
        Export1.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Run1, Properties1, Export1, Columns1, ExportToExcel1, PrintPreview1})
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.UltraToolbarsManager1.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraToolbarsManager1.ToolbarSettings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        Run2.SharedProps.Caption = "Run"
        Run2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Properties2.SharedProps.Caption = "Properties..."
        Properties2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Export2.SharedProps.Caption = "Export..."
        Export2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Columns2.SharedProps.Caption = "Columns..."
        Columns2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ExportToExcel2.SharedProps.Caption = "Export to Excel"
        ExportToExcel2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        PrintPreview2.SharedProps.Caption = "Print Preview"
        PrintPreview2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Run2, Properties2, Export2, Columns2, ExportToExcel2, PrintPreview2})
        '
        '_frmLogReportCommand_Toolbars_Dock_Area_Top
        '
        Me._frmLogReportCommand_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmLogReportCommand_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmLogReportCommand_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmLogReportCommand_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmLogReportCommand_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmLogReportCommand_Toolbars_Dock_Area_Top.Name = "_frmLogReportCommand_Toolbars_Dock_Area_Top"
        Me._frmLogReportCommand_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(464, 24)
        Me._frmLogReportCommand_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'pnlQuery
        '
        Me.pnlQuery.Controls.Add(Me.txtQuery)
        Me.pnlQuery.Controls.Add(Me.pnlLogType)
        Me.pnlQuery.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlQuery.Location = New System.Drawing.Point(0, 24)
        Me.pnlQuery.Name = "pnlQuery"
        Me.pnlQuery.Size = New System.Drawing.Size(464, 120)
        Me.pnlQuery.TabIndex = 2
        '
        'txtQuery
        '
        Me.txtQuery.AcceptsReturn = True
        Me.txtQuery.AcceptsTab = True
        Me.txtQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQuery.Multiline = True
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtQuery.TabIndex = 0
        '
        'pnlLogType
        '
        Me.pnlLogType.Controls.Add(Me.Label1)
        Me.pnlLogType.Controls.Add(Me.cmbLogTypes)
        Me.pnlLogType.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlLogType.Name = "pnlLogType"
        Me.pnlLogType.Size = New System.Drawing.Size(464, 28)
        Me.pnlLogType.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Log format"
        '
        'cmbLogTypes
        '
        Me.cmbLogTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogTypes.Location = New System.Drawing.Point(80, 4)
        Me.cmbLogTypes.Name = "cmbLogTypes"
        Me.cmbLogTypes.Size = New System.Drawing.Size(220, 21)
        Me.cmbLogTypes.TabIndex = 1
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 144)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(464, 3)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'grdResults
        '
        Me.grdResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdResults.Location = New System.Drawing.Point(0, 147)
        Me.grdResults.Name = "grdResults"
        Me.grdResults.Size = New System.Drawing.Size(464, 212)
        Me.grdResults.TabIndex = 4
        '
        'frmLogReportCommand
        '
        Me.Controls.Add(Me.grdResults)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlQuery)
        Me.Controls.Add(Me._frmLogReportCommand_Toolbars_Dock_Area_Top)
        ' The grid fills what the status bar of the base form leaves.
        Me.grdResults.BringToFront()
        Me.Name = "frmLogReportCommand"
        Me.Text = "New Query"
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlQuery.ResumeLayout(False)
        Me.pnlQuery.PerformLayout()
        Me.pnlLogType.ResumeLayout(False)
        CType(Me.grdResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmLogReportCommand_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents pnlQuery As System.Windows.Forms.Panel
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents pnlLogType As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbLogTypes As System.Windows.Forms.ComboBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents grdResults As LogParserLizard.UltraWinGridHelpers.UltraGridWithRowAndColumnErrors
End Class
