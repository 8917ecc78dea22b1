' Adds type-ahead completion and item matching to a combo box whose items are ComplexItem objects.
' As the user types, the key press handler passes each key other than Backspace to SearchItems.
' SearchItems selects the first item that starts with the text the key would produce and
' highlights the completed tail. Every text or selection change recomputes matchFound, matchIndex,
' matchID and matchObject. When focus leaves, OnLeave either reports that state through
' MatchWasFound or MatchNotMade or replaces the text, depending on the autocomplete properties.
' SetText and LookupNow run the same matching from code.
Imports System.ComponentModel

Public Class OldComboBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Assigning Text runs OnTextChanged, so the match fields are current before LostFocus is
    ''' raised to any handlers, with Nothing as its arguments.
    ''' </summary>
    Public Sub SetText(ByVal text As String)

        Me.Text = text
        OnLostFocus(Nothing)

    End Sub

    ''' <summary>
    ''' Recomputes the match fields for the current text without changing it; TextChanged handlers
    ''' also run, receiving Nothing as their arguments.
    ''' </summary>
    Public Sub LookupNow()

        OnTextChanged(Nothing)

    End Sub

    'The functions and subs that control whether or not a match is actually made

    Private Sub ComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' With AutoComplete off, or for Backspace, the key is left unhandled so the box edits its
        ' text normally. The cast relies on sender being this control, which must therefore be a
        ' WinForms ComboBox.
        If bAutoComplete = True Then
            Dim box As System.Windows.Forms.ComboBox
            box = CType(sender, System.Windows.Forms.ComboBox)
            If Not (e.KeyChar.Equals(ControlChars.Back)) Then
                SearchItems(box, e)
            Else
                e.Handled = False
            End If
        Else
            e.Handled = False
        End If

    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        ' A match is the item whose whole text equals the text, as a pick or a completed prefix leaves it.
        matchIndex = FindStringExact(Text)
        matchFound = (matchIndex >= 0)
        ' When no item matches, matchID and matchObject keep the values of the previous match, so
        ' readers must check matchFound first. Each matched item is cast to ComplexItem, so an
        ' item of another type throws here.
        If matchFound Then
            matchID = CType(Items(matchIndex), ComplexItem).ID
            matchObject = CType(Items(matchIndex), ComplexItem).Item
        End If
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
    End Sub

    ''' <summary>
    ''' Does nothing unless both AutoComplete and FindMatchOnLostFocus are True. It then reports the
    ''' match computed at the last text change. With no match it either overwrites the text with
    ''' NoMatchFoundText, which reruns matching, or raises MatchNotMade with the typed text.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)

        MyBase.OnLeave(e)

        If AutoComplete = False Then
            Return
        End If

        If FindMatchOnLostFocus = False Then
            Return
        End If

        If matchFound = True Then
            RaiseEvent MatchWasFound(matchID, matchObject)
        Else
            If bDoNotAllowNonMatches = True Then
                Me.Text = Me.NoMatchFoundText
            Else
                RaiseEvent MatchNotMade(Me.Text)
            End If
            Return
        End If

    End Sub

    ''' <summary>
    ''' Builds the text as it would read after the key replaces the current selection, then picks
    ''' the first item starting with it; FindString ignores case. Example: text "Ap", caret at 2,
    ''' nothing selected, key 'p' gives "App". If "Apple" is the first item with that prefix, it
    ''' becomes selected, the text reads "Apple" and "le" (from 3 to the end) is highlighted, so the
    ''' next key overwrites the suggested tail.
    ''' </summary>
    Private Sub SearchItems(ByVal cmb As System.Windows.Forms.ComboBox, ByRef e As System.Windows.Forms.KeyPressEventArgs)

        Dim startPosition As Integer = cmb.SelectionStart
        Dim selLength As Integer = cmb.SelectionLength
        Dim endPosition As Integer = startPosition + selLength
        Dim newText As New System.Text.StringBuilder()
        newText.Append(cmb.Text.Substring(0, startPosition))
        newText.Append(e.KeyChar.ToString())
        newText.Append(cmb.Text.Substring(endPosition))

        Dim foundIndex As Integer = cmb.FindString(newText.ToString())

        If foundIndex = -1 Then
            e.Handled = False
        Else
            cmb.SelectedIndex = foundIndex
            cmb.Select(startPosition + 1, cmb.Text.Length - (startPosition + 1))
            ' Marking the key handled stops the box inserting it a second time, since the selected
            ' item's text already contains it; with no prefix match the key is typed normally.
            e.Handled = True
        End If    'end if-else

    End Sub

    ''' <summary>
    ''' Recursive binary search between indexes a and b for the lowest index whose text starts with
    ''' text, using Common.CompareStringsForSortedList; the items must be ComplexItem objects sorted
    ''' by that comparison. On a prefix hit it searches the left part again, so the leftmost hit
    ''' wins. An empty range (a &gt; b) gives -1.
    ''' </summary>
    Private Function FindItem(ByRef text As String, ByVal a As Integer, ByVal b As Integer) As Integer
        Try
            If (a < b) Then
                ' CInt rounds halves to even: a=0, b=3 gives 1.5 and mid 2, while a=0, b=1 gives
                ' 0.5 and mid 0.
                Dim mid As Integer = CInt((b + a) / 2)
                Dim comp As String = CType(Me.Items.Item(mid), ComplexItem).ToString()
                ' Only an item at least as long as text can be cut to text's length; shorter items
                ' are compared whole just to choose which half to search.
                If (comp.Length >= text.Length) Then
                    Dim res As Integer = Common.CompareStringsForSortedList(text, comp.Substring(0, text.Length))
                    If (res < 0) Then
                        Return Me.FindItem(text, a, (mid - 1))
                    ElseIf (res > 0) Then
                        Return Me.FindItem(text, (mid + 1), b)
                    Else
                        Dim other As Integer = Me.FindItem(text, a, (mid - 1))
                        If (other = -1) Then
                            Return mid
                        Else
                            Return other
                        End If
                    End If
                Else
                    Dim res As Integer = Common.CompareStringsForSortedList(text, comp)
                    If (res < 0) Then
                        Return Me.FindItem(text, a, (mid - 1))
                    ElseIf (res > 0) Then
                        Return Me.FindItem(text, (mid + 1), b)
                    End If
                End If
            Else
                If (a > b) Then
                    Return -1
                End If
                'both indeces are the same here
                Dim comp As String = CType(Me.Items.Item(a), ComplexItem).ToString()
                If (comp.Length < text.Length) Then
                    Return -1
                Else
                    Dim res As Integer = Common.CompareStringsForSortedList(text, comp.Substring(0, text.Length))
                    If (res = 0) Then
                        Return a
                    Else
                        Return -1
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure, such as a cast or range error deep in the recursion, is rethrown with
            ' the original as InnerException.
            Throw New Exception("Exception in ComboBox.FindItem", ex)
        End Try
    End Function

    ''' <summary>
    ''' Collects the Item payload of each entry whose display text contains the current text
    ''' anywhere, ignoring case by lowering both sides, in list order.
    ''' </summary>
    Public Function GetSimilarMatchingObjects() As ArrayList

        Dim al As New ArrayList
        Dim ci As ComplexItem
        For Each ci In Items
            If ci.ToString.ToLower.IndexOf(Text.ToLower) >= 0 Then
                al.Add(ci.Item)
            End If
        Next
        Return al

    End Function

    Private lastval As String
    Private matchIndex As Integer
    Private lastKey As Keys
    ''' <summary>
    ''' Public so owners can read the outcome of the last match directly; in this class only
    ''' OnTextChanged sets it.
    ''' </summary>
    Public matchFound As Boolean = False
    Public matchID As Integer
    Public matchObject As Object

    ''' <summary>
    ''' Remembers the last key pressed down; a selection change clears it.
    ''' </summary>
    Private Sub ComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        lastKey = e.KeyCode
    End Sub

    ''' <summary>
    ''' Picking an item from the list reruns matching through OnTextChanged, which also raises
    ''' TextChanged with the selection's event args.
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        lastKey = Nothing
        OnTextChanged(e)
    End Sub

#End Region

#Region "Attributes"

    ''' <summary>
    ''' Gates both the type-ahead in the key press handler and the reporting done in OnLeave.
    ''' </summary>
    Private bAutoComplete As Boolean = True
    <Bindable(True), _
     Browsable(True), _
     Category("Autocomplete"), _
     DefaultValue("True")> _
    Public Property AutoComplete() As Boolean
        Get
            Return bAutoComplete
        End Get
        Set(ByVal Value As Boolean)
            bAutoComplete = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, leaving without a match replaces the text with NoMatchFoundText instead of
    ''' raising MatchNotMade.
    ''' </summary>
    Private bDoNotAllowNonMatches As Boolean = True
    <Bindable(True), _
     Browsable(True), _
     Category("Autocomplete"), _
     DefaultValue("True")> _
    Public Property DoNotAllowNonMatches() As Boolean
        Get
            Return bDoNotAllowNonMatches
        End Get
        Set(ByVal Value As Boolean)
            bDoNotAllowNonMatches = Value
        End Set
    End Property

    ''' <summary>
    ''' Written into the box by OnLeave when no match exists and DoNotAllowNonMatches is True.
    ''' </summary>
    Private sNoMatchText As String = ""
    <Bindable(True), _
     Browsable(True), _
     Category("Autocomplete"), _
     DefaultValue("")> _
    Public Property NoMatchFoundText() As String
        Get
            Return sNoMatchText
        End Get
        Set(ByVal Value As String)
            sNoMatchText = Value
        End Set
    End Property

    ''' <summary>
    ''' When False, OnLeave reports nothing and the text stays as typed.
    ''' </summary>
    Private bFindMatchOnLostFocus As Boolean = True
    <Bindable(True), _
     Browsable(True), _
     Category("Autocomplete"), _
     DefaultValue("True")> _
    Public Property FindMatchOnLostFocus() As Boolean
        Get
            Return bFindMatchOnLostFocus
        End Get
        Set(ByVal Value As Boolean)
            bFindMatchOnLostFocus = Value
        End Set
    End Property

#End Region

#Region "Events"

    Public Event MatchNotMade(ByVal text As String)
    ''' <summary>
    ''' Raised by OnLeave with the matched item's ID and Item payload.
    ''' </summary>
    Public Event MatchWasFound(ByVal ID As Integer, ByRef item As Object)
    Public Event MatchWasLost()

#End Region

End Class
