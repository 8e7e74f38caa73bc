Imports Microsoft
Imports Microsoft.Web.WebView2
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Office.Tools
Imports System.Windows.Forms.Form
Imports System.Windows.Forms
Imports System.IO.Pipes
Imports System.Security
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Net.Http
Imports System.Net.Http.Headers

Partial Public Class RibTitaniumGP
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    '''<summary>
    '''Required designer variable.
    '''</summary>
    Private components As System.ComponentModel.IContainer

#Region "Properties"

    Public Event IsEnabled As EventHandler

    Public fAddinGetGP As New clsUDFunctions
    '///////////////////////////////////////////////////////////////

    Private LastConfigCheck As Date = Now


    '//////////////////////////////////////////////////////////////
    ' APP SERVER OPTIONS  
    '//////////////////////////////////////////////////////////////
    ' Calls to server that are non-sql need an app server listener
    Dim serverThread As New Thread(AddressOf StartNamedPipe)
    'The pipe thread is started as a background thread, so it does not keep Excel
    'from closing
    Dim CanCloseThreadNow As Boolean = False
    Dim frm1 As New Form()
    '//////////////////////////////////////////////////////////////

#End Region

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method when Just My Code is on.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New calls this class's own parameterless constructor, so InitializeComponent
        ' always runs before the ribbon is added to the container.
        MyClass.New()

        '''//////////////////////////////////////////////////////////////////////////////////////////////
        '''<summary>Required for Windows.Forms Class Composition Designer support</summary>
        '''//////////////////////////////////////////////////////////////////////////////////////////////
        If (container IsNot Nothing) Then
            ' Once added, the container disposes this ribbon when the container itself is
            ' disposed.
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' RibbonBase must be built with the add-in's ribbon factory. That factory comes from the
        ' generated Globals class, so the ribbon cannot be created outside the add-in.
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    '''<summary>
    '''Is called when this component is disposed, Release all the resource being used
    '''</summary>
    '''<param name="disposing"></param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base class is always disposed, even if disposing the
        ' components throws.
        Try
            ' When disposing is False, the call comes from the finalizer, and other managed
            ' objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
