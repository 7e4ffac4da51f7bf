' Declares part of a Windows Forms user control: designer-managed text boxes, panels, buttons, a
' check box, a tab page and two data grids with their columns. It also declares an event, private
' fields for image names, a logo and web/FTP connection settings, and a set of integer constants.
Imports System.Drawing.Bitmap
Imports System.Data.SqlClient
Imports clsProcGenerales_DLL
Imports sSistemaAviFunciones
Imports clsBuscarPRO_DLL
Imports System.IO.Compression
Imports System.Net.Mail

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ucPaginaWeb
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Designer container for non-visual components. It stays Nothing until something is added to
    ''' it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events with Handles clauses. Assigning a
    ''' new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents txtQuienesSomos2 As System.Windows.Forms.TextBox
    Friend WithEvents txtQuienesSomos1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents txtOportunidades7 As System.Windows.Forms.TextBox
    Friend WithEvents txtOportunidades6 As System.Windows.Forms.TextBox
    Friend WithEvents txtOportunidades5 As System.Windows.Forms.TextBox
    Friend WithEvents txtOportunidades4 As System.Windows.Forms.TextBox
    Friend WithEvents txtOportunidades3 As System.Windows.Forms.TextBox
    Friend WithEvents txtOportunidades2 As System.Windows.Forms.TextBox
    Friend WithEvents btnBorrarO As System.Windows.Forms.Button
    Friend WithEvents btnEditarO As System.Windows.Forms.Button
    Friend WithEvents btnAgregarO As System.Windows.Forms.Button
    ''' <summary>
    ''' This grid's columns are the two declared right after it.
    ''' </summary>
    Friend WithEvents dgvOportunidades As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtOportunidades1 As System.Windows.Forms.TextBox
    Friend WithEvents tpNuestraHistoria As System.Windows.Forms.TabPage
    ''' <summary>
    ''' This grid has three columns, declared on the following lines.
    ''' </summary>
    Friend WithEvents dgvNuestraHistoria As System.Windows.Forms.DataGridView
    Friend WithEvents dgvNHId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvNHAño As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvNHLogros As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnBorrarNH As System.Windows.Forms.Button
    Friend WithEvents btnEditarNH As System.Windows.Forms.Button
    Friend WithEvents btnAgregarNH As System.Windows.Forms.Button
    Friend WithEvents chbNuestraHistoria As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Handlers must match the CerrarElControlEventHandler delegate signature. Raising the event
    ''' with no subscribers does nothing.
    ''' </summary>
    Public Event CerrarElControl As CerrarElControlEventHandler

    ''' <summary>
    ''' Unsized and Nothing until it is assigned or ReDim'd, so any read must check for Nothing
    ''' first.
    ''' </summary>
    Private ArrNImagenes() As String
    Private ImgLogotipo As String
    ''' <summary>
    ''' These four settings are plain strings and stay Nothing until assigned, including the FTP
    ''' password.
    ''' </summary>
    Private pPuertoTiendaWeb As String
    Private pPuertoFTPWeb As String
    Private pUsuarioFTPWeb As String
    Private pPasswordFTPWeb As String
    Private Const pRutaDeImagenesWebLocales As String = "imagenes"
    ''' <summary>
    ''' Seven consecutive codes from 0 to 6. A new code needs a value not already used so the codes
    ''' stay distinct.
    ''' </summary>
    Private Const tpLOGO As Integer = 0
    Private Const tpPE As Integer = 1
    Private Const tpID As Integer = 2
    Private Const tpQSyO As Integer = 3
    Private Const tpNH As Integer = 4
    Private Const tpADP As Integer = 5
    Private Const tpCYPDP As Integer = 6
End Class
