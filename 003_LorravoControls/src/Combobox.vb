Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports System.Text

''' <summary>
''' Combo box that completes typed text from its items and reports found, lost or failed
''' matches. Items must be ComplexItem, or the DirectCast in RaiseMatchEvents and the loop in
''' GetSimilarMatchingObjects throw.
''' </summary>
Public Class ComboBox
    Inherits System.Windows.Forms.ComboBox

    ' Vars for autocomplete
    Private bAutoComplete As Boolean = True
    Private bFindMatchOnLostFocus As Boolean = True
    Private sNoMatchText As String = ""
    Private bDoNotAllowNonMatches As Boolean = True
    ''' <summary>
    ''' Keep the last found match; they are not cleared when the match is lost.
    ''' </summary>
    Public matchID As Integer
    Public matchObject As Object
    Private lastval As String
    ''' <summary>
    ''' Makes MatchWasLost fire once per found match, not on every key.
    ''' </summary>
    Private bPreviousMatchState As Boolean = False

    ' Events for autocomplete
    Public Event MatchWasLost()
    ''' <summary>
    ''' item is passed ByRef from matchObject, so a handler assigning to it replaces
    ''' matchObject.
    ''' </summary>
    Public Event MatchWasFound(ByVal ID As Integer, ByRef item As Object)
    Public Event MatchNotMade(ByVal text As String)

    Public Sub New()
        MyBase.New()

        '' Initialize Component Designer generated code
        InitializeComponent()

    End Sub

    Public Sub SetText(ByVal text As String)
        Me.Text = text
        ' LostFocus handlers receive Nothing for e here. Leave does not fire, so no matching
        ' runs.
        Me.OnLostFocus(Nothing)
    End Sub

    Public Sub LookupNow()
        ' TextChanged handlers receive Nothing for e here.
        Me.OnTextChanged(Nothing)
    End Sub

    Private Sub ComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If AutoComplete Then
            Dim cmb As ComboBox = DirectCast(sender, ComboBox)
            ' Backspace is not searched; it is typed normally and counts as no match, raising
            ' MatchWasLost if a match was held.
            If e.KeyChar.Equals(Chr(8)) = False Then
                ' Perform search
                SearchItems(cmb, e)
            Else
                e.Handled = False
                RaiseMatchEvents(False, True)
            End If
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectedIndexChanged
        If AutoComplete Then
            ' No focus change here, so with FindMatchOnLostFocus True a selection raises
            ' nothing until Leave.
            RaiseMatchEvents(False, False)
        End If
    End Sub

    Private Sub ComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If AutoComplete Then
            ' Select the item that matches the current text
            SelectMatch(Me)
            RaiseMatchEvents(True, False)
        End If
    End Sub

    ' Searches for a string in the combo box and highlites the
    ' appropriate text.  Sets KeyPressEventArgs.Handled = False if there is no match.
    Private Sub SearchItems(ByVal cmb As ComboBox, ByRef e As KeyPressEventArgs)
        Dim idx As Integer
        Dim sBuilder As StringBuilder
        Dim newText As String
        Dim startIndex As Integer
        Dim selectLength As Integer

        With cmb
            startIndex = .SelectionStart
            selectLength = .SelectionLength

            sBuilder = New StringBuilder()
            ' Typed character replaces the selection. With "Smi", caret at 3, no selection and
            ' key "t", newText is "Smit".
            sBuilder.Append(.Text.Substring(0, startIndex))
            sBuilder.Append(e.KeyChar.ToString())
            sBuilder.Append(.Text.Substring(startIndex + selectLength))
            newText = sBuilder.ToString()

            ' Search the items collection
            idx = .FindString(newText)

            If idx = -1 Then
                e.Handled = False
            Else
                ' This replaces Text with the item's own text and casing and raises
                ' SelectedIndexChanged.
                .SelectedIndex = idx

                ' Select the text that follows the cursor
                selectLength = .Text.Length - (startIndex + 1)
                If (selectLength >= 0) And (startIndex < .Text.Length) Then
                    .Select(startIndex + 1, selectLength)

                    ' Don't let the KeyPress event bubble up
                    ' and insert into the match text.
                    e.Handled = True
                End If

            End If
        End With

    End Sub


    Private Sub SelectMatch(ByVal cmb As ComboBox)
        ' Checks for exact case-insensitive string 
        ' in the combobox's items.
        Dim idx As Integer

        With cmb
            ' The first item whose whole text equals the text is compared: with items
            ' "Ann Lee" then "Ann", typing "Ann" selects "Ann".
            idx = .FindStringExact(.Text)
            If Not idx < 0 Then
                If .Text.ToLower = .Items(idx).ToString.ToLower Then
                    .SelectedIndex = idx
                End If
            End If
        End With

    End Sub

    ' Raises MatchWasFound when an item is selected and OverrideNoMatch = False,
    ' otherwise MatchWasLost or MatchNotMade.
    Private Sub RaiseMatchEvents(ByVal LostFocus As Boolean, ByVal OverrideNoMatch As Boolean)

        If Me.SelectedIndex >= 0 And OverrideNoMatch = False Then
            ' True only when both flags are equal: with FindMatchOnLostFocus True, matches are
            ' reported only on Leave; with False, only on selection or key, never on Leave.
            If (FindMatchOnLostFocus Xor LostFocus) = False Then
                ' If the change in focus happens when we only want to find and raise
                ' on lost of focus then don't then let it bubble up.

                Dim current As ComplexItem = DirectCast(Items(Me.SelectedIndex), ComplexItem)
                matchID = current.ID
                matchObject = current.Item
                RaiseEvent MatchWasFound(matchID, matchObject)
                bPreviousMatchState = True
            End If

        Else
            If bPreviousMatchState Then
                ' Raise the Lost Match event
                RaiseEvent MatchWasLost()
                bPreviousMatchState = False
            End If

            If LostFocus Then
                If DoNotAllowNonMatches Then
                    ' The text is replaced instead of raising MatchNotMade; NoMatchFoundText
                    ' starts as "".
                    Me.Text = NoMatchFoundText
                Else
                    ' Raise the Match Not Made event
                    RaiseEvent MatchNotMade(Me.Text)
                End If
                bPreviousMatchState = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty text matches every item, since IndexOf("") is 0.
    ''' </summary>
    Public Function GetSimilarMatchingObjects() As ArrayList
        ' Returns the bound objects of all items whose text contains the current text.
        Dim list As New ArrayList

        For Each item As ComplexItem In Items
            If item.ToString.ToLower.IndexOf(Me.Text.ToLower) >= 0 Then
                list.Add(item.Item)
            End If
        Next
        Return list

    End Function

    Public Function TranslatedTextForSearchStart(ByVal IsStart As Boolean) As String
        ' Translates the text so separator characters do not interfere with binary string comparisons.
        '      IsStart = True:  returns the leading letters and digits, up to the first other character.
        '      IsStart = False: replaces every character that is not a letter or digit with Chr(255).
        Dim sTextPart As String
        Dim sOneChar As String = ""
        Dim lChrNum As Integer
        ' For "AB-12 c": IsStart True gives "AB"; False gives "AB" & Chr(255) & "12" &
        ' Chr(255) & "c". Empty text gives "".
        For lChrNum = 0 To Text.Length - 1
            sTextPart = Text.Substring(lChrNum, 1)
            If IsStart Then
                If Char.IsLetterOrDigit(CChar(sTextPart)) = False Then Exit For
            Else
                If Char.IsLetterOrDigit(CChar(sTextPart)) = False Then sTextPart = CStr(Chr(255))
            End If
            sOneChar = sOneChar & sTextPart
        Next lChrNum
        Return sOneChar
    End Function

