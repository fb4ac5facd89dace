' Declares the main form's toolbar buttons, splitters, a status-strip label and a timer as
' event-bound fields that the form's other partial files use.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlServerCe
Imports System.Threading
Imports VB = Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Web

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
#Region "Component variables"
#Region "Definitions"


    ''' <summary>
    ''' Being WithEvents, each field lets MainForm methods attach handlers through Handles clauses.
    ''' </summary>
    Friend WithEvents TBtnMark As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBtnSS As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBtnExport As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBtnVersion As System.Windows.Forms.ToolBarButton
    Friend WithEvents Splitter5 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents Separator As System.Windows.Forms.ToolBarButton
    Friend WithEvents InstantSearchCancelButton As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless its SynchronizingObject is
    ''' set.
    ''' </summary>
    Friend WithEvents CheckDefaultDownloadTimer As System.Timers.Timer


#End Region
#End Region
End Class
