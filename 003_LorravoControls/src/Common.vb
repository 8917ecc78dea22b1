''' <summary>
''' Shared helpers for the controls. ItemData pairs a display string with an integer ID and shows
''' the string in lists. Common converts between currency text and numbers and orders strings with
''' dashes first. DataBinder maps DataTable column names to form controls plus a type word, and
''' copies values from a DataRow into the controls, back again, or clears them.
''' </summary>
Public Class ItemData
    Public _Display As String
    Public _ID As Integer
    Public Sub Initialize()
        _Display = "" : _ID = -1
    End Sub
    Public Sub Initialize(ByVal Display As String, ByVal ID As Integer)
        _Display = Display : _ID = ID
    End Sub

    ''' <summary>
    ''' List controls show an item through ToString, so the display text is what appears in the
    ''' list.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me._Display
    End Function
End Class
Public Class Common
    Public Shared Function GetNumFromCur(ByVal s As String) As Decimal
        ' Drops "$" and commas, then Val reads the leading number: "$1,234.50" gives 1234.5, and
        ' text that does not start with a number gives 0.
        Return Val(s.Replace("$", "").Replace(",", ""))
    End Function

    Public Shared Function GetCurFromNum(ByVal d As Decimal) As String
        Return String.Format("{0:C}", d)
    End Function


    ''' <summary>
    ''' Orders two strings character by character, ignoring case, with a dash before every other
    ''' character; when one string is a prefix of the other, the shorter comes first.
    ''' </summary>
    Public Shared Function CompareStringsForSortedList(ByVal s1 As String, _
    ByVal s2 As String) As Integer
        'function to sort strings for Sorted Lists instead of CompareOrdinal
        Dim length As Integer = System.Math.Min(s1.Length, s2.Length)
        Dim c1 As String
        Dim c2 As String

        Dim i As Integer
        For i = 0 To length - 1
            c1 = s1.Substring(i, 1).ToLower
            c2 = s2.Substring(i, 1).ToLower
            'compare the characters
            If c1 <> "-" And c2 <> "-" Then
                'if both characters are letters, compare normally
                If c1 < c2 Then
                    Return -1
                ElseIf c1 > c2 Then
                    Return 1
                Else
                    'they are equal. go to the next character
                End If
            Else
                'if c1 is dash
                If c1 = "-" And c2 <> "-" Then
                    ' E.g. "a-b" against "ab": at position 1 the dash meets "b", so the result is
                    ' -1.
                    Return -1
                ElseIf c1 <> "-" And c2 = "-" Then
                    Return 1
                Else
                    'they are equal (both dashes). go to next character
                End If
            End If
        Next
        ' Math.Sign keeps the result at -1, 0 or 1; e.g. "ab" against "abc" gives -1.
        Return Math.Sign(s1.Length - s2.Length)
    End Function
End Class


Public Class DataBinder
    ''' <summary>
    ''' Both tables are keyed by column name, with binds holding the control and types holding its
    ''' type word.
    ''' </summary>
    Dim binds As New Hashtable
    Dim types As New Hashtable
    Public Sub AddBinding(ByRef control As Control, ByVal columnName As String, _
    ByVal type As String)
        ' Hashtable.Add throws on a key that is already present, so each column can be bound only
        ' once.
        binds.Add(columnName, control)
        types.Add(columnName, type)
    End Sub

    Public Sub ClearControls()
        For Each key As String In binds.Keys
            ' Each control has its own Try, so a failing control shows a message and the remaining
            ' controls are still handled.
            Try
                Dim ctrl As Control = CType(binds.Item(key), Control)
                If TypeOf ctrl Is CheckBox AndAlso CStr(types.Item(key)).ToLower = "boolean" Then
                    DirectCast(ctrl, CheckBox).Checked = False
                ElseIf TypeOf ctrl Is RadioButton AndAlso CStr(types.Item(key)).ToLower = "boolean" Then
                    DirectCast(ctrl, RadioButton).Checked = False
                Else
                    ctrl.Text = ""
                End If
            Catch ex As Exception
                MsgBox("Error:" & ex.Message)
            End Try
        Next
    End Sub

    Public Function HasChanges(ByRef dr As DataRow) As Boolean
        Return False
    End Function

    Public Sub UpdateControls(ByRef dr As DataRow)
        'update form controls with the data from the datarow
        For Each key As String In binds.Keys
            Try
                Dim ctrl As Control = CType(binds.Item(key), Control)
                Dim s As String = If(dr.IsNull(key), "", CStr(dr.Item(key)))
                Select Case CStr(types.Item(key)).ToLower
                    Case "boolean"
                        If ctrl.GetType().Name = "CheckBox" Then
                            Dim chk As CheckBox = DirectCast(ctrl, CheckBox)
                            chk.Checked = s <> "" AndAlso CBool(s)
                        ElseIf ctrl.GetType().Name = "RadioButton" Then
                            Dim rad As RadioButton = DirectCast(ctrl, RadioButton)
                            rad.Checked = s <> "" AndAlso CBool(s)
                        End If
                    Case Else
                        ' Mono's DateTimePicker.Text takes only its own display format, so a date goes in
                        ' through Value.
                        If TypeOf ctrl Is DateTimePicker Then
                            If Not dr.IsNull(key) Then DirectCast(ctrl, DateTimePicker).Value = CDate(dr.Item(key))
                        Else
                            ctrl.Text = s
                        End If
                End Select
            Catch ex As Exception
                MsgBox("Error:" & ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Reads each control through late binding (Text, Value or Checked) according to its type word;
    ''' unknown type words are ignored.
    ''' </summary>
    Public Sub UpdateDatarow(ByRef dr As DataRow)
        'update the data row with information from the bound controls
        For Each key As String In binds.Keys
            ' A read-only column throws ReadOnlyException, which is passed over silently; other
            ' errors show a message.
            Try
                Select Case CStr(types.Item(key)).ToLower
                    Case "text"
                        ' A cell is written only when it is null or differs from the control.
                        If dr.IsNull(key) OrElse dr.Item(key) <> binds.Item(key).text Then
                            dr.Item(key) = binds.Item(key).Text
                        End If
                    Case "value"
                        If dr.IsNull(key) OrElse dr.Item(key) <> binds.Item(key).value Then
                            dr.Item(key) = binds.Item(key).value

                        End If
                    Case "num"
                        ' Val turns non-numeric text into 0, so "abc" stores 0 and "12 kg" stores
                        ' 12.
                        If dr.IsNull(key) OrElse dr.Item(key) <> Val(binds.Item(key).text) Then
                            dr.Item(key) = Val(binds.Item(key).Text)
                        End If
                    Case "boolean"
                        If dr.IsNull(key) OrElse dr.Item(key) <> binds.Item(key).Checked Then
                            dr.Item(key) = binds.Item(key).Checked
                        End If
                End Select
            Catch e1 As ReadOnlyException

            Catch ex As Exception
                MsgBox("Error:" & ex.Message)
            End Try
        Next
    End Sub
End Class
