' Collects a search string and RichTextBoxFinds flags for a caller that shows this form as a
' dialog. The constructor seeds SearchText and FindOptions, and the Load handler copies them into
' the controls. The find button validates the text box, copies the controls back into both
' properties and closes with OK. The caller reads the properties after the dialog returns.
Namespace TextFinder
Friend Class FindDialog
    Public Property SearchText As String
    Public Property FindOptions As RichTextBoxFinds

    Public Sub New(Optional ByVal vStrText As String = "", Optional ByVal fFlag As RichTextBoxFinds = RichTextBoxFinds.None)
        Call InitializeComponent()
        SearchText = vStrText
        Me.FindOptions = fFlag
    End Sub

    Private Sub txtSearchText_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSearchText.Validating
        If String.IsNullOrEmpty(txtSearchText.Text) Then
            e.Cancel = True
            Beep()
            MessageBox.Show("查找内容不能为空", Me.Text, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The caller sees Abort, and both properties keep the values they had on entry.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' ValidateChildren raises the Validating handler; an empty box makes it return False,
        ' leaving the dialog open and the properties unchanged.
        If Not Me.ValidateChildren Then
            Exit Sub
        End If

        '-- 取值
        Me.SearchText = txtSearchText.Text

        '-- 设置方向
        If rdoSearchUp.Checked Then
            ' Assigning the direction first discards every earlier flag, so the checks below only
            ' add or clear their own bits.
            Me.FindOptions = RichTextBoxFinds.Reverse
        Else
            Me.FindOptions = RichTextBoxFinds.None
        End If

        '-- 设置RichTextBoxFinds.MatchCase
        If chkMatchCase.Checked Then
            Me.FindOptions = Me.FindOptions Or RichTextBoxFinds.MatchCase
        Else
            Me.FindOptions = Me.FindOptions And (Not RichTextBoxFinds.MatchCase)
        End If

        '-- 设置RichTextBoxFinds.WholeWord
        If chkMatchWholeWord.Checked Then
            Me.FindOptions = Me.FindOptions Or RichTextBoxFinds.WholeWord
        Else
            Me.FindOptions = Me.FindOptions And (Not RichTextBoxFinds.WholeWord)
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub OnLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AutoValidate = Windows.Forms.AutoValidate.EnablePreventFocusChange
        txtSearchText.Text = Me.SearchText
        ' Any nonzero bit test converts to True; for MatchCase Or Reverse, match case is ticked
        ' and search up is selected.
        chkMatchCase.Checked = CType(Me.FindOptions And RichTextBoxFinds.MatchCase, Boolean)
        chkMatchWholeWord.Checked = CType(Me.FindOptions And RichTextBoxFinds.WholeWord, Boolean)
        If (Me.FindOptions And RichTextBoxFinds.Reverse) > 0 Then
            rdoSearchUp.Checked = True
        Else
            rdoSearchDown.Checked = True
        End If
    End Sub

End Class
End Namespace
