Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EditCoverHeaderPolicyForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents coverRightToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents coverJustifyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents headerToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents headerLeftToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel7 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents headerCenterToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel8 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents headerRightToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel9 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents headerJustifyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel10 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents policyToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel11 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents policyLeftToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel12 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents policyCenterToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel13 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents policyRightToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel14 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents policyJustifyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel15 As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' OpenFileDialog1 and ColorDialog1 are also single instances, shared by the logo browse
    ''' buttons and the two background colour buttons respectively.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' Only the cover and header sets have a warning label. The policy set has none.
    ''' </summary>
    Friend WithEvents coverWarningLabel As System.Windows.Forms.Label
    Friend WithEvents headerWarningLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents logoPolicyButton As System.Windows.Forms.Button
    Friend WithEvents PolicyLogoFileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PolicyIncludeLogoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' A reference to the application's MainForm, held rather than owned. Disposing this dialog
    ''' does not dispose it.
    ''' </summary>
    Private _mainForm As MainForm
    Private _entityName As String
    ''' <summary>
    ''' Separate node-text strings are kept for the cover and the header.
    ''' </summary>
    Private _nodeTextInCover As String
    Private _nodeTextInHeader As String
    Private _policyTitle As String
    Private _field As String

    ''' <summary>
    ''' _bodyText is held apart from the identity strings above it.
    ''' </summary>
    Private _bodyText As String

    ''' <summary>
    ''' One connection and one DataSet serve the four table groups below.
    ''' </summary>
    Private _cn As OleDbConnection
    Private _ds As DataSet
    Private _daPageStyle As OleDbDataAdapter
    Private _daPages As OleDbDataAdapter
    Private _daFontSet As OleDbDataAdapter
    Private _daLogo As OleDbDataAdapter

    ''' <summary>
    ''' Each DataTable is expected to belong to _ds, filled by its adapter. Edits stay in memory
    ''' until that adapter's Update is called.
    ''' </summary>
    Private _dtPageStyle As DataTable
    Private _dtPages As DataTable
    Private _dtFontSet As DataTable
    Private _dtLogo As DataTable

    ''' <summary>
    ''' An OleDbCommandBuilder generates INSERT, UPDATE and DELETE commands from its adapter's
    ''' SELECT. For that to work, the SELECT must cover a single table and return a primary key or
    ''' unique column. Without one, Update fails for changed rows.
    ''' </summary>
    Private _cbPageStyle As OleDbCommandBuilder
    Private _cbPages As OleDbCommandBuilder
    Private _cbFontSet As OleDbCommandBuilder
    Private _cbLogo As OleDbCommandBuilder

    ''' <summary>
    ''' These four fields use the same suffixes as the adapter, table and builder sets above:
    ''' PageStyle, Pages, FontSet and Logo.
    ''' </summary>
    Private _pageStyle As PageStyle
    Private _pages As Pages
    Private _fontset As FontSet
    Private _logo As Logo

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' Components are disposed only on an explicit Dispose call (disposing True), not from
            ' the finalizer. Otherwise they might already have been finalized. A form with no
            ' container-tracked components leaves components Nothing, which the null check covers.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the form's window handle and its child controls, so it must
            ' run last and on every path.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
