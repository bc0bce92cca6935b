' Declares the form's controls, a per-instance list of FileData and two counters that both start
' at 0, and handles construction and disposal. The constructor runs InitializeComponent, and
' Dispose releases the shared components container before the base form cleans up.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Diagnostics.Eventing
Imports System.Drawing.Imaging
Imports CircularProgressBar
Imports Xceed.Wpf.Toolkit
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNuevaRequisicion
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses, and
    ''' rebinds them whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents Button1 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label9 As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents Label10 As Label
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents Label11 As Label
    Friend WithEvents pctFirmaSolic As PictureBox
    Friend WithEvents Button6 As Button
    Friend WithEvents pctFirmaAutori As PictureBox
    Friend WithEvents pctFirmaCompra As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label12 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblMessage As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents btnArchivosPartida As Button
    Friend WithEvents Label15 As Label

    ''' <summary>
    ''' Starts empty for each new form instance.
    ''' </summary>
    Dim selectedFiles As New List(Of FileData)()


    Dim isMaterialEmpaque = 0
    Dim isNotMaterialEmpaque = 0

    ''' <summary>
    ''' The WithEvents fields are Nothing until assigned, so InitializeComponent runs first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees MyBase.Dispose runs even if releasing components throws.
        Try
            ' With disposing False (finalizer path), managed components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
