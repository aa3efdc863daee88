''' <summary>
''' Dialog for typing a device symbol name. The caller presets symName, and after OK reads back the
''' edited value. A rich-text hint and a link help the user look up the names their device uses.
''' </summary>
Public Class OwnSymbolForm
    Public symName As String

    Private Sub OwnSymbolForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtbxSymbolname.Text = symName
        ' German RTF hint with a numbered list: mark a waypoint on the device, change its symbol,
        ' then copy the name between the sym tags from the saved GPX file.
        Me.RichTextBox1.Rtf = "{\rtf1\ansi \b Hinweis:\b0 \par Die Geräte stellen teilweise unterschiedliche Symbole zur Verfügung. \par Um herauszufinden, wie ein Symbol benannt ist, genügt es, im GPS einen Wegpunkt zu erstellen: \par \pnhang {\pntext\f0 1.\tab}Wegpunkt markieren \par {\pntext\f0 2.\tab}Speichern und Bearbeiten \par {\pntext\f0 3.\tab}Symbol änndern \par {\pntext\f0 4.\tab}Gerät an den PC anschließen \par {\pntext\f0 5.\tab}Die Datei \Garmin\GPX\Wegpunkte<Datum>.gpx in einem Texteditor öffnen und den Namen der zwischen <sym>...</sym> steht hier eintragen. \par \par Weitere Informationen finden sich hier:}"
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' symName is written only here, so Cancel leaves the caller's value unchanged.
        symName = txtbxSymbolname.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the further-information page that the hint text points to at its end.
        OpenBrowser("http://garminoregon.wikispaces.com/Custom+Symbols")
    End Sub
End Class
