''' <summary>
''' Windows Forms window that reads a user-chosen file, guesses its encoding with JudgeCode and
''' shows the decoded text in TextBox1. The raw bytes stay in cod, so choosing another label in
''' ComboBox1 decodes the same bytes again without rereading the file. Both handlers map the same
''' six labels to .NET encoding names; any other text leaves TextBox1 unchanged.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加してください。

    End Sub

    'メイン プロシージャは必要です。
    Public Shared Sub Main()
        ' Entry point: runs the form's message loop until it closes.
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' Bytes of the last file opened, shared by the open and re-decode handlers.
    ''' </summary>
    Dim cod() As Byte

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A one-element array has UBound 0, so the ComboBox handler returns before any file has
        ' been opened.
        ReDim cod(0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim ofd As New OpenFileDialog()

        ofd.Filter = _
            "すべてのファイル (*.*)|*.*"

        If ofd.ShowDialog() = DialogResult.OK Then
            Dim s As IO.Stream = ofd.OpenFile()
            Dim br As New IO.BinaryReader(s)
            ' The whole file is read into memory; CInt raises OverflowException for lengths above
            ' Integer.MaxValue.
            cod = br.ReadBytes(CInt(s.Length))

            br.Close()
            s.Close()

            ' The guessed label is written to ComboBox1.Text, and the chain below decodes by
            ' comparing that text.
            ComboBox1.Text = JudgeCode(cod)

            If ComboBox1.Text = "SJIS" Then
                TextBox1.Text = System.Text.Encoding.GetEncoding("SHIFT-JIS").GetString(cod)
            ElseIf ComboBox1.Text = "JIS" Then
                TextBox1.Text = System.Text.Encoding.GetEncoding("ISO-2022-JP").GetString(cod)
            ElseIf ComboBox1.Text = "EUC" Then
                TextBox1.Text = System.Text.Encoding.GetEncoding("EUC-JP").GetString(cod)
            ElseIf ComboBox1.Text = "UNICODE" Then
                TextBox1.Text = System.Text.Encoding.GetEncoding("UNICODE").GetString(cod)
            ElseIf ComboBox1.Text = "UTF7" Then
                TextBox1.Text = System.Text.Encoding.GetEncoding("UTF-7").GetString(cod)
            ElseIf ComboBox1.Text = "UTF8" Then
                TextBox1.Text = System.Text.Encoding.GetEncoding("UTF-8").GetString(cod)

            End If

        End If

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Arrays of one byte or none (UBound 0 or -1) are not decoded.
        If UBound(cod) <= 0 Then Exit Sub

        If ComboBox1.Text = "SJIS" Then
            TextBox1.Text = System.Text.Encoding.GetEncoding("SHIFT-JIS").GetString(cod)
        ElseIf ComboBox1.Text = "JIS" Then
            TextBox1.Text = System.Text.Encoding.GetEncoding("ISO-2022-JP").GetString(cod)
        ElseIf ComboBox1.Text = "EUC" Then
            TextBox1.Text = System.Text.Encoding.GetEncoding("EUC-JP").GetString(cod)
        ElseIf ComboBox1.Text = "UNICODE" Then
            TextBox1.Text = System.Text.Encoding.GetEncoding("UNICODE").GetString(cod)
        ElseIf ComboBox1.Text = "UTF7" Then
            TextBox1.Text = System.Text.Encoding.GetEncoding("UTF-7").GetString(cod)
        ElseIf ComboBox1.Text = "UTF8" Then
            TextBox1.Text = System.Text.Encoding.GetEncoding("UTF-8").GetString(cod)
        End If
    End Sub
End Class
