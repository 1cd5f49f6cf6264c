' Declares the controls for one part of a partial Windows Forms class as Friend WithEvents fields:
' buttons, text boxes, labels, panels, layout panels, a list view with column headers, progress
' bars, picture boxes, a notify icon, a combo box, a check box and a context menu with two items.
' Each field stays Nothing until it is assigned, so using one earlier raises a
' NullReferenceException. Because they are WithEvents, any handler declared with Handles on a
' field follows whichever control is currently assigned to it, and reassigning the field moves
' those handlers to the new control.
Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

    Friend WithEvents newDepositButton As System.Windows.Forms.Button
    Friend WithEvents totalDepositTextBox As System.Windows.Forms.TextBox
    Friend WithEvents totalPendingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents twelfthLabel As System.Windows.Forms.Label
    Friend WithEvents eleventhLabel As System.Windows.Forms.Label
    Friend WithEvents eleventhPanel As System.Windows.Forms.Panel
    Friend WithEvents depositTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' The four ColumnHeader fields below show in this list view only after they are added to its
    ''' Columns collection, since declaring them does not attach them.
    ''' </summary>
    Friend WithEvents factoryOrdersListView As System.Windows.Forms.ListView
    Friend WithEvents idColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents quoteNumberColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents summaryColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents orderDateColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents lineHeaderTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents moveLineDownButton As System.Windows.Forms.Button
    Friend WithEvents moveLineUpButton As System.Windows.Forms.Button
    Friend WithEvents tenthPanel As System.Windows.Forms.Panel
    Friend WithEvents secondPanel As System.Windows.Forms.Panel
    Friend WithEvents firstPanel As System.Windows.Forms.Panel
    Friend WithEvents thirteenthPanel As System.Windows.Forms.Panel
    Friend WithEvents companyDataLabel As System.Windows.Forms.Label
    Friend WithEvents lockUserLabel As System.Windows.Forms.Label
    Friend WithEvents offerConfirmedPanel As System.Windows.Forms.Panel
    Friend WithEvents twelfthPanel As System.Windows.Forms.Panel
    Friend WithEvents printDepositsButton As System.Windows.Forms.Button
    Friend WithEvents newQuoteButton As System.Windows.Forms.Button
    Friend WithEvents deleteDepositButton As System.Windows.Forms.Button
    Friend WithEvents fourteenthPanel As System.Windows.Forms.Panel
    Friend WithEvents secondFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents loadPricesPanel As System.Windows.Forms.Panel
    Friend WithEvents entityLabel As System.Windows.Forms.Label
    Friend WithEvents pricesProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents manufacturerNameLabel As System.Windows.Forms.Label
    Friend WithEvents pricesProgressBar3 As System.Windows.Forms.ProgressBar
    Friend WithEvents sixteenthPanel As System.Windows.Forms.Panel
    Friend WithEvents fourthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents fifthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents quoteCodeTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A NotifyIcon is a component rather than a control, so it appears in the system tray instead
    ''' of on the form and is not disposed through the form's Controls collection; its icon stays
    ''' visible until it is hidden or disposed.
    ''' </summary>
    Friend WithEvents notifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents addPromotionsButton As System.Windows.Forms.Button
    Friend WithEvents promotionsComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The two menu item fields below appear in this strip only once added to its Items collection.
    ''' </summary>
    Friend WithEvents hideColumnsContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents parametricMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents specialMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents promotionsPanel As System.Windows.Forms.Panel
    Friend WithEvents promotionsCheckBox As System.Windows.Forms.CheckBox
End Class
End Namespace
