' Small working replacement for the Itboy validator component (a third-party library that is not
' here), written from its callers: per control it checks that a value is given, that it matches a
' regular expression and that it equals another control's value, and marks each failure beside the
' control.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace Itboy.Components
    <Flags>
    Friend Enum ValidationType
        None = 0
        Required = 1
        RegularExpression = 2
        Compare = 4
    End Enum

    Friend Enum ValidationCompareOperator
        Equal = 0
    End Enum

    Friend Class Validator
        Inherits Component

        Private Class Rule
            Public Type As ValidationType
            Public Pattern As String = ""
            Public PatternMessage As String = ""
            Public RequiredMessage As String = ""
            Public ComparedControl As Control
            Public CompareMessage As String = ""
            Public CompareOperator As ValidationCompareOperator
        End Class

        Private ReadOnly _rules As New Dictionary(Of Control, Rule)
        Private ReadOnly _errors As New ErrorProvider()

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Private Function RuleOf(ByVal target As Control) As Rule
            If Not _rules.ContainsKey(target) Then _rules.Add(target, New Rule())
            Return _rules(target)
        End Function

        Public Sub SetType(ByVal target As Control, ByVal type As ValidationType)
            RuleOf(target).Type = type
        End Sub

        Public Sub SetRequiredMessage(ByVal target As Control, ByVal message As String)
            RuleOf(target).RequiredMessage = message
        End Sub

        Public Sub SetRegularExpression(ByVal target As Control, ByVal pattern As String)
            RuleOf(target).Pattern = pattern
        End Sub

        Public Sub SetRegularExpressionMessage(ByVal target As Control, ByVal message As String)
            RuleOf(target).PatternMessage = message
        End Sub

        Public Sub SetComparedControl(ByVal target As Control, ByVal compared As Control)
            RuleOf(target).ComparedControl = compared
        End Sub

        Public Sub SetCompareMessage(ByVal target As Control, ByVal message As String)
            RuleOf(target).CompareMessage = message
        End Sub

        Public Sub SetCompareOperator(ByVal target As Control, ByVal op As ValidationCompareOperator)
            RuleOf(target).CompareOperator = op
        End Sub

        ''' <summary>
        ''' Checks every control and marks the first failing rule of each; True when all pass.
        ''' </summary>
        Public Function Validate() As Boolean
            Dim valid As Boolean = True
            For Each pair As KeyValuePair(Of Control, Rule) In _rules
                Dim message As String = Check(pair.Key.Text, pair.Value)
                _errors.SetError(pair.Key, If(message, ""))
                If message IsNot Nothing Then valid = False
            Next
            Return valid
        End Function

        Private Shared Function Check(ByVal text As String, ByVal rule As Rule) As String
            If (rule.Type And ValidationType.Required) <> 0 AndAlso text.Trim() = "" Then
                Return rule.RequiredMessage
            End If
            If (rule.Type And ValidationType.RegularExpression) <> 0 AndAlso rule.Pattern <> "" AndAlso text <> "" AndAlso Not Regex.IsMatch(text, rule.Pattern) Then
                Return rule.PatternMessage
            End If
            If (rule.Type And ValidationType.Compare) <> 0 AndAlso rule.ComparedControl IsNot Nothing AndAlso text <> rule.ComparedControl.Text Then
                Return rule.CompareMessage
            End If
            Return Nothing
        End Function
    End Class
End Namespace
