' Declares the controls of a Windows Forms window as fields of a partial form class: text boxes
' for contact, address, notes and search input, plus labels, buttons, menu items, tabs, radio
' buttons, pictures and a panel. Every field is Friend WithEvents. Handlers written with Handles
' clauses can therefore bind to these controls, and code in the same assembly can reach them. Each
' field stays Nothing until a control instance is assigned to it.
Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region "Declarations--"
    '' Form Item Declarations
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new TextBox to it detaches any Handles-bound
    ''' handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FileMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Shadows is required because Form already has a CancelButton property. Through this class the
    ''' name resolves to this Button field. Code holding a plain Form reference still reaches the
    ''' inherited property, which sets the button triggered by Escape.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents FirstTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SecondTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ResetButton2 As System.Windows.Forms.Button
    Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ZipTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondOptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdOptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents ThumbnailPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents IconLabel As System.Windows.Forms.Label
#End Region
End Class
End Namespace
