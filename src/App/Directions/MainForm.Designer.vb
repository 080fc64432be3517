Namespace App.Directions
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private components As Object

    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents MyTextBox5 As Inputs.MenuTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox4 As Inputs.MenuTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox2 As Inputs.MenuTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BsbDirectionBoard1 As m.DirectionBoard
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents MyTextBox6 As Inputs.MenuTextBox
    Friend WithEvents MyTextBox1 As Inputs.MenuTextBox
    Friend WithEvents MyTextBox3 As Inputs.MenuTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MyComboBox4 As Selectors.SearchComboBox
    Friend WithEvents MyComboBox3 As Selectors.SearchComboBox
    Friend WithEvents MyComboBox2 As Selectors.SearchComboBox
    Friend WithEvents MyComboBox1 As Selectors.SearchComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox10 As Inputs.MenuTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox9 As Inputs.MenuTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox8 As Inputs.MenuTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox7 As Inputs.MenuTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents BsbMapControl1 As q.InfoBox
    Friend WithEvents MtSplitter1 As Splitters.ThreeDSplitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Private _storedValue1 As Object
    Private _storedValue2 As Object
    Private _isInitialized As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
