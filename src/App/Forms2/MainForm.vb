' Defines the main window as a Windows Forms form that holds a toolbar, labels, text inputs,
' search combo boxes, a results grid, a progress view and two BackgroundWorker components. Each
' control sits in a WithEvents field, so handlers declared with Handles clauses bind to its
' events. A region of private fields keeps form-level state such as counters, texts, flags and a
' FormState object. Construction only calls InitializeComponents, and Dispose releases the
' Resource field before the base form's own disposal.
Namespace App.Forms2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as Object, so the Dispose call on it below is resolved at run time through late
    ''' binding, and it is released only when disposing is true.
    ''' </summary>
    Private Resource As Object
    ''' <summary>
    ''' With WithEvents, assigning a new instance to any of these fields detaches Handles-bound
    ''' handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents LabelButtonOne As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LabelButtonTwo As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ActionButtonTwo As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorThree As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ActionButtonOne As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorFour As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ActionButtonThree As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorFive As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ActionButtonFour As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanelThree As System.Windows.Forms.Panel
    Friend WithEvents LabelOne As System.Windows.Forms.Label
    Friend WithEvents LabelSeven As System.Windows.Forms.Label
    Friend WithEvents LabelFive As System.Windows.Forms.Label
    Friend WithEvents LabelFour As System.Windows.Forms.Label
    Friend WithEvents LabelTwo As System.Windows.Forms.Label
    Friend WithEvents LabelTen As System.Windows.Forms.Label
    Friend WithEvents LabelNine As System.Windows.Forms.Label
    Friend WithEvents LabelEight As System.Windows.Forms.Label
    Friend WithEvents LabelSix As System.Windows.Forms.Label
    Friend WithEvents LabelThree As System.Windows.Forms.Label
    Friend WithEvents ActionButtonFive As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorSix As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InputSix As Inputs.MenuTextBox
    Friend WithEvents InputFive As Inputs.MenuTextBox
    Friend WithEvents InputFour As Inputs.MenuTextBox
    Friend WithEvents InputThree As Inputs.MenuTextBox
    Friend WithEvents InputTwo As Inputs.MenuTextBox
    Friend WithEvents InputOne As Inputs.MenuTextBox
    Friend WithEvents SelectorFour As Selectors.SearchComboBox
    Friend WithEvents SelectorThree As Selectors.SearchComboBox
    Friend WithEvents SelectorTwo As Selectors.SearchComboBox
    Friend WithEvents SelectorOne As Selectors.SearchComboBox
    ''' <summary>
    ''' As BackgroundWorker components, these raise DoWork on a thread-pool thread, while
    ''' ProgressChanged and RunWorkerCompleted are marshalled back to the UI thread when started
    ''' from it.
    ''' </summary>
    Friend WithEvents LoadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents SaveWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PanelFive As System.Windows.Forms.Panel
    Friend WithEvents LabelTwelve As System.Windows.Forms.Label
    Friend WithEvents LabelFourteen As System.Windows.Forms.Label
    Friend WithEvents ButtonThree As System.Windows.Forms.Button
    Friend WithEvents ButtonOne As System.Windows.Forms.Button
    Friend WithEvents ButtonTwo As System.Windows.Forms.Button
    Friend WithEvents SearchBox As System.Windows.Forms.TextBox
    Friend WithEvents PanelTwo As System.Windows.Forms.Panel
    Friend WithEvents ProgressIndicator As ProgressDemo.ProgressView
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGridView

#Region "变量定义"
    Private SearchText As Object = ""
    Private FilterText As Object = ""
    Private RetryCount As Integer = 0
    Private Mode As Integer = 1
    Private Offset As Integer = 0
    Private DelayMilliseconds As Integer = 500
    Private Ticks As Long = 0
    ''' <summary>
    ''' Created when the form is constructed and held as Object, so any member access on it is
    ''' late-bound.
    ''' </summary>
    Private State As Object = New App.State2.FormState()
    Private IsBusy As Boolean
    Private Context As Object
    Private IsLoaded As Boolean
    Private LastMessage As Object = ""
#End Region


    ''' <summary>
    ''' All fields start either as Nothing or at the initial values above, and the
    ''' InitializeComponents call is the only step taken here.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponents()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal e As Boolean)
        Try
            ' The flag is true for an explicit Dispose and false during finalization, so Resource
            ' is only touched when the call is explicit.
            If e AndAlso Resource IsNot Nothing Then
                Resource.Dispose()
            End If
        Finally
            ' Because this runs in Finally, the base form still releases its components even if
            ' disposing Resource throws.
            MyBase.Dispose(e)
        End Try
    End Sub


End Class

End Namespace
