' Declares the main window form: its constructor, its disposal of designer components, its menu,
' toolbar, dialog, print and timer controls, and a handful of private fields. Each control is held
' in a Friend WithEvents field. Any method that names one of these fields in a Handles clause is
' therefore attached to that control's events, and assigning a new object to the field moves those
' handlers to the new instance. The constructor must run InitializeComponent before any of these
' fields are read, since until then they are Nothing.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent builds and assigns the controls, so code placed after this call can rely
    ''' on them and code placed before it cannot.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Form releases its window handle and child controls even
        ' if disposing the component container throws.
        Try
            ' Components are released only on an explicit Dispose, not when called from the
            ' finalizer, where managed objects may already be gone; the Nothing check covers a
            ' form whose designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets other code in the same assembly reach these controls directly, not just this
    ''' form.
    ''' </summary>
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents Tool1010 As ToolStripButton
    Friend WithEvents toolGeneral As ToolStripButton
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents toolStripSeparator As ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As ToolStripSeparator
    Friend WithEvents toolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuSetup As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuAwards As ToolStripMenuItem
    Friend WithEvents GeneralAwardsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AwardsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConfigureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents toolOMISS As ToolStripButton
    Friend WithEvents tool070 As ToolStripButton
    Friend WithEvents ExportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ADIFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ACLogToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HamRadioNationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OMISSToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClubToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents toolRefreshData As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolEPC As ToolStripButton
    Friend WithEvents ToolSearch As ToolStripButton
    Friend WithEvents HamRadioDeluxeToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents DatabaseSearchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Timer1 As Timer
    Friend WithEvents CSVToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CSVDisplayedFieldsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveSearchQueryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents UsedListsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TenTenUsedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TenTenAddtoUsedListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents TenTenViewUsedListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents FixedWidthDisplayedFieldsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripSeparator
    Friend WithEvents ExportUsedListToolStripMenuItem As ToolStripMenuItem

#Region "Variable Declarations"

    Private oStringFormat As StringFormat
    Private oStringFormatComboBox As StringFormat
    Private oButton As Button
    Private oCheckbox As CheckBox
    Private oComboBox As ComboBox

    ''' <summary>
    ''' Short limits these counters to 32767, so a width, row position or page number beyond that
    ''' would raise an overflow in Visual Basic's checked arithmetic.
    ''' </summary>
    Private nTotalWidth As Short
    Private nRowPos As Short
    Private NewPage As Boolean
    Private nPageNo As Short
    ''' <summary>
    ''' Header and sUserName start as Nothing rather than an empty string, so any read before
    ''' assignment must handle Nothing.
    ''' </summary>
    Private Header As String = Nothing
    Private sUserName As String = Nothing

#End Region

End Class
