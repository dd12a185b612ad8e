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
        ' Base Dispose runs in Finally, so the form is released even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.ファイル = New System.Windows.Forms.MenuStrip()
        Me.ファイル関連 = New System.Windows.Forms.ToolStripMenuItem()
        Me.画像ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.印刷ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.巡回ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.確定処理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.領域表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.領域再表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.ファイル.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 65)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(907, 613)
        Me.WebBrowser1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.ListView1)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Location = New System.Drawing.Point(910, 65)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(227, 613)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "巡回"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 12)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "担当者"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(60, 15)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(160, 20)
        Me.ComboBox1.TabIndex = 1
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(6, 41)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(214, 19)
        Me.DateTimePicker1.TabIndex = 2
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Location = New System.Drawing.Point(6, 66)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(214, 520)
        Me.ListView1.TabIndex = 3
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 592)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(23, 12)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "0件"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "ID"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(100, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "施設名称"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(100, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "施設住所"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(360, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "情報1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(360, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "情報２"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(555, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "備考1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(555, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "備考２"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(755, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "備考３"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(755, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "備考４"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(955, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "緯度経度"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(21, 28)
        Me.Label1.MaximumSize = New System.Drawing.Size(75, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(2, 14)
        Me.Label1.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(1010, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(2, 14)
        Me.Label2.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(332, 150)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(0, 12)
        Me.Label14.TabIndex = 14
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(155, 26)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(200, 19)
        Me.TextBox1.TabIndex = 15
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(155, 45)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(200, 19)
        Me.TextBox2.TabIndex = 16
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(400, 26)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(150, 19)
        Me.TextBox3.TabIndex = 17
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(400, 45)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(150, 19)
        Me.TextBox4.TabIndex = 18
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(600, 26)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(150, 19)
        Me.TextBox5.TabIndex = 19
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(600, 45)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(150, 19)
        Me.TextBox6.TabIndex = 20
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(800, 26)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(150, 19)
        Me.TextBox7.TabIndex = 21
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(800, 45)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(150, 19)
        Me.TextBox8.TabIndex = 22
        '
        'ファイル
        '
        Me.ファイル.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイル関連, Me.巡回ToolStripMenuItem, Me.領域表示ToolStripMenuItem})
        Me.ファイル.Location = New System.Drawing.Point(0, 0)
        Me.ファイル.Name = "ファイル"
        Me.ファイル.Size = New System.Drawing.Size(1137, 26)
        Me.ファイル.TabIndex = 23
        Me.ファイル.Text = "MenuStrip1"
        '
        'ファイル関連
        '
        Me.ファイル関連.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.画像ToolStripMenuItem, Me.印刷ToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.ファイル関連.Name = "ファイル関連"
        Me.ファイル関連.Text = "ファイル"
        '
        '画像ToolStripMenuItem
        '
        Me.画像ToolStripMenuItem.Name = "画像ToolStripMenuItem"
        Me.画像ToolStripMenuItem.Text = "画像保存"
        '
        '印刷ToolStripMenuItem
        '
        Me.印刷ToolStripMenuItem.Name = "印刷ToolStripMenuItem"
        Me.印刷ToolStripMenuItem.Text = "印　　刷"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Text = "終　　了"
        '
        '巡回ToolStripMenuItem
        '
        Me.巡回ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.確定処理ToolStripMenuItem})
        Me.巡回ToolStripMenuItem.Name = "巡回ToolStripMenuItem"
        Me.巡回ToolStripMenuItem.Text = "巡回"
        '
        '確定処理ToolStripMenuItem
        '
        Me.確定処理ToolStripMenuItem.Name = "確定処理ToolStripMenuItem"
        Me.確定処理ToolStripMenuItem.Text = "確定処理"
        '
        '領域表示ToolStripMenuItem
        '
        Me.領域表示ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.領域再表示ToolStripMenuItem})
        Me.領域表示ToolStripMenuItem.Name = "領域表示ToolStripMenuItem"
        Me.領域表示ToolStripMenuItem.Text = "領域表示"
        '
        '領域再表示ToolStripMenuItem
        '
        Me.領域再表示ToolStripMenuItem.Name = "領域再表示ToolStripMenuItem"
        Me.領域再表示ToolStripMenuItem.Text = "領域再表示"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1137, 678)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.ファイル)
        Me.MainMenuStrip = Me.ファイル
        Me.Name = "Form1"
        Me.Text = "GmapPlan"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ファイル.ResumeLayout(False)
        Me.ファイル.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' WithEvents lets the Navigating handler receive every map command this browser raises.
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
    Friend WithEvents ファイル関連 As System.Windows.Forms.ToolStripMenuItem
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

    ''' <summary>
    ''' Replaced with a new owned form on each menu click, so earlier instances stay open.
    ''' </summary>
    Private form2Instance As Form2
    Private form3Instance As Form3
    ''' <summary>
    ''' Read from cell A1 of the active sheet at start-up.
    ''' </summary>
    Dim Coutdata As Integer
    ''' <summary>
    ''' Holds the URL fields of the "mycout" command; element 1 is the colour string matched there.
    ''' </summary>
    Dim mycolor() As String
    ''' <summary>
    ''' Second line of booknameP.txt with double quotes stripped; sent to the page on the "MYPASS"
    ''' command.
    ''' </summary>
    Dim mypass
    ''' <summary>
    ''' Start-up folder; the image save numbers its file from the .bmp count here.
    ''' </summary>
    Dim mypath As String
    ''' <summary>
    ''' Shared between the capture menu handlers and pd_PrintPage, and disposed after each use.
    ''' </summary>
    Dim bmp As Bitmap
    ''' <summary>
    ''' Feeds the key derivation for both ReAngou and angou, so changing it leaves existing 初期設定.enc
    ''' files unreadable.
    ''' </summary>
    Dim password
    ''' <summary>
    ''' Start point name and coordinates come from row 1, columns 4 to 6, of the active sheet.
    ''' </summary>
    Dim 出発地点名 As String
    Dim 出発緯度 As String
    Dim 出発経度 As String

    Private columnID As ColumnHeader
    Private columnIDO As ColumnHeader
    Private columnKeido As ColumnHeader
    Private columngyo As ColumnHeader

    ''' <summary>
    ''' password must be set before ReAngou, which uses it to decrypt the settings.
    ''' </summary>
    Sub New()
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        password = 99556677
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim al2() As String = IO.File.ReadAllLines("./Excel/booknameP.txt", System.Text.Encoding.GetEncoding("shift-jis"))
        ' Relative file names here resolve against the current directory, not
        ' Application.StartupPath.
        ReAngou()
        Dim al() As String = IO.File.ReadAllLines("初期設定.txt", System.Text.Encoding.GetEncoding("utf-8"))
        ' The decrypted settings file is deleted as soon as its lines are in memory.
        IO.File.Delete("初期設定.txt")

        mypass = al2(1).Replace(ControlChars.Quote, "")
        WebBrowser1.Navigate(al(0) & al(8))

        '指定したエクセルファイルを開く
        myXLs = GetObject(Application.StartupPath & "\Excel\" & al2(0).Replace(ControlChars.Quote, ""))
        ' Excel and the workbook window are made visible, so edits from the text boxes show there.
        myXLs.Application.Visible = True
        myXLs.Parent.Windows(1).Visible = True

        Coutdata = myXLs.Parent.ActiveSheet.cells(1, 1).value
        出発地点名 = myXLs.Parent.ActiveSheet.cells(1, 4).value
        出発緯度 = myXLs.Parent.ActiveSheet.cells(1, 5).value
        出発経度 = myXLs.Parent.ActiveSheet.cells(1, 6).value
        mypath = Application.StartupPath
        ' Creates the four columns whose order the list's double-click handler relies on.
        InitializeListView()
    End Sub

End Class
