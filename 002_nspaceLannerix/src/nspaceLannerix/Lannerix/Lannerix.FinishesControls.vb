Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods of this class attach to the label's events with a Handles clause,
    ''' and assigning a new Label to this field moves those handlers to the new control; like any
    ''' reference field, it holds Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents ExtraLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' These unqualified control types compile only because System.Windows.Forms is imported at
    ''' project level; this file does not import it.
    ''' </summary>
    Friend WithEvents MainSplitContainer As SplitContainer
    Friend WithEvents VatInfoPictureBox As PictureBox
    Friend WithEvents ManufacturerPictureBox As PictureBox
    Friend WithEvents ManufacturerDataLabel As Label
    ''' <summary>
    ''' EntityFinishesPanel and FinishesPanel are FlowLayoutPanels, so controls added to them are
    ''' placed one after another in flow order rather than at fixed positions.
    ''' </summary>
    Friend WithEvents EntityFinishesPanel As FlowLayoutPanel
    Friend WithEvents FinishesLabel As Label
    Friend WithEvents WidthLabel As Label
    Friend WithEvents DepthLabel As Label
    Friend WithEvents DetailPanel As Panel
    Friend WithEvents CloseFinishesPanelButton As Button
    Friend WithEvents SecondaryPanel As Panel
    Friend WithEvents FinishesPanel As FlowLayoutPanel
    Friend WithEvents AllFinishesPanel As Panel
    Friend WithEvents UpdateBudgetButton As Button
    Friend WithEvents FirstFlowPanel As FlowLayoutPanel
    Friend WithEvents OptionsLabel As Label
    Friend WithEvents DiscountAmountTextBox As TextBox
    Friend WithEvents CustomerCodeTextBox As TextBox
    ''' <summary>
    ''' These menu items sit among the form controls, and Friend scope lets other code in the same
    ''' assembly reach them.
    ''' </summary>
    Friend WithEvents PointsMenuItem As ToolStripMenuItem
    Friend WithEvents SpecialAmountMenuItem As ToolStripMenuItem
    Friend WithEvents UserPanel As Panel
    Friend WithEvents UserPictureBox As PictureBox
    Friend WithEvents UserLabel As Label
    Friend WithEvents AmountInPointsMenuItem As ToolStripMenuItem
    Friend WithEvents StatusLabel2 As Label
End Class
End Namespace
