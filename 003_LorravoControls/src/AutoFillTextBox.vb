' Makes a text box backed by a sorted item list into a type-ahead lookup. Each text change
' binary-searches for the first item that starts with the typed text, completes the text and
' raises MatchWasFound with that item's ID. Losing a match raises MatchWasLost, and leaving the
' box without a match resets the text to NoMatchText. Validating swaps a typed numeric ID for its
' item's text.
Imports System.Data

Public Class AutoFillTextBox

    Public Event MatchWasLost()
    Public Event MatchWasFound(ByVal id As String)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private binding As DataBinder
    Public LookupEnabled As Boolean = False
    Public NoMatchText As String = ""
    Public matchFound As Boolean = False
    Private matchIndex As Integer
    Public matchKeyID As Integer

    Public Sub Initialize(ByRef dt As DataTable, ByVal idColumn As String, _
    ByVal nameColumn As String, ByRef binding As DataBinder)
        Me.Items.Clear()
        ' Sorting must be on before items go in, because FindItem's binary search depends on the
        ' list being in order.
        Me.Sorted = True
        Dim s As String
        For Each dr As DataRow In dt.Rows
            s = dr.Item(nameColumn) & ""
            If Me.Items.Contains(s) Then Me.Items.Remove(s)
            Dim itemdat As New ItemData
            itemdat._Display = s
            itemdat._ID = dr.Item(idColumn) + 0
            Me.Items.Add(itemdat)
        Next
        Me.binding = binding
        Me.LookupEnabled = True
    End Sub

    Public Sub Initialize(ByRef dt As DataTable, ByVal idColumn As String, _
    ByVal name1Column As String, ByVal name2Column As String, ByRef binding As DataBinder)
        Me.Items.Clear()
        Me.Sorted = True
        Dim s As String
        For Each dr As DataRow In dt.Rows
            s = dr.Item(name1Column) & " " & dr.Item(name2Column) & ""
            If Me.Items.Contains(s) Then Me.Items.Remove(s)
            Dim itemdat As New ItemData
            itemdat._Display = s
            itemdat._ID = dr.Item(idColumn) + 0
            Me.Items.Add(itemdat)
        Next
        Me.binding = binding
        Me.LookupEnabled = True
    End Sub

    Public Sub SetText(ByVal text As String)
        Me.Text = text
        ' Setting Text runs the lookup, but not under Mono when the box is given back the match it
        ' showed before it was emptied; LookupNow runs it then. The OnLostFocus call then either
        ' raises MatchWasFound or resets the text to NoMatchText.
        LookupNow()
        Me.OnLostFocus(Nothing)
    End Sub

    Public Sub LookupNow()
        Me.OnTextChanged(Nothing)
    End Sub

    ''' <summary>
    ''' Lower-cased text at the end of the last lookup; an equal text skips the lookup, and this
    ''' includes the nested text change caused by selecting a match.
    ''' </summary>
    Private lastval As String
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        If e IsNot Nothing Then MyBase.OnTextChanged(e)
        If lastval = Me.Text.ToLower Then Exit Sub

        Dim lastmatch As Boolean = matchFound
        matchFound = False
        If Not Me.LookupEnabled Then Exit Sub
        If Me.Text.Length = 0 Then
        Else
            Dim low As Integer = 0
            Dim high As Integer = Me.Items.Count - 1
            matchIndex = FindItem(Me.Text.ToLower, low, high)
            If matchIndex >= 0 Then
                matchFound = True
                matchKeyID = DirectCast(Me.Items(matchIndex), ItemData)._ID
                ' This is set before SelectedIndex changes Text, so the re-entrant OnTextChanged
                ' sees an equal value and exits at once.
                lastval = DirectCast(Me.Items(matchIndex), ItemData)._Display.ToLower
                ' E.g. with items "Apple" and "Apricot" and typed "ap", Text becomes "Apple" with
                ' "ple" selected, so further typing replaces the completed part.
                Dim startofsel As Integer = Me.Text.Length
                Me.SelectedIndex = matchIndex
                Me.SelectionStart = startofsel
                Me.SelectionLength = Me.Text.Length - Me.SelectionStart
                OnLostFocus(Nothing)
            End If
        End If
        lastval = Me.Text.ToLower
        If lastmatch And Not matchFound Then RaiseEvent MatchWasLost()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        If e IsNot Nothing Then MyBase.OnLostFocus(e)
        If Not Me.LookupEnabled Then Exit Sub
        If matchFound Then
            RaiseEvent MatchWasFound(CStr(matchKeyID))
        Else
            Me.Text = NoMatchText
        End If
    End Sub

    ''' <summary>
    ''' Binary search over Items from low to high, returning the index of the first item whose
    ''' display starts with text, ignoring case, or -1.
    ''' </summary>
    Private Function FindItem(ByRef text As String, ByVal low As Integer, ByVal high As Integer) As Integer
        If low < high Then
            ' CInt rounds halves to even: low 0 and high 3 give 2, while low 0 and high 1 give 0.
            Dim middle As Integer = CInt((high + low) / 2)
            Dim start As String
            start = CType(Me.Items.Item(middle), ItemData)._Display
            If start.Length >= text.Length Then
                Dim result As Integer
                ' Spaces and dashes are swapped in both strings, with Chr(13) as a placeholder,
                ' before the case-insensitive comparison of text with the item's prefix.
                Dim newtext As String = text.Replace(" ", Chr(13)).Replace("-", " ").Replace(Chr(13), "-")
                Dim newstart As String = start.Substring(0, text.Length).Replace(" ", Chr(13)).Replace("-", " ").Replace(Chr(13), "-")
                result = String.Compare(newtext, newstart, True)
                If result < 0 Then
                    Return FindItem(text, low, (middle - 1))
                ElseIf result > 0 Then
                    Return FindItem(text, (middle + 1), high)
                Else
                    ' On a prefix match the lower half is searched as well, so the earliest
                    ' matching item wins over a later one.
                    Dim lowerr As Integer = FindItem(text, low, middle - 1)
                    If lowerr = -1 Then
                        Return middle
                    Else
                        Return lowerr
                    End If
                End If
            Else
                ' An item shorter than text cannot start with it, so the whole strings are
                ' compared only to choose which half to search.
                Dim result As Integer = String.Compare(text, start, True)
                If result < 0 Then
                    Return FindItem(text, low, middle - 1)
                ElseIf result > 0 Then
                    Return FindItem(text, middle + 1, high)
                Else
                End If
            End If
        ElseIf low > high Then
            Return -1
        Else
            Dim s As String = CType(Me.Items.Item(low), ItemData)._Display
            If s.Length < text.Length Then
                Return -1
            End If

            Dim result As Integer = String.Compare(text, s.Substring(0, text.Length), True)
            If result = 0 Then Return low Else Return -1
        End If
    End Function

    Private Sub AutoFillTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        ' Val reads the leading number, so "12abc" gives 12; values outside 1 to Integer.MaxValue
        ' become 0 and leave the text alone.
        Dim v As Double = Val(Me.Text)
        Dim i As Integer = If(v > 0 AndAlso v <= Integer.MaxValue, CInt(v), 0)
        If i > 0 Then
            ' Linear scan, because the list is ordered by text and not by ID.
            For Each iddata As ItemData In Me.Items
                If iddata._ID = i Then
                    Me.Text = iddata._Display
                    Exit Sub
                End If
            Next
        End If
    End Sub
End Class
