''' <summary>
''' Dialog for editing one keyword per entry of colorConst, which the caller must fill, together
''' with keyWords, before showing it. The combo box index doubles as the index into keyWords and
''' into MainForm's symbols. curIndex remembers which slot the text box currently shows, so edits
''' are written back before switching and on OK.
''' </summary>
Public Class KeywordForm
    Public colorConst() As String
    Public keyWords() As String
    Private curIndex As Integer

    Private Sub KeywordForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.Items.Clear()
        For Each name As String In colorConst
            ComboBox1.Items.Add(name)
        Next
        txtbxKeyword.Text = keyWords(curIndex)
        ' Moving from no selection to 0 raises SelectedIndexChanged, which stores slot 0's
        ' unchanged text and loads its picture; an empty colorConst makes this throw.
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Save under the old index before curIndex moves, or the typed text is lost.
        keyWords(curIndex) = txtbxKeyword.Text
        curIndex = ComboBox1.SelectedIndex
        txtbxKeyword.Text = keyWords(curIndex)
        PictureBox1.Image = MainForm.getSymbolByID(curIndex)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only a switch saves the current entry, so OK must store it too.
        keyWords(curIndex) = txtbxKeyword.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
