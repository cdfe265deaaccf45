Partial Class ConditionBuilder
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents WorldTreeImages As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WorldTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents World As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents EditorPanel As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cdTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cColumnName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cOperator As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cValue1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cValue2 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ConditionTreeImages As System.Windows.Forms.ImageList
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cboColumns As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents cboOperators As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents cboColumnNames As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents ColumnsContainer As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents btnCreateCondition As System.Windows.Forms.Button
    Friend WithEvents btnRemoveCondition As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnSetToOR As System.Windows.Forms.Button
    Friend WithEvents btnSetToAND As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboShowSQLAs As System.Windows.Forms.ComboBox
    Friend WithEvents Value1PopupContainer As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents Value2PopupContainer As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddConditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ANDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ORToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveConditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnGetValues As System.Windows.Forms.Button
    Friend WithEvents GetFieldValuesFromDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboConditionType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnParameterWizard As System.Windows.Forms.Button

    Private WithEvents m_PopupTreeList As DevExpress.XtraTreeList.TreeList
    Private WithEvents m_PopupControlForTree As DevExpress.XtraEditors.PopupContainerControl
    Private WithEvents SQLEditor As DorbeTo.DorbeToControl
    Private WithEvents SQLEditorValue1 As DorbeTo.DorbeToControl
    Private WithEvents SQLEditorValue2 As DorbeTo.DorbeToControl
    Private WithEvents m_PopupControlValue1 As DevExpress.XtraEditors.PopupContainerControl
    Private WithEvents m_PopupControlValue2 As DevExpress.XtraEditors.PopupContainerControl
    Private WithEvents m_PopupValue1OKButton As System.Windows.Forms.Button
    Private WithEvents m_PopupValue2OKButton As System.Windows.Forms.Button

End Class
