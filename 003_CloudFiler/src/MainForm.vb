' Declares the controls and working fields of a Windows Forms main window: menu items and two
' context menu strips, buttons with a tooltip, drag and mouse tracking values, and holders for
' previewing documents through a PDF viewer control, Word and Excel interop, an OpenXML document,
' a Redemption mail item, a picture box and a rich text box. The only behaviour shown is Dispose,
' which frees the designer's component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these as WithEvents lets event handlers bind to them through Handles clauses, and
    ''' Friend makes them reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents SoftwareUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenReadOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPortalURL As System.Windows.Forms.Button
    Friend WithEvents ButtonSCM As System.Windows.Forms.Button
    Friend WithEvents ButtonSP As System.Windows.Forms.Button
    Friend WithEvents ButtonTopDocs As System.Windows.Forms.Button
    Friend WithEvents ToolTipButtons As System.Windows.Forms.ToolTip
    Friend WithEvents RefreshF5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator

#Region "MainForm Variables"

    'Global variable
    Const NOIMAGE As Integer = -1


    'System Variable


    Dim sRootNode As String
    Dim sDMRootNode As String
    Dim sMobileDeviceRootNode As String
    Dim sPhoneDeviceRootNode As String

    ''' <summary>
    ''' These three flags start as False, because Visual Basic initialises every Boolean field to
    ''' False.
    ''' </summary>
    Dim _bMouseDown As Boolean
    Dim _bMouseMoved As Boolean
    Dim _bMouseOutsideTreeView As Boolean

    'Variable to record last document id from selected row before update 

    'Variable used to store row index of selected row for grouping.

    Private oSystemSettingProcess As System.Diagnostics.Process

    'Mobile Device and Phone Device Paths

    Private _sCurMousePointer As Size
    ''' <summary>
    ''' Size and Rectangle are structures, so these fields start as empty values with zero width and
    ''' height rather than Nothing.
    ''' </summary>
    Private _sPrevMousePointer As Size
    Private _sDragSize As Size
    Private _oDragedRect As Rectangle
    Private _sSelectedFilenameToCopy As String
    Private _sSelectedFileToCopy As String

    'Declare Pdf Viewer Control
    Private oPdfView As pdfviewercontrol.pdfViewerControl
    Private openPdf As Integer

    Private oWordDoc As Microsoft.Office.Interop.Word.Document
    Private oWordApp As Microsoft.Office.Interop.Word.Application
    Private oExcelWorkBook As Microsoft.Office.Interop.Excel.Workbook
    Private oExcelApp As Microsoft.Office.Interop.Excel.Application
    Private oWordDocOpenXML As DocumentFormat.OpenXml.Wordprocessing.Document

    Private oMailItem As Redemption.RDOMail

    Private _bNoDocumentLoaded As Boolean
    Private _bDocumentLoaded As Boolean
    Private _bFileNotExists As Boolean

    ''' <summary>
    ''' This starts at 0, which is also the index of a real first row.
    ''' </summary>
    Private oRowIndexSelected As Integer

    ''' <summary>
    ''' Because these are WithEvents, assigning a new control to the field detaches its
    ''' Handles-bound handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Private WithEvents PreviewPictureBox As PictureBox
    Private WithEvents PreviewRichTextBox As RichTextBox
    Private oTooltip As ToolTip
    Private _mStartPoint As Point
    Private _mEndPoint As Point

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws, so
        ' the form's own resources are still released.
        Try
            ' disposing is False when the call comes from the finalizer, where managed objects
            ' must not be touched, and components stays Nothing if the designer never created a
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
