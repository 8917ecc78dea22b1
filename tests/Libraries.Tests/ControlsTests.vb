Imports Lorravo.Controls

Public Class ControlsTests
    <Fact>
    Public Sub TextBoxValueParsesCurrencyAndNumbers()
        Dim cur As New Lorravo.Controls.TextBox With {.IsCurrency = True}
        cur.Value = "$1,234.50"
        ' The IsCurrency parsing drops the "$" and "," and yields the Decimal 1234.5.
        Assert.Equal(1234.5D, cur.Value)
        Dim num As New Lorravo.Controls.TextBox With {.IsNumeric = True, .Text = "12abc"}
        ' With IsNumeric set, the leading digits of "12abc" are read as the Double 12.
        Assert.Equal(12.0, num.Value)
        Dim plain As New Lorravo.Controls.TextBox With {.Text = "12abc", .RegularExpression = "\d+"}
        Assert.Equal("12abc", plain.Value)
        ' Valid is False although "12abc" contains digits, so the pattern is checked against the
        ' whole text.
        Assert.False(plain.Valid)
    End Sub

    ''' <summary>
    ''' The subclass exposes the protected OnKeyPress, so a test can feed keystrokes without a
    ''' window.
    ''' </summary>
    Private Class TypingComboBox
        Inherits Lorravo.Controls.ComboBox
        Public Sub Type(c As Char)
            OnKeyPress(New System.Windows.Forms.KeyPressEventArgs(c))
        End Sub
    End Class

    <Fact>
    Public Sub ComboBoxCompletesPrefixAndRaisesMatch()
        ' FindMatchOnLostFocus is turned off, so in this test only typing drives matching.
        Dim cb As New TypingComboBox With {.AutoComplete = True, .FindMatchOnLostFocus = False}
        cb.Items.Add(New ComplexItem("Smith Sand", 7, "smith"))
        cb.Items.Add(New ComplexItem("Jones Gravel", 9, "jones"))
        Dim found As Integer = -1
        AddHandler cb.MatchWasFound, Sub(id As Integer, ByRef item As Object) found = id
        ' "j" is a prefix of only "Jones Gravel", so the box completes to it, raises MatchWasFound
        ' with its id 9 and stores 9 in matchID.
        cb.Type("j"c)
        Assert.Equal("Jones Gravel", cb.Text)
        Assert.Equal(9, found)
        Assert.Equal(9, cb.matchID)
    End Sub

    ''' <summary>
    ''' Like TypingComboBox, but it also exposes OnLeave so a test can simulate focus leaving the
    ''' box.
    ''' </summary>
    Private Class TypingOldComboBox
        Inherits OldComboBox
        Public Sub Type(c As Char)
            OnKeyPress(New System.Windows.Forms.KeyPressEventArgs(c))
        End Sub
        Public Sub LeaveBox()
            OnLeave(EventArgs.Empty)
        End Sub
    End Class

    <Fact>
    Public Sub OldComboBoxCompletesPrefix()
        Dim cb As New TypingOldComboBox With {.AutoComplete = True}
        cb.Items.Add(New ComplexItem("Gravel", 3, Nothing))
        Dim found As Integer = -1
        AddHandler cb.MatchWasFound, Sub(id As Integer, ByRef item As Object) found = id
        cb.Type("g"c)
        Assert.Equal("Gravel", cb.Text)
        ' Leaving the box with the completed item keeps it and reports the match.
        cb.LeaveBox()
        Assert.Equal("Gravel", cb.Text)
        Assert.Equal(3, found)
    End Sub

    ' A link whose click clears the panel it stands on, as each "<< Go back" does, ends its click as the window's
    ' mouse message does (click, then mouse up), and is disposed after it.
    <Fact>
    Public Sub NewTaskPanelLinkClearsItsOwnPanel()
        Dim tasks As New NewTaskPanel
        Dim link = tasks.AddPanel("Results", False).AddLink("btnTaskGoBack", "<< Go back")
        AddHandler link.Click, Sub() tasks.ClearPanel()
        Dim f As New System.Windows.Forms.Form
        f.Controls.Add(tasks)
        f.Show()
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' These arguments describe a single left-button click at x 20, y 5, with no wheel
        ' movement.
        Dim mouse As New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 20, 5, 0)
        ' Mouse down and up are taken from LinkLabel, which overrides them, while OnClick is
        ' Control's. Calling them in this order replays a real click.
        GetType(System.Windows.Forms.LinkLabel).GetMethod("OnMouseDown", flags).Invoke(link, {mouse})
        GetType(System.Windows.Forms.Control).GetMethod("OnClick", flags).Invoke(link, {EventArgs.Empty})
        GetType(System.Windows.Forms.LinkLabel).GetMethod("OnMouseUp", flags).Invoke(link, {mouse})
        ' Pumping pending messages lets any work queued during the click finish before the
        ' disposal is checked.
        System.Windows.Forms.Application.DoEvents()
        Assert.True(link.IsDisposed)
        f.Close()
    End Sub

    <Fact>
    Public Sub AutoFillTextBoxFindsFirstPrefixMatch()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name")
        dt.Rows.Add(3, "Gravel")
        dt.Rows.Add(5, "Sand")
        dt.Rows.Add(8, "Sandstone")
        Dim box As New AutoFillTextBox
        ' The key column is "ID" and the shown column is "Name". Matching runs on each change of
        ' Text.
        box.Initialize(dt, "ID", "Name", New DataBinder)
        Dim found As String = Nothing
        AddHandler box.MatchWasFound, Sub(id As String) found = id
        ' Both "Sand" (5) and "Sandstone" (8) start with "sa" in any letter case. The first one in
        ' row order wins, and the event passes the key as the string "5".
        box.Text = "sa"
        Assert.True(box.matchFound)
        Assert.Equal(5, box.matchKeyID)
        Assert.Equal("5", found)
        ' No name starts with "x", so the earlier match is cleared.
        box.Text = "x"
        Assert.False(box.matchFound)
    End Sub

    <Fact>
    Public Sub DataBinderCopiesRowToControlsAndBack()
        Dim dt As New DataTable
        dt.Columns.Add("Name")
        dt.Columns.Add("Miles", GetType(Integer))
        dt.Columns.Add("Taxed", GetType(Boolean))
        Dim dr As DataRow = dt.Rows.Add("Pit A", 12, True)
        Dim name As New Lorravo.Controls.TextBox, miles As New Lorravo.Controls.TextBox
        Dim taxed As New System.Windows.Forms.CheckBox
        Dim binder As New DataBinder
        binder.AddBinding(name, "Name", "Text")
        ' The kind "Num" reads the text as a number on the way back, so "30 mi" below stores the
        ' Integer 30.
        binder.AddBinding(miles, "Miles", "Num")
        ' The kind "Boolean" ties the column to the check box's Checked state in both directions.
        binder.AddBinding(taxed, "Taxed", "Boolean")
        binder.UpdateControls(dr)
        Assert.Equal("Pit A", name.Text)
        Assert.Equal("12", miles.Text)
        Assert.True(taxed.Checked)
        name.Text = "Pit B" : miles.Text = "30 mi" : taxed.Checked = False
        binder.UpdateDatarow(dr)
        Assert.Equal("Pit B", dr("Name"))
        Assert.Equal(30, dr("Miles"))
        Assert.False(dr("Taxed"))
    End Sub
End Class
