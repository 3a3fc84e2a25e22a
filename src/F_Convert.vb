<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_Convert
    Inherits System.Windows.Forms.Form

    'Wymaga programu Windows Form Designer.

    Friend WithEvents Column8 As Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Declared WithEvents, so each of these controls can be wired to handlers through Handles
    ''' clauses, and assigning a new instance to one of these fields moves those handlers onto the
    ''' new control.
    ''' </summary>
    Friend WithEvents Column9 As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox4 As Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As Windows.Forms.GroupBox
    Friend WithEvents lblPuth As Windows.Forms.Label
    Friend WithEvents Button3 As Windows.Forms.Button
    Friend WithEvents Button4 As Windows.Forms.Button
    Friend WithEvents tabView As Windows.Forms.TabPage
    ''' <summary>
    ''' A RichTextBox keeps formatted text; its Text property returns only the characters, while the
    ''' formatting codes are held in its Rtf property.
    ''' </summary>
    Friend WithEvents rtfView As Windows.Forms.RichTextBox
    Friend WithEvents GroupBox7 As Windows.Forms.GroupBox
    Friend WithEvents cmbFontExcel As Windows.Forms.ComboBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents Label5 As Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown exposes its Value as Decimal and keeps it clamped between Minimum and Maximum,
    ''' so a value read from it is already in range.
    ''' </summary>
    Friend WithEvents numFontSizeExcel As Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox6 As Windows.Forms.GroupBox
    Friend WithEvents tabZnak As Windows.Forms.TabPage
    Friend WithEvents grdZnak As Windows.Forms.DataGridView
    Friend WithEvents ToolStripButton1 As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripComboBox wraps an ordinary ComboBox inside the tool strip; its SelectedIndex is
    ''' -1 while nothing is chosen, so any code reading the selection must allow for that case.
    ''' </summary>
    Friend WithEvents cmbTab As Windows.Forms.ToolStripComboBox
    Friend WithEvents tsSSort As Windows.Forms.ToolStripButton
    ''' <summary>
    ''' DataGridViewTextBoxColumn cells hold their values as Object, and a cell that was never
    ''' filled returns Nothing, or DBNull when the grid is bound, so a check is needed before
    ''' converting it.
    ''' </summary>
    Friend WithEvents Column3 As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFormula As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSved As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSnaim As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSodjekt As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSlocal As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSshifr As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSprim As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSPuth As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsUp As Windows.Forms.ToolStripButton
    Friend WithEvents tsDown As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsAdd As Windows.Forms.ToolStripButton
    Friend WithEvents tsDel As Windows.Forms.ToolStripButton
    Friend WithEvents tsRedo As Windows.Forms.ToolStripButton
    Friend WithEvents tsUndo As Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Separators only divide groups of tool strip items visually and carry no click behaviour of
    ''' their own.
    ''' </summary>
    Friend WithEvents ToolStripSeparator7 As Windows.Forms.ToolStripSeparator

End Class
