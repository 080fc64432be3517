' A clickable panel for one wizard step: assigning Settings fills its label from JSON, hovering
' tints it and raises StepChanged with False, and clicking raises StepChanged with True.
Imports Newtonsoft.Json.Linq
Imports System.Text.RegularExpressions

Namespace StepWizard2
Friend Class StepInfoPanel

	Public Sub New()
		InitializeComponent()
	End Sub

	Public Event StepChanged As dn.StepChangedHandler

	''' <summary>
	''' 步骤标题
	''' </summary>
	Private _stepTitle As String
	Private _itemData As JObject
	Private _spotTitle As Integer
	Private _spotText As String

	Public Property Settings As JObject
		Get
			Return Me._itemData
		End Get
		Set(value As JObject)
			Dim m As Regex
			Me._itemData = value
			If Me._itemData IsNot Nothing Then
				' The StepName, StepTitle and LeftSpotTitle keys must all be present; a missing
				' key makes ToString fail.
				Me.StepName = Me._itemData("StepName").ToString()
				Me._spotText = Me._itemData("StepTitle").ToString()
				' Throws if LeftSpotTitle does not hold an integer string.
				Me._spotTitle = Integer.Parse(Me._itemData("LeftSpotTitle").ToString())
				m = New Regex("\s+")
				' Removes all whitespace, then colons, so "Step 1 : Name" shows as "Step1Name".
				Me._spotText = m.Replace(Me._spotText, "").Replace(":", "")
				Me.lblStepInfo.Text = Me._spotText
			End If
		End Set
	End Property

	Public Property StepName As String
		Get
			Return Me._stepTitle
		End Get
		Set(value As String)
			Me._stepTitle = value
		End Set
	End Property

	Private Sub StepInfoPanel_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
	End Sub

	Private Sub OnClicked(sender As Object, e As EventArgs) Handles Me.Click, lblStepInfo.Click
		' Passing True marks a click, as opposed to the hover signal.
		RaiseEvent StepChanged(Me.StepName, True)
	End Sub

	Private Sub SetupMouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter, lblStepInfo.MouseEnter
		Me.BackColor = System.Drawing.Color.FromArgb(235, 241, 251)
		RaiseEvent StepChanged(Me.StepName, False)
	End Sub

	Private Sub SetupMouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave, lblStepInfo.MouseLeave
		' Restores white, undoing the hover tint.
		Me.BackColor = System.Drawing.Color.White
	End Sub
End Class
End Namespace
