Partial Class FormMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents IZTop As AxAxTable.AxCtrl
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents SplitterMain As System.Windows.Forms.Splitter
    Friend WithEvents ToolStripIZTop As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripIZBottom As System.Windows.Forms.ToolStrip
    Friend WithEvents CMenuItemShowDataContainerAtTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenuItemShowDatacontainerAtBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CMenuItemMoveDataContainerUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenuItemMoveDataContainerDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenuItemCopyPropertyValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoIZTop As System.Windows.Forms.Label
    Friend WithEvents InfoIZBottom As System.Windows.Forms.Label
    Friend WithEvents MenuItemEditDataSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSaveProjectCopyAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ilTreeIcons As System.Windows.Forms.ImageList
    Friend WithEvents ilListIcons As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuProject As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuProperty As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SplitterInfoZoom As System.Windows.Forms.Splitter
End Class
