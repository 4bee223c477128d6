''' <summary>
''' Drives Form1 through its own button and file dialog, then checks ComboBox1 and TextBox1.
''' OpenWith writes the bytes to a temporary file and shows the form, and ClickButton then types
''' that path into the dialog or cancels it. The form must be shown before any click. The combo
''' tests rely on the form keeping the bytes it last opened so it can decode them again.
''' </summary>
Public Class FormTests

    Const Text = "文字コード判定ツールのテストです。"

    ' Shows a Form1 and picks a file holding bytes with its button, as a user would.
    Private Shared Function OpenWith(bytes As Byte()) As Form1
        Dim path = IO.Path.GetTempFileName()
        IO.File.WriteAllBytes(path, bytes)
        Dim form As New Form1()
        form.Show()
        ClickButton(form, path)
        Return form
    End Function

    ' Clicks Button1; once the file dialog is open, enters path and opens it, or cancels for Nothing.
    Private Shared Sub ClickButton(form As Form1, path As String)
        Dim timer As New Timer With {.Interval = 200}
        ' Each tick looks for an open form other than form. It stops the timer once one appears,
        ' so the path is entered only once.
        AddHandler timer.Tick,
            Sub()
                Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot form)
                If dialog Is Nothing Then Exit Sub
                timer.Stop()
                If path Is Nothing Then
                    dialog.CancelButton.PerformClick()
                Else
                    ' The path goes into whatever control has focus, so the test relies on the
                    ' dialog focusing its file-name box.
                    dialog.ActiveControl.Text = path
                    dialog.AcceptButton.PerformClick()
                End If
            End Sub
        ' The timer starts before the click, because a modal dialog keeps PerformClick from
        ' returning until a tick closes it.
        timer.Start()
        form.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub ButtonJudgesFileAndShowsItsText()
        Using form = OpenWith(Encoding.GetEncoding("EUC-JP").GetBytes(Text))
            Assert.Equal("EUC", form.ComboBox1.Text)
            Assert.Equal(Text, form.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ComboDecodesSameBytesAgain()
        Dim bytes = Encoding.GetEncoding("SHIFT-JIS").GetBytes(Text)
        Using form = OpenWith(bytes)
            form.ComboBox1.SelectedItem = "EUC"
            ' The same Shift-JIS bytes read as EUC-JP give different text. Switching back to SJIS
            ' restores Text, so the form decodes the stored bytes rather than the shown text.
            Assert.Equal(Encoding.GetEncoding("EUC-JP").GetString(bytes), form.TextBox1.Text)
            form.ComboBox1.SelectedItem = "SJIS"
            Assert.Equal(Text, form.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EmptyFileIsSjisWithEmptyText()
        Using form = OpenWith(New Byte() {})
            Assert.Equal("SJIS", form.ComboBox1.Text)
            Assert.Equal("", form.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CancelLeavesAllAsItWas()
        Using form = OpenWith(Encoding.UTF8.GetBytes(Text))
            ' The second click cancels, and the result of the first open must be kept.
            ClickButton(form, Nothing)
            Assert.Equal("UTF8", form.ComboBox1.Text)
            Assert.Equal(Text, form.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ComboBeforeAnyFileDoesNothing()
        Using form As New Form1()
            form.Show()
            form.ComboBox1.SelectedItem = "UTF8"
            Assert.Equal("", form.TextBox1.Text)
        End Using
    End Sub
End Class
