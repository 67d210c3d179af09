Imports Microsoft.Office.Interop
Imports System.IO
Imports Microsoft.Office.Interop.Outlook



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class frmParent
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects must not be touched. The components container is Nothing if the designer
            ' added no components that need disposal.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Calling the base Dispose in Finally means the form still frees its window handle
            ' even if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboHow As System.Windows.Forms.ComboBox
    Friend WithEvents txtWhy As System.Windows.Forms.TextBox
    Friend WithEvents txtWho As System.Windows.Forms.TextBox
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtWhen As System.Windows.Forms.TextBox
    Friend WithEvents lvwPaper As System.Windows.Forms.ListView
    Friend WithEvents cmdSaveEntry As System.Windows.Forms.Button
    Friend WithEvents cmdClearEntry As System.Windows.Forms.Button
    Friend WithEvents pnlNextPrev As System.Windows.Forms.Panel
    Friend WithEvents cmdNext As System.Windows.Forms.PictureBox
    Friend WithEvents cmdPrevious As System.Windows.Forms.PictureBox
    Friend WithEvents lblCurrencyRate As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgMail As System.Windows.Forms.PictureBox
    Friend WithEvents imgSave As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents imgActions As System.Windows.Forms.PictureBox
    Friend WithEvents imgPrint As System.Windows.Forms.PictureBox

    ' these denote the settings for the user's log in
    Private MyUserName As String
    Private MyPassword As String

    Private blUserName As Boolean
    Private blPassword As Boolean

    ''' <summary>
    ''' These fields hold COM references into the Excel workbook. The Excel objects they point to
    ''' stay referenced for as long as these fields keep them.
    ''' </summary>
    Private rgTarget As Excel.Range
    Private rgWhatList As Excel.Range

    Private strWhichList As String
    Private strWhatList As String
    Private strHowList As String
    Private iFound As Integer


    Private Cell As Excel.Range
    Private rgThis As Excel.Range
    Private rgFound As Excel.Range

    ' denotes the number of the transaction entry that the user has reached.  Used in the 'navigation' feature in the form
    Private iNo As Integer
    ''' <summary>
    ''' In VB.NET a Long is 64-bit, so this value is wider than the Integer counters around it.
    ''' </summary>
    Private lAcctID As Long

    Private blReceipt As Boolean

    Private blCantSave As Boolean

    Private sListName As String

    Private rgColourOptions As Excel.Range      ' variable to hold the range on the hidden reference sheet containing ColourIntensity options.
    Private rgSelectedColour As Excel.Range     ' variable to hold the range on the hidden reference sheet containing ColourIntensity options.
    Private iColour As Integer          ' integer to hold the colour Intensity option selected.
    Private NoColours As Integer        ' variable to hold the number of colour Intensity options.
    Private RowCntr As Integer     ' integer variable to help loop thru' the spreadsheet containing the reference information.
    Private ColCntr As Integer     ' integer variable to help loop thru' the spreadsheet containing the reference information.
    Private lvwItem As ListViewItem         ' entry in the listview
    ''' <summary>
    ''' This array is Nothing until it is assigned, so reading it before then raises a
    ''' NullReferenceException.
    ''' </summary>
    Private strArr() As String  ' array of strings

    Private sFrequency As String        ' variable for the reporting period

    ''' <summary>
    ''' These hold colours as plain Integer values rather than Color structures.
    ''' </summary>
    Private AppColour1 As Integer     ' the first colour for the application
    Private AppColour2 As Integer     ' the second colour for the application
    Private AppColour3 As Integer     ' the third colour for the application
    Private AppColour4 As Integer
    Private AppColour5 As Integer

    Private iFrom As Integer
    Private iTo As Integer

    Private SelectedReportRange As Excel.Range

    Private sTemp As String          ' a ttemporary string just to hold information, used in constructing potential romors

    ''' <summary>
    ''' Boolean fields start as False, so the form is not treated as loading until this flag is set
    ''' explicitly.
    ''' </summary>
    Private blInitialising As Boolean   ' if true then it is in the process of loading
    Private blListEntriesView As Boolean   ' if true then the list of entries is being viewed

    Private rgReports As Excel.Range        ' range containing the reportsList

    ''' <summary>
    ''' The Outlook objects are COM references too. They stay referenced until the fields are
    ''' cleared or the form is released.
    ''' </summary>
    Private OLApp As Outlook.Application
    Private miOL As Outlook.MailItem
    Private recptOL As Outlook.Recipient
    Private sBody As String                     ' mail message
    Private sSubject As String      ' mail subject line
    Private sAttachmentFile As String      ' file attachment (if required)
    Private sEMailAddress As String         ' email address to send to

    Private CW As Integer           ' width of Control bar
    Private CH As Integer           ' height
    Private IW As Integer           ' width of icon
    Private IH As Integer           ' height

    ''' <summary>
    ''' This is Nothing until a column has been chosen for sorting.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader  ' Used to store the current sortingcolum
    Private isActivated As Boolean  ' stores whether the window is active
    ''' <summary>
    ''' The extended width is 557 wider than the standard width (1066 - 509).
    ''' </summary>
    Private Const EXTENDED_WIDTH As Integer = 1066
    Private Const STANDARD_WIDTH As Integer = 509
    Private Const STANDARD_HEIGHT As Integer = 473
End Class
