Option Explicit On
Option Strict On

Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.IO
Imports System.Diagnostics
Imports System.Collections
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.DirectoryServices
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.Management


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblADsiteWarning As System.Windows.Forms.Label
    Friend WithEvents lnkADouWarning As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkADSiteWarning As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkADComputerWarning As System.Windows.Forms.LinkLabel
    Friend WithEvents lblADComputerWarning As System.Windows.Forms.Label
    Friend WithEvents colGroupDetail As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Same threading rules as the multicast worker. Both workers can run at once, so anything they
    ''' share is reached from two threads.
    ''' </summary>
    Friend WithEvents BackgroundWorkerSendUnicast As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkadvShowAtLogin As System.Windows.Forms.CheckBox
    Friend WithEvents lblAdvDisplayLogin As System.Windows.Forms.Label
    ''' <summary>
    ''' Value carries a time of day as well as a date. Compare its Date part when only the day
    ''' matters, or a message can count as expired earlier on the same day.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblAdvExpiresDate As System.Windows.Forms.Label
    Friend WithEvents chkadvCurrentLoginTargets As System.Windows.Forms.CheckBox
    Friend WithEvents chkadvDisplayEveryLogin As System.Windows.Forms.CheckBox
    Friend WithEvents butLogRecall As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents PanelDistDetail As System.Windows.Forms.Panel
    Friend WithEvents SplitContainerDistDetail As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabelPassed As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabelFailed As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButtonExportCSV As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstViewDistDetail As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblDistNodesInfo As System.Windows.Forms.Label

#Region "DECLARATIONS"

    ' Variables and declarations for the frmMain FORM.

    Public gsCurrentDomain As String
    Public gbIsADavailable As Boolean    ' indicate if AD is accessed, and active directory tab used
    Public giOUctr As Integer   ' how many OU's
    Public giOUusers As Integer   'how many users within OU
    Public giOUcomputers As Integer 'how many computers within OU....
    ''' <summary>
    ''' With Option Strict On, a String cannot be compared to an Integer without an explicit
    ''' conversion, so tests on this value must use the text form, such as "2", or convert it first.
    ''' </summary>
    Public gsTargetMode As String    ' this held an "int" value,, 0=nothing 1=individuals, 2=groups, 3=computers, 4=ous, 5=sites, 6=domains
    Public gbLoadingGroups As Boolean   ' is it processing groups from a selected OU?
    '---------------------------------------
    Public gbResendMessage As Boolean           ' use this boolean if opening a message from the log.


#Region "BALLOON methode parameters"
    ' -----CUSTOM BALLOON---STUFF-----
    Public gptMouseDown As Point            ' where on the titlebar was mouse clicked?
    Public gptMouseNow As Point             ' the mouse position on mouse_move
    Public gptMouseLast As Point            ' the last mouse position on mouse_move
    Public gptMouseUp As Point              ' where was it when the mouse goes up (drop it there).
    Public iXoff As Integer                 ' track X movements
    Public iYoff As Integer                 ' track Y movements
    Public gbMouseDown As Boolean           ' is the mouse clicked down right now (TRUE if it's down)
    Public gbIsDragging As Boolean          ' were you dragging the balloon right now?
#End Region

    '  ----LOS/MP3 counter----------

    '---------REGISTRATION VARS-------
    Public gsTermixID As String                 ' details from registration process
    Public gbIsRegistered As Boolean
    Public gbDidRegistrationError As Boolean    ' so only need to check during first registration process
    Public giDaysLeft As Integer

    '-----LICENSE ACTIVATION----------

    '----Enteprise license file data - only to be called on "inital load".

    ' Dealing with the MESSAGES (.msg) Stuff here
    Public gsCurrentFilePath As String          ' used to save message if overwriting, but NOT if "creating a new message"
    Public gsCurrentFileName As String
    Public gbHasDocumentChanged As Boolean
    Public gsPredefinedGroupFilePath As String
    Public gsMessageLogFilePath As String

    ' ********* IMPORTANT THIS IS THE VALUE FOR NUMBER Of ENTRIES TO BE SHOWN IN LIST.
    ' DOESN'T STORE HOW MANY RECORD ARE IN MESSAGE LOG TOTALS.
    ' To display all logs, just add the count.

    ' This save the name of the ".log" file currently selected - so it can be exported as well, and deleted
    ' if recalling a message
    Public gbRecallMsg As Boolean
    Public gsRecallMsgGUID As String


    ' following items for the moving balloon message
    Public gptFormStartPosition As Point    ' where user clicked on the "show balloon" button
    Public gptFormEndPosition As Point      'where user clicked on the "save & close dialog" button on the balloon


    '#########----------------
    ' globals for the network stuff
    ''' <summary>
    ''' Once built, this endpoint keeps the address and port it was given. Reassigning
    ''' gMulticastGroupAddress or giUDPDestPort afterwards does not change it, so it has to be
    ''' rebuilt.
    ''' </summary>
    Public gGroupEP As IPEndPoint                           'the destination (IP Address and port)
    ''' <summary>
    ''' While this client is open its socket keeps the local port bound. Opening another client on
    ''' the same non-zero source port fails with a SocketException unless address reuse is set on
    ''' the socket.
    ''' </summary>
    Public gUdpClient As System.Net.Sockets.UdpClient       ' the connection port thing.
    ''' <summary>
    ''' ArrayList stores items as Object, so under Option Strict On every item read back needs an
    ''' explicit CType or DirectCast to its real type before its members can be used.
    ''' </summary>
    Public gArrUnicastTargetList As ArrayList               ' holds the targets for unicast sending...
    ''' <summary>
    ''' These two DateTimes give the transfer time by subtraction, e.g. a start of 10:00:00.0 and a
    ''' finish of 10:00:12.5 give a TimeSpan of 12.5 seconds. A field that was never set holds
    ''' DateTime.MinValue, so a missing finish time makes the result hugely negative.
    ''' </summary>
    Public gTimeUnicastStart As DateTime                    ' setting this in the entry event of send button - to get transfer time of multicast too.
    Public gTimeUnicastFinish As DateTime


    'Global variables to hold values for displaying the message in the actul display form
    Public gsDistGuid As String

    '--------------------------------------------
    '--------Important Messaging Values-----------
    '--------------------------------------------

    ' the object guid = GUID of the domain object on the partiular machine.
    ' This is passed here, and compared to that in the incoming messages to ensure the right machine/user gets the message
    ' otherwise this containes blank values for testing only

    'Formatting of this message when sending and displaying.
    Public gMessageSettings As MessageSettings

#End Region

End Class
