' Extends the Windows Forms text box with numeric and currency input, regular-expression
' validation and select-all on focus. The IsNumeric and IsCurrency flags steer three stages:
' KeyDown rejects keys, Validated rewrites the text, and Value converts it for callers. Validating
' runs the RegularExpression pattern through IsValid and cancels on failure, so focus stays in the
' box until the first line matches.
Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports System.Text.RegularExpressions

Public Class TextBox
    Inherits System.Windows.Forms.TextBox

    ''' <summary>
    ''' Both default to False. Setting currency on also sets numeric on, but turning currency off
    ''' leaves numeric set.
    ''' </summary>
    Private bIsCurrency, bIsNumeric As Boolean

    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ' Selecting everything on focus lets the next keystroke replace the whole value.
        SelectAll()
    End Sub


    <Category("Appearance"), _
     Browsable(True), _
     Bindable(True), _
     DefaultValue("False"), _
     Description("Indicates whether the value will be displayed as currency")> _
     Public Property IsCurrency() As Boolean
        Get
            Return bIsCurrency
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then IsNumeric = True
            bIsCurrency = Value
        End Set
    End Property

    <Category("Appearance"), _
        Browsable(True), _
        Bindable(True), _
        DefaultValue("False"), _
        Description("Indicates whether the value will be displayed as a number")> _
        Public Property IsNumeric() As Boolean
        Get
            Return bIsNumeric
        End Get
        Set(ByVal Value As Boolean)
            bIsNumeric = Value
        End Set
    End Property

    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If bIsNumeric Then
            Dim KeyStr As String = CStr(e.KeyData)
            If e.KeyCode >= System.Windows.Forms.Keys.A AndAlso e.KeyCode <= System.Windows.Forms.Keys.Z AndAlso Not e.Control AndAlso Not e.Alt Then
                ' For A–Z pressed without Ctrl or Alt, the key name such as "Q" replaces the
                ' string, so Val returns 0 and the check below rejects the key.
                KeyStr = e.KeyCode.ToString()
            End If
            ' The check shows a message and suppresses the key so it does not reach
            ' the box.
            If Val(KeyStr) = 0 And KeyStr <> "0" And KeyStr <> "." And KeyStr <> "," Then
                ' In currency mode "$" is the one extra string let through; in plain numeric mode
                ' nothing else is.
                If bIsCurrency = False Or (bIsCurrency And KeyStr <> "$") Then
                    e.SuppressKeyPress = True
                    MsgBox("This is not a valid number.", MsgBoxStyle.Exclamation)
                End If
            End If
        End If

    End Sub

    Private Sub TextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        If bIsCurrency Then Text = Common.GetCurFromNum(Common.GetNumFromCur(Text))
        ' Val keeps the leading number and drops the rest: "12abc" becomes "12", and "abc" becomes
        ' "0".
        If bIsNumeric And bIsCurrency = False Then Text = CStr(Val(Text))
    End Sub

    Public Property Value() As _
    Object

        Get
            If bIsCurrency Then
                Return Common.GetNumFromCur(Text)
            ElseIf bIsNumeric Then
                ' Val returns a Double, so text with no leading number reads as 0.
                Return Val(Text)
            Else
                Return Text
            End If
        End Get

        Set(ByVal Value As Object)
            If bIsCurrency Then
                Text = Common.GetCurFromNum(Common.GetNumFromCur(CStr(Value)))
            Else
                ' In numeric-only mode the value is stored as text unchanged; the Val rewrite
                ' waits for the Validated handler.
                Text = CStr(Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default ".*" accepts any single line, including an empty one.
    ''' </summary>
    Private m_RegularExpression As String = ".*"
    Public Property RegularExpression() As String
        Get
            Return m_RegularExpression
        End Get
        Set(ByVal Value As String)
            m_RegularExpression = Value
        End Set
    End Property

    Private Function IsValid(ByVal contents As String) As Boolean
        Try
            ' Wrapping the pattern in a non-capturing group before adding the anchors keeps a
            ' top-level alternation such as "a|b" anchored at both ends as a whole.
            Dim rgx As New Regex("\A(?:" & RegularExpression & ")\z")
            ' Only the text before the first CRLF is checked, so later lines of a multiline box
            ' are never tested.
            If contents.IndexOf(vbCrLf) >= 0 Then
                contents = contents.Substring(0, contents.IndexOf(vbCrLf))
            End If
            Dim m As Match = rgx.Match(contents)
            ' The match must span the whole text, so "\d+" fails on "12a". Alternation
            ' tries every branch against the whole text: "a|ab" accepts "ab".
            If m.Success Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' An invalid pattern throws while the Regex is being built; that lands here and counts
            ' as invalid.
            MsgBox("There was an error while validating the last edited field.  Please contact Lorravo technical support.", MsgBoxStyle.Information)
            Return False
        End Try
    End Function

    Public ReadOnly Property Valid() As Boolean
        Get
            Return IsValid(Text)
        End Get
    End Property

    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        If Valid = False Then
            ' Cancelling keeps focus in the box and skips the Validated handler, so the numeric
            ' and currency rewrite runs only on text that passed.
            e.Cancel = True
        End If

    End Sub

End Class 'TextBox
