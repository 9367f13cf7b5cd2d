Partial Class FormMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBoxInterface As System.Windows.Forms.ComboBox
    Friend WithEvents ColumnScanSortColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColumnScanSortDirection As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents LabelScanBackground As System.Windows.Forms.Label
#Region " Page Network "

    Friend WithEvents TabPageNetwork As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewNetworkStatus As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBoxSettingsNetwork As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxNetworkUrl As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNetworkTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ListBoxNetwork As System.Windows.Forms.ListBox
    Friend WithEvents DataGridViewNetworkRate As System.Windows.Forms.DataGridView

#End Region

#Region " Page Log "


    Friend WithEvents TabPageLog As System.Windows.Forms.TabPage
    Friend WithEvents ListBoxDebug As System.Windows.Forms.ListBox
    Friend WithEvents CheckBoxDebug As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxNetworkDebug As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label

#End Region

#Region " Page Search "


    Friend WithEvents TabPageSearch As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewSearch As System.Windows.Forms.DataGridView
    Friend WithEvents ListBoxSearch As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxSearchFound As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxSearchSignal As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabelSearch As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ButtonSearch As System.Windows.Forms.Button
    Friend WithEvents GroupBoxSettingsSearch As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSearchTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Column47 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column39 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column44 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column41 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column45 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column40 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column42 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column46 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSearchRevisit As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxSearchDebug As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelScanNoData As System.Windows.Forms.Label
    Friend WithEvents LabelSearchNoData As System.Windows.Forms.Label
    Friend WithEvents Column32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column35 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column49 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column34 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column37 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column51 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn

#End Region


End Class
