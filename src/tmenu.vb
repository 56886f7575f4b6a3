' Declares the tmenu form's menu entries and its working state. The menu entries are WithEvents
' ToolStripMenuItem and ToolStripSeparator fields. The other fields hold user and query text, ODBC
' and OLE DB commands and readers, and a resource manager with a culture. Because the fields are
' WithEvents, any method of the class can attach to their events with a Handles clause. The other
' fields are class-level, so every method of the form shares one copy of each.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class tmenu
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each item reachable from anywhere in the assembly. WithEvents binds Handles
    ''' clauses to whatever object the field currently holds, so assigning a new item or Nothing
    ''' moves or drops those handlers.
    ''' </summary>
    Friend WithEvents Come03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Come04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Although named like menu items, the ToolStripMenuItemN fields are ToolStripSeparator, so a
    ''' loop that casts every entry to ToolStripMenuItem fails on them.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Sale02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Adjust02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Adjust03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Adjust04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents adjust05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TakeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Take01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Take02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Take03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Take04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents System04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents System05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents System06ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents System07ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Take05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Data04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Data06ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data07ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents data08ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Keyin04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Keyin05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front041ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The field is spelled From042, unlike its Front neighbours, and every reference has to use
    ''' that spelling.
    ''' </summary>
    Friend WithEvents From042ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front051ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front052ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front07ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front071ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front072ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front073ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front074ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front08ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents System12ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Take05ToolStripMenuItem1 is a separate object from Take05ToolStripMenuItem, so settings or
    ''' handlers on one do not carry over to the other.
    ''' </summary>
    Friend WithEvents Take05ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front124ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Take06ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire19ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day054ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day055ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' This is the only Public non-control field, so other forms can read or set it. It starts as
    ''' False until assigned.
    ''' </summary>
    Public vbQUITE As Boolean
    ''' <summary>
    ''' A class-level Dim is Private, so these values are visible to this form's methods only and
    ''' persist between calls.
    ''' </summary>
    Dim Result As MsgBoxResult
    Dim UserID As String
    Dim LogDay As String
    ''' <summary>
    ''' OpertorKind keeps this spelling; references must match it exactly.
    ''' </summary>
    Dim OpertorKind As String
    Dim SQL As String
    ''' <summary>
    ''' Each reader field holds one open result at a time. Assigning a new reader without closing
    ''' the old one leaves the old one open on its connection.
    ''' </summary>
    Dim rs1 As System.Data.Odbc.OdbcDataReader
    Dim rs2 As System.Data.Odbc.OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConnCom As System.Data.Odbc.OdbcCommand
    Dim Winrs As System.Data.Odbc.OdbcDataReader
    Dim PCOINStr As String
    Dim pConnCom As System.Data.Odbc.OdbcCommand
    Dim Pcrs As System.Data.Odbc.OdbcDataReader
    Dim VIPCARDStr As String
    Dim VIPConnCom As System.Data.Odbc.OdbcCommand
    ''' <summary>
    ''' VIPrs is typed as an OLE DB reader while VIPConnCom is an ODBC command, so VIPrs can only
    ''' take a reader from an OleDbCommand such as MDBCom.
    ''' </summary>
    Dim VIPrs As System.Data.OleDb.OleDbDataReader
    Dim MDBStr As String
    Dim MDBCom As System.Data.OleDb.OleDbCommand
    Dim Mrs As System.Data.OleDb.OleDbDataReader
    Dim SQL2ConnCom As System.Data.Odbc.OdbcCommand
    Dim INtranet2Str As String
    ''' <summary>
    ''' RM and CI are Nothing until assigned. Resource lookups such as RM.GetString(name, CI) must
    ''' run only after both are set.
    ''' </summary>
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
End Class
