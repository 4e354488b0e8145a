' Partial Windows Forms class holding the form's designer-managed part. It declares the form's
' labels, text boxes, combo boxes, buttons, grids and a group box as WithEvents fields, plus a
' components container that is released on disposal and a few integer fields. The constructor
' calls InitializeComponent.
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Net.Sockets

Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormEvent
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs if releasing the
        ' components throws.
        Try
            ' Components are released only on an explicit Dispose (disposing is True), and only
            ' when a container was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls.
    ''' </summary>
    Friend WithEvents Label22 As Label
    Friend WithEvents TextBoxFinalDriversA As TextBox
    Friend WithEvents ComboBoxCPRaceType As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFinalRaceType As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxQFRaceType As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxNoQF As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNoCP As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDriverDelete As Button
    Friend WithEvents ButtonDriverEdit As Button
    Friend WithEvents ButtonDriverAdd As Button
    Friend WithEvents DataGridViewCPDriver As DataGridView
    Friend WithEvents DataGridViewQFDriver As DataGridView
    Friend WithEvents DataGridViewFinalDriver As DataGridView
    Friend WithEvents TextBoxNoCPDriver As TextBox
    Friend WithEvents TextBoxNoQFDriver As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents ButtonEventEdit As Button
    Friend WithEvents ButtonEventAdd As Button
    Friend WithEvents LabelDriverNum As Label
    Friend WithEvents ButtonEventDelete As Button
    Friend WithEvents ButtonHeatEditQF As Button
    Friend WithEvents ButtonHeatEditCP As Button
    Friend WithEvents ButtonHeatEditFinal As Button
    Friend WithEvents ButtonResultSend As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents ButtonResultDelete As Button

    ''' <summary>
    ''' Declaring these with Dim at class level makes them Private to the form, and each starts at
    ''' 0.
    ''' </summary>
    Dim DriverListLineNo As Integer
    Dim DriverListColNo As Integer

    Dim DriverListI As Integer
    Dim DriverListJ As Integer
    Dim DriverListK As Integer
    Dim DriverListRaceNum As Integer

    ''' <summary>
    ''' InitializeComponent runs before any other construction work.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
