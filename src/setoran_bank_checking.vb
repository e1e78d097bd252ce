' Partial form class that holds per-instance state for the form's other members and releases
' designer components on disposal; the branch code is copied from the main menu's status label
' when each instance is created.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class setoran_bank_checking
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim item As ListViewItem
    Dim button, button_foto As Byte
    Dim id As String = ""
    Dim cek_valid As Boolean
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    Dim jumlah_record As Integer = 0
    Dim interval As Integer = 100
    Private commandsql_umum, commandsql_umumqount As String
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Read once during construction, before InitializeComponent runs, so later changes to that Tag
    ''' are not seen here.
    ''' </summary>
    Dim kode_branc As String = Menu_Utama.ToolStripStatusLabel5.Tag

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is still disposed if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
