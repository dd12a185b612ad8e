Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports system.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form still releases its window handle and child controls
        ' even if disposing the component container throws.
        Try
            ' components stays Nothing when the designer added no non-control components, so it
            ' must be checked; when disposing is False, managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the partial class bind to these controls; assigning a new
    ''' instance to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ファイル As System.Windows.Forms.MenuStrip
    Friend WithEvents 終了 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 画像ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents 巡回ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 確定処理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents 印刷ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 領域表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 領域再表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

    Private form2Instance As Form2
    Private form3Instance As Form3
    Dim Coutdata As Integer
    Dim mycolor() As String
    ''' <summary>
    ''' With no As clause, this field is typed Object and takes any value.
    ''' </summary>
    Dim mypass
    Dim mypath As String
    Dim bmp As Bitmap
    ''' <summary>
    ''' With no As clause, this field is typed Object and takes any value.
    ''' </summary>
    Dim password
    Dim 出発地点名 As String
    ''' <summary>
    ''' The start coordinates are held as String, so they must be converted before any numeric use.
    ''' </summary>
    Dim 出発緯度 As String
    Dim 出発経度 As String

    Private columnID As ColumnHeader
    Private columnIDO As ColumnHeader
    Private columnKeido As ColumnHeader
    Private columngyo As ColumnHeader

End Class
