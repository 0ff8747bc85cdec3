' Declares the state of a partial Windows Forms form class, whose other partial parts are combined
' with this one at compile time. It holds public fields for a cancel flag and an email body
' string, an event, a Server reference, and the designer-style controls. Controls declared
' WithEvents can have their events handled through Handles clauses.
#Region "Imports"
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Reflection.Assembly
Imports System.Management
Imports System.Environment
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.DateAndTime
Imports BraneRix.Module1
Imports ValrelixWebHost.AccountMngrClient
Imports System.Text
Imports ValrelixWebHost.MatrixInfo
Imports System.Security.Cryptography
Imports ValrelixWebHost.Server
#End Region


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEvalutation
    Inherits System.Windows.Forms.Form

#Region "DECLARATION"

    Public CancelFlag As Boolean
    Public strEmail_Body As String

    ''' <summary>
    ''' Subscribers receive this only when a RaiseEvent StringOK call runs, with arguments shaped by
    ''' the StringOKEventHandler delegate.
    ''' </summary>
    Public Event StringOK As StringOKEventHandler
#End Region
#Region "Global Declaration"

    ''' <summary>
    ''' Declared without New, so this stays Nothing until something assigns it, and members called
    ''' on it before then throw NullReferenceException.
    ''' </summary>
    Public s As ValrelixWebHost.Server
#End Region

    ''' <summary>
    ''' Designer-pattern container meant to track non-visual components for disposal together with
    ''' the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox18 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents PnlCdKey As System.Windows.Forms.Panel
    Friend WithEvents txtOrg As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CmbReffered As System.Windows.Forms.ComboBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtRefferedSource As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents PictureBox21 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents PnlCon As System.Windows.Forms.Panel
    Friend WithEvents PictureBox20 As System.Windows.Forms.PictureBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the button-style name, this is a PictureBox, so any click handling goes through its
    ''' Click event rather than a Button's.
    ''' </summary>
    Friend WithEvents btnProceed2StartDTL As System.Windows.Forms.PictureBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox

End Class
