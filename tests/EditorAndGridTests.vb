Imports System.Reflection

Public Class EditorAndGridTests

    Private Shared Function Host(control As Control) As Form
        Dim f As New Form()
        f.Size = New Size(600, 400)
        control.Dock = DockStyle.Fill
        f.Controls.Add(control)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub EditorToolbarFormatsTheSelection()
        Dim ed As New TextEditor.RichTextEditor()
        Using f = Host(ed)
            ed.Text = "hello world hello"
            ed.Editor.Select(0, 5)
            ed.BoldToolStripButton.PerformClick()
            Assert.True(ed.Editor.SelectionFont.Bold)
            Assert.True(ed.BoldToolStripButton.Checked)
            ed.CenterToolStripButton.PerformClick()
            Assert.Equal(HorizontalAlignment.Center, ed.Editor.SelectionAlignment)
            ed.FontSizeToolStripComboBox.Text = "20"
            Assert.Equal(20.0F, ed.Editor.SelectionFont.Size)
        End Using
    End Sub
End Class