#Region "Properties for autocomplete"

    <Category("Autocomplete"), _
    Bindable(True), _
    Browsable(True), _
    DefaultValue("True")> _
    Public Property AutoComplete() As Boolean
        Get
            Return bAutoComplete
        End Get

        Set(ByVal Value As Boolean)
            bAutoComplete = Value
        End Set
    End Property

    <Category("Autocomplete"), _
    Bindable(True), _
    Browsable(True), _
    DefaultValue("True")> _
    Public Property DoNotAllowNonMatches() As Boolean
        Get
            Return bDoNotAllowNonMatches
        End Get

        Set(ByVal Value As Boolean)
            bDoNotAllowNonMatches = Value
        End Set
    End Property

    <Category("Autocomplete"), _
    Bindable(True), _
    Browsable(True), _
    DefaultValue("")> _
        Public Property NoMatchFoundText() As String
        Get
            Return sNoMatchText
        End Get

        Set(ByVal Value As String)
            sNoMatchText = Value
        End Set
    End Property

    <Category("Autocomplete"), _
    Bindable(True), _
    Browsable(True), _
    DefaultValue("True")> _
    Public Property FindMatchOnLostFocus() As Boolean
        Get
            Return bFindMatchOnLostFocus
        End Get

        Set(ByVal Value As Boolean)
            bFindMatchOnLostFocus = Value
        End Set
    End Property

    ''' <summary>
    ''' True whenever an item is selected, whether or not MatchWasFound has fired.
    ''' </summary>
    Public ReadOnly Property MatchFound() As Boolean
        Get
            Return SelectedIndex >= 0
        End Get
    End Property

#End Region

End Class 'ComboBox
