' Declares the main window as a Windows Forms form and holds its menu items, separators, buttons,
' labels, masked and plain text boxes, scroll bar, grid, combo box and printing components as
' WithEvents fields visible across the assembly, so any Handles clause naming one of these fields
' stays attached to whichever object the field currently holds.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each WithEvents field is Nothing until assigned. Assigning an object attaches every
    ''' Handles-clause handler for that field, and reassigning first detaches them from the old
    ''' object, so swapping a control at run time keeps its handlers while setting the field to
    ''' Nothing stops them.
    ''' </summary>
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstButton As System.Windows.Forms.Button
    Friend WithEvents SecondButton As System.Windows.Forms.Button
    Friend WithEvents ThirdButton As System.Windows.Forms.Button
    Friend WithEvents FourthButton As System.Windows.Forms.Button
    Friend WithEvents FifthButton As System.Windows.Forms.Button
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A MaskedTextBox restricts typing to its Mask, and what its Text returns depends on its
    ''' TextMaskFormat, so code reading this box and the other masked entry boxes gets mask-shaped
    ''' text rather than free input.
    ''' </summary>
    Friend WithEvents EntryBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents SixthButton As System.Windows.Forms.Button
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents SecondEntryBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents SeventhButton As System.Windows.Forms.Button
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdEntryBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents EighthButton As System.Windows.Forms.Button
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents FourthEntryBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents NinthButton As System.Windows.Forms.Button
    Friend WithEvents FourthLabel As System.Windows.Forms.Label
    Friend WithEvents FifthEntryBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TenthButton As System.Windows.Forms.Button
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend WithEvents SixthEntryBox As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' This field's name matches the type System.Windows.Forms.ScrollBar, so inside MainForm the
    ''' bare name ScrollBar means this VScrollBar field and the type has to be written fully
    ''' qualified.
    ''' </summary>
    Friend WithEvents ScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents EleventhButton As System.Windows.Forms.Button
    Friend WithEvents SixthLabel As System.Windows.Forms.Label
    Friend WithEvents SeventhEntryBox As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' A DataGridView raises its cell and selection events only while attached through this field,
    ''' so replacing the grid object moves any Handles-clause handlers onto the new grid.
    ''' </summary>
    Friend WithEvents ResultGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TwelfthButton As System.Windows.Forms.Button
    Friend WithEvents SeventhLabel As System.Windows.Forms.Label
    Friend WithEvents SelectorCombo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Plain TextBox fields, unlike the masked entry boxes, accept any typed text, so values read
    ''' from them carry no format guarantee.
    ''' </summary>
    Friend WithEvents NoteBox As System.Windows.Forms.TextBox
    Friend WithEvents ThirteenthButton As System.Windows.Forms.Button
    Friend WithEvents ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EighthEntryBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DetailBox As System.Windows.Forms.TextBox
    Friend WithEvents ValueBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountBox As System.Windows.Forms.TextBox
    Friend WithEvents DateBox As System.Windows.Forms.TextBox
    Friend WithEvents RemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents ReportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecentMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArchiveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LanguageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThemeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' PrintDocument raises PrintPage once per page, and a handler wired through this field must
    ''' set HasMorePages to True to receive another page. This field's name also shadows the
    ''' PrintDocument type inside the class.
    ''' </summary>
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The preview dialog draws whatever PrintDocument its Document property refers to, so it shows
    ''' pages only after that property is set. Like the fields above, this name shadows its own type
    ''' within MainForm.
    ''' </summary>
    Friend WithEvents PrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
End Class
