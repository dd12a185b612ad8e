''' <summary>
''' Edits the column A cell of one row on the サークルポリゴン sheet. The constructor loads it into
''' TextBox1, and Button1 writes the text back.
''' </summary>
Public Class Form3

      Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        ' A zero in mydata(1) means row myrow + 2; otherwise mydata(1) is the row itself, as in
        ' the constructor.
        If Module2.mydata(1) = 0 Then
            Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(Module2.myrow + 2, 1).value = TextBox1.Text
        Else
            Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(Module2.mydata(1), 1).value = TextBox1.Text

        End If
        Me.Close()
        Exit Sub

    End Sub

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If Module2.mydata(1) = 0 Then
            TextBox1.Text = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(Module2.myrow + 2, 1).value
        Else

            TextBox1.Text = Module2.myXLs.Parent.worksheets("サークルポリゴン").cells(Module2.mydata(1), 1).value
        End If

    End Sub


End Class
