<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class taskPane_WhereOrder
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbWO_Field4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWO_Field3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWO_Field2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWO_Field1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFilter4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFilter3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFilter2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFilter1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemoveAllOrder As System.Windows.Forms.Button
    Friend WithEvents lbOrderBy As System.Windows.Forms.ListBox
    Friend WithEvents btnRemoveOrder As System.Windows.Forms.Button
    Friend WithEvents btnInsertOrder As System.Windows.Forms.Button
    Friend WithEvents lbOrderFields As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkFieldComp4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFieldComp3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFieldComp2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFieldComp1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnApplyAndRefresh As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents rtbWhere As System.Windows.Forms.RichTextBox
    Friend WithEvents chkAllColumns As System.Windows.Forms.CheckBox
    Friend WithEvents cmbWO_Field4_2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWO_Field3_2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWO_Field2_2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWO_Field1_2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFilter1_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFilter1 As System.Windows.Forms.TextBox
    Friend WithEvents pnlFilter1 As System.Windows.Forms.Panel
    Friend WithEvents pnlFilter4 As System.Windows.Forms.Panel
    Friend WithEvents txtFilter4 As System.Windows.Forms.TextBox
    Friend WithEvents pnlFilter3 As System.Windows.Forms.Panel
    Friend WithEvents txtFilter3 As System.Windows.Forms.TextBox
    Friend WithEvents pnlFilter2 As System.Windows.Forms.Panel
    Friend WithEvents txtFilter2 As System.Windows.Forms.TextBox
    Friend WithEvents btnFind1 As System.Windows.Forms.Button
    Friend WithEvents btnFind4 As System.Windows.Forms.Button
    Friend WithEvents btnFind3 As System.Windows.Forms.Button
    Friend WithEvents btnFind2 As System.Windows.Forms.Button
    Friend WithEvents picTGPLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pnlFilter1_2 As System.Windows.Forms.Panel
    Friend WithEvents btnFind1_2 As System.Windows.Forms.Button
    Friend WithEvents pnlFilter4_2 As System.Windows.Forms.Panel
    Friend WithEvents btnFind4_2 As System.Windows.Forms.Button
    Friend WithEvents txtFilter4_2 As System.Windows.Forms.TextBox
    Friend WithEvents pnlFilter3_2 As System.Windows.Forms.Panel
    Friend WithEvents btnFind3_2 As System.Windows.Forms.Button
    Friend WithEvents txtFilter3_2 As System.Windows.Forms.TextBox
    Friend WithEvents pnlFilter2_2 As System.Windows.Forms.Panel
    Friend WithEvents btnFind2_2 As System.Windows.Forms.Button
    Friend WithEvents txtFilter2_2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents dtPicker4_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtPicker3_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtPicker2_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtPicker1_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtPicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtPicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtPicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtPicker1 As System.Windows.Forms.DateTimePicker

    Private sqlConn As New System.Data.SqlClient.SqlConnection()
    Private sqlCmd As System.Data.SqlClient.SqlCommand
    Private sqlRdr As System.Data.SqlClient.SqlDataReader
    Private sList As New List(Of String)()
    Private sSLColumns() As String
    Private sPhysicalFieldNamesArray() As String
    Private sPhysicalTablesArray() As String
    Private sDisplayNamesArray() As String
    Private WDataTypes() As String
    Private bResizeBegin As Boolean = False
    Private bResizeEnd As Boolean = False
    Private SLDataTypes(,) As String
    Private sWhereJoin As String = "AND"

    Private Const CB_GETLBTEXTLEN As Integer = 329
    Private Const CB_SHOWDROPDOWN As Integer = 335
    Private Const CB_GETDROPPEDWIDTH As Integer = 351
    Private Const CB_SETDROPPEDWIDTH As Integer = 352

    Public Declare Ansi Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
End Class
