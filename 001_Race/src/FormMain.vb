' Holds the main race form's state. Its field initializers build a logger, PC info, a message
' helper and event, lap-check and result objects that share con, plus data tables and paging
' counters. Instance initializers run in declaration order before the constructor body, so these
' objects exist before InitializeComponent creates the designer controls declared here. Dispose
' releases the designer's component container and then always hands off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private mLogger As New CLogger(mLicense, con, CLogger.AppCodeType.Race)
    Private mPCInfo As New CPCInfo


    ''' <summary>
    ''' Reads mPCInfo.CurrentCultureName, so it depends on mPCInfo being initialised first; that is
    ''' true only because mPCInfo is declared above, and moving this line above it would dereference
    ''' Nothing during construction.
    ''' </summary>
    Private mAddMgs As New CAddMsg(mPCInfo.CurrentCultureName, CAddMsg.AppCodeType.Race)
    ''' <summary>
    ''' Public, like mResult, so code outside the form can reach these objects; they are built with
    ''' the same con as mLogger and mLapList.
    ''' </summary>
    Public mEvent As New CEvent(con)
    Private mLapList As New CLapCheck(con)
    Public mResult As New CResult(con)
    ''' <summary>
    ''' All seven tables start empty and no columns are defined here.
    ''' </summary>
    Private dataTableMain As New DataTable
    Private dataTableBestResult As New DataTable
    Private dataTableBL0 As New DataTable
    Private dataTableBL1 As New DataTable
    Private dataTableBL2 As New DataTable
    Private dataTableNoise As New DataTable
    Private dataTableNoise0 As New DataTable
    ''' <summary>
    ''' Starts at 10 for every new form instance.
    ''' </summary>
    Private minToGo As Double = 10
    Private posList As New List(Of String)
    Private RaceNum As Integer = 1
    Private RaceNumMax As Integer
    ''' <summary>
    ''' Neither is given an initial value, so both start at zero until set elsewhere.
    ''' </summary>
    Private curPageNumber, maxPageNumber As Integer
    Private printLineCount As Integer = 50
    Friend WithEvents ToolStripMenuItemEditSession As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripLapCheckDriver As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemChangeTPN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPageResultTotal As System.Windows.Forms.TabPage
    Friend WithEvents ButtonResultTotalPrint As System.Windows.Forms.Button
    Friend WithEvents ComboBoxResultTotalClass As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxResultTotalRound As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridViewResultTotal As System.Windows.Forms.DataGridView
    Friend WithEvents PrintDocumentResult As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocumentResultTotal As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocumentMain As System.Drawing.Printing.PrintDocument
    Friend WithEvents ButtonPrintMain As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItemDeleteSession As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartBestLap As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartNoise As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TabPageLapChart As System.Windows.Forms.TabPage
    Friend WithEvents ButtonLapChartUpdate As System.Windows.Forms.Button
    Friend WithEvents TabPageGapChart As System.Windows.Forms.TabPage
    Friend WithEvents ButtonGapChartUpdate As System.Windows.Forms.Button
    Friend WithEvents ChartLap As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartChartGap As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TabPageResultTotalPoint As System.Windows.Forms.TabPage
    Friend WithEvents ButtonPrintResultTotalPoint As System.Windows.Forms.Button
    Friend WithEvents ButtonPointSummary As System.Windows.Forms.Button
    Friend WithEvents DataGridViewResultTotalPoint As System.Windows.Forms.DataGridView
    Friend WithEvents PrintDocumentResultTotalPoint As System.Drawing.Printing.PrintDocument
    Friend WithEvents ComboBoxPointRound As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxPointRoundEffective As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxPointResultTotalClass As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonPonitResultTotalCopy As System.Windows.Forms.Button
    Friend WithEvents ButtonResultTotalCopy As System.Windows.Forms.Button
    Friend WithEvents ButtonResultCopy As System.Windows.Forms.Button
    Friend WithEvents ButtonPointReGrouping As System.Windows.Forms.Button

    ''' <summary>
    ''' Field initializers have already run when this body starts, so InitializeComponent can rely
    ''' on them, but controls are Nothing until it returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), and the
            ' Nothing check covers forms whose designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

End Class
