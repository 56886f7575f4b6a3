Imports System.Windows.Forms
Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Public Class tmenu
    Inherits System.Windows.Forms.Form

    Private WinConn As New Odbc.OdbcConnection     'Windows
    Private PConn As New Odbc.OdbcConnection       'Plog
    Private VIPConn As New Odbc.OdbcConnection     'VIPLog DB Connection
    Private MDBConn As New OleDb.OleDbConnection   'Ms Access Database connection used for VIP Database
    Private SQL2Conn As New Odbc.OdbcConnection    'Sql2 Schedule Data on County Server

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only on an explicit Dispose, because from the finalizer other managed objects may
            ' already be gone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is still cleaned up even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
