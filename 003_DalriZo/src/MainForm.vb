' Holds the form's menu items, separators, toolbar and its buttons, and one push button as Friend
' WithEvents fields of a partial Windows Forms class, so event handlers written elsewhere in the
' class can attach to them through Handles clauses. The fields stay Nothing until something
' assigns them. Because they are declared WithEvents, assigning a new control to one moves every
' Handles-bound handler from the old instance to the new one.
Imports System.Data.SqlServerCe
Imports System.Math
Imports System.Web.Mail

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

  ''' <summary>
  ''' Menu items raise their own Click events, so a handler can bind directly to each item by naming
  ''' its field.
  ''' </summary>
  Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents OpenWithdefaultEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents OpenFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents FilePropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DefinereportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents MarkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents SmartMarkerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents AllExceptOneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents UnmarkedGroupsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  ''' <summary>
  ''' Separators only divide groups of items visually and carry no behaviour, so they need no
  ''' handlers.
  ''' </summary>
  Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents SelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents InvertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ActionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents SaveSpaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents MoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ContentAndIndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents OnlineSupportForumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DalriZoWebSiteHttpDalriZonetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents EmailDalriZocsCyriliocomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TipsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents CheckUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents SubcribeDalriZoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents UpgradeToEnterpriseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents AboutDalriZoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents BuyNowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  ''' <summary>
  ''' The trailing 1 keeps this name distinct from BuyNowToolStripMenuItem; the two are separate
  ''' items, and renaming either means updating every Handles clause that refers to it.
  ''' </summary>
  Friend WithEvents BuyNowToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents GetDalriZoHomeFreeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents UpgradeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents UpgradeToEnterpriseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents Button1 As System.Windows.Forms.Button
  ''' <summary>
  ''' A ToolBarButton raises no click event of its own. A press is reported through the owning
  ''' ToolBar's ButtonClick event, whose arguments carry the button, so handlers identify it by
  ''' comparing it against fields such as this one.
  ''' </summary>
  Friend WithEvents TBtnSearchIn As System.Windows.Forms.ToolBarButton
  Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
  ''' <summary>
  ''' The form uses both the older ToolBar and the newer MenuStrip, so toolbar commands and menu
  ''' commands are wired through different event patterns.
  ''' </summary>
  Friend WithEvents tlbMain As System.Windows.Forms.ToolBar
  Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
  Friend WithEvents TBtnDownload As System.Windows.Forms.ToolBarButton
#End Region


End Class
