''' <summary>
''' Builds a vertical form at run time, one row per Add call. Each Add method places its controls at
''' the row offset nextY, advances nextY by the row's height and sets the panel's height to match,
''' so the panel grows with every call and rows appear in call order. Input controls are registered
''' by name in newControls, which GetControlValue reads later. Clicks on added buttons and links,
''' and the match events of added combo boxes, are relayed as the panel's own events so one owner
''' can handle them all.
''' </summary>
Public Class SubPanel

#Region "Constructor"

    ''' <summary>
    ''' Top of the next row; the first added row starts 24 pixels down and each Add moves it past
    ''' what it placed.
    ''' </summary>
    Private nextY As Integer = 24
    Private newControlNames As New ArrayList
    Private newControls As New Hashtable

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "Methods"

    Public Function AddLink(ByVal name As String, ByVal text As String) As LinkLabel

        Dim newLink As New LinkLabel

        Me.Controls.Add(newLink)
        Me.newControlNames.Add(name)
        ' Hashtable.Add throws on a name already registered, after the control has already joined
        ' Controls, so each name must be unique on the panel.
        Me.newControls.Add(name, newLink)

        newLink.LinkBehavior = Windows.Forms.LinkBehavior.HoverUnderline
        newLink.Location = New Point(16, nextY)
        newLink.Name = name
        newLink.Size = New Size(Me.Width, 16)
        newLink.TabIndex = 0
        newLink.TabStop = True
        newLink.Text = text

        AddHandler newLink.Click, AddressOf ButtonClicked

        ' Rows are 28 pixels: a first link sits at y 24, after which nextY and the panel height
        ' are both 52.
        nextY += 28
        Me.Height = nextY

        Return newLink

    End Function

    Public Function AddButton(ByVal name As String, ByVal text As String) As Button

        Dim newButton As New Button

        Me.Controls.Add(newButton)
        Me.newControlNames.Add(name)
        Me.newControls.Add(name, newButton)

        newButton.BackColor = System.Drawing.SystemColors.Control
        newButton.FlatStyle = Windows.Forms.FlatStyle.Flat
        ' Right-aligned 20 pixels from the panel's edge, using the button's default width since
        ' none is set.
        newButton.Location = New System.Drawing.Point(Me.Width - newButton.Width - 20, nextY)
        newButton.Name = name
        newButton.Text = text

        AddHandler newButton.Click, AddressOf ButtonClicked

        ' Buttons take 32 pixels per row instead of 28.
        nextY += 32
        Me.Height = nextY

        Return newButton

    End Function

    ''' <summary>
    ''' Late-bound sender.Name is the name passed to AddLink or AddButton, so one OnButtonClick
    ''' handler can tell the controls apart.
    ''' </summary>
    Private Sub ButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        RaiseEvent OnButtonClick(sender.Name)

    End Sub

    ''' <summary>
    ''' The label sits at x 16 with labelWidth, and the picker starts 8 pixels after it and
    ''' stretches to 20 pixels from the right edge. Example: labelWidth 100 on a 300-pixel panel
    ''' puts the picker at x 124 with width 156.
    ''' </summary>
    Public Function AddDateTime(ByVal name As String, ByVal label As String, ByVal labelWidth As Integer, ByVal value As String) As DateTimePicker

        Dim newLabel As New System.Windows.Forms.Label
        Dim newDateTime As New DateTimePicker

        Me.Controls.Add(newLabel)
        Me.Controls.Add(newDateTime)
        Me.newControlNames.Add("lbl" & name)
        Me.newControlNames.Add(name)
        ' Only the picker is registered for lookup; the label is reachable just through Controls.
        Me.newControls.Add(name, newDateTime)

        newLabel.Location = New Point(16, nextY)
        newLabel.Size = New Size(labelWidth, 24)
        newLabel.Text = label
        newLabel.Name = "lbl" & name
        newDateTime.Location = New Point(labelWidth + 24, nextY)
        newDateTime.Size = New Size(Me.Width - newDateTime.Left - 20, 16)
        ' CDate parses value using the current culture and throws InvalidCastException if it
        ' cannot.
        newDateTime.Value = CDate(value)
        newDateTime.Name = name

        newDateTime.Format = System.Windows.Forms.DateTimePickerFormat.Short

        nextY += 28
        Me.Height = nextY

        Return newDateTime

    End Function

    ''' <summary>
    ''' Uses the same label-and-field layout as AddDateTime.
    ''' </summary>
    Public Function AddDropDownListbox(ByVal name As String, ByVal label As String, ByVal labelWidth As Integer, ByRef complexItems As ArrayList, ByVal text As String) As ComboBox

        Dim newLabel As New System.Windows.Forms.Label
        Dim newCombo As New ComboBox

        Me.Controls.Add(newLabel)
        Me.Controls.Add(newCombo)
        Me.newControlNames.Add("lbl" & name)
        Me.newControlNames.Add(name)
        Me.newControls.Add(name, newCombo)

        newLabel.Location = New Point(16, nextY)
        newLabel.Size = New Size(labelWidth, 24)
        newLabel.Text = label
        newLabel.Name = "lbl" & name
        newCombo.Location = New Point(labelWidth + 24, nextY)
        newCombo.Size = New Size(Me.Width - newCombo.Left - 20, 16)
        newCombo.Name = name

        ' Sorted is set before loading so each item is placed in order as it is added; every
        ' element of complexItems must be a ComplexItem, or the loop's cast throws.
        newCombo.Sorted = True
        For Each ci As ComplexItem In complexItems
            newCombo.Items.Add(ci)
        Next
        newCombo.Text = text

        ' The combo's match events are forwarded through the relays below as OnMatchNotFound,
        ' OnMatchFound and OnMatchLost, with their arguments passed through unchanged.
        AddHandler newCombo.MatchNotMade, AddressOf MatchNotFound
        AddHandler newCombo.MatchWasFound, AddressOf MatchFound
        AddHandler newCombo.MatchWasLost, AddressOf MatchLost

        nextY += 28
        Me.Height = nextY

        Return newCombo

    End Function

    Private Sub MatchFound(ByVal id As Integer, ByRef item As Object)

        RaiseEvent OnMatchFound(id, item)

    End Sub

    Private Sub MatchLost()

        RaiseEvent OnMatchLost()

    End Sub

    Private Sub MatchNotFound(ByVal text As String)

        RaiseEvent OnMatchNotFound(text)

    End Sub

    ''' <summary>
    ''' The list is 200 pixels tall in details view, 8 pixels from the left, with 8 pixels of
    ''' spacing below, so nextY grows by 208. Its column widths are refit whenever the panel is
    ''' invalidated.
    ''' </summary>
    Public Function AddListView(ByVal name As String, ByRef dt As DataTable) As ListView

        Dim newListView As New ListView

        Me.Controls.Add(newListView)
        Me.newControlNames.Add(name)
        Me.newControls.Add(name, newListView)

        newListView.Location = New Point(8, nextY)
        newListView.Size = New Size(Me.Width - 20, 200)
        newListView.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        newListView.FullRowSelect = True
        newListView.GridLines = True
        newListView.HideSelection = False
        newListView.LabelWrap = False
        newListView.MultiSelect = False
        newListView.Name = name
        newListView.View = Windows.Forms.View.Details

        nextY += newListView.Height + 8
        Me.Height = nextY

        Return newListView

    End Function

    ''' <summary>
    ''' Uses the same layout as AddDateTime, with a 16-pixel-tall label.
    ''' </summary>
    Public Function AddTextBox(ByVal name As String, ByVal label As String, ByVal labelWidth As Integer, ByVal value As String) As TextBox

        Dim newLabel As New System.Windows.Forms.Label
        Dim newTextBox As New TextBox

        Me.Controls.Add(newLabel)
        Me.Controls.Add(newTextBox)
        Me.newControlNames.Add("lbl" & name)
        Me.newControlNames.Add(name)
        Me.newControls.Add(name, newTextBox)

        newLabel.Location = New Point(16, nextY)
        newLabel.Size = New Size(labelWidth, 16)
        newLabel.Text = label
        newLabel.Name = "lbl" & name
        newTextBox.Location = New Point(labelWidth + 24, nextY)
        newTextBox.Size = New Size(Me.Width - newTextBox.Left - 20, 16)
        newTextBox.Text = value
        newTextBox.Name = name
        newTextBox.BorderStyle = Windows.Forms.BorderStyle.FixedSingle

        nextY += 28
        Me.Height = nextY

        Return newTextBox

    End Function

    ''' <summary>
    ''' Adds a full-width, word-wrapped label whose height is measured from its text, so long text
    ''' gives a taller row. Its name comes from the panel's own Name, not an argument, and it is not
    ''' put in newControls, so GetControlValue cannot read it.
    ''' </summary>
    Public Function AddLabel(ByVal label As String) As Label

        Dim newLabel As New System.Windows.Forms.Label
        Dim g As System.Drawing.Graphics

        Me.Controls.Add(newLabel)
        Me.newControlNames.Add("lbl" & Me.Name)
        Me.newControlNames.Add(Me.Name)

        newLabel.Text = label
        newLabel.Location = New Point(16, nextY)
        newLabel.Width = Me.Width - 20
        newLabel.Name = "lbl" & Me.Name
        g = newLabel.CreateGraphics
        ' MeasureString wraps at the label's width and returns a Single height, which is converted
        ' to Integer on assignment.
        newLabel.Height = g.MeasureString(label, newLabel.Font, newLabel.Width, New StringFormat).Height
        g.Dispose()

        nextY += newLabel.Height + 8
        Me.Height = nextY

        Return newLabel

    End Function

    ''' <summary>
    ''' Returns an Object chosen by the control's runtime type name. A TextBox or any unlisted type
    ''' gives its Text, and a ComboBox gives matchID after a match and -1 otherwise. A name that was
    ''' never registered falls through, and the function returns Nothing.
    ''' </summary>
    Public Function GetControlValue(ByVal name As String)

        If newControls.ContainsKey(name) Then
            Dim newC As Control
            newC = newControls(name)
            ' Matching the exact type name means a subclass with a different name takes the Case
            ' Else branch.
            Select Case newC.GetType.Name
                Case "TextBox"
                    Return newC.Text
                Case "ComboBox"
                    Dim c As ComboBox
                    c = newC
                    If c.MatchFound Then
                        Return c.matchID
                    Else
                        Return -1
                    End If
                Case Else
                    Return newC.Text
            End Select
        Else

        End If

    End Function

    ''' <summary>
    ''' Each time the panel is invalidated, every child whose type is exactly ListView has its
    ''' columns set to width -2. WinForms treats -2 as fitting each column to its header text, with
    ''' the last column filling the remaining width.
    ''' </summary>
    Private Sub SubPanel_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated

        Dim c As Control
        Dim lv As ListView
        Dim ch As ColumnHeader
        Dim tabWidths As New ArrayList
        Dim cs As ArrayList
        cs = New ArrayList
        For Each c In Me.Controls
            If c.GetType Is GetType(ListView) Then
                lv = c
                For Each ch In lv.Columns
                    ch.Width = -2
                Next
            End If
        Next

    End Sub

    Private Sub SubPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    End Sub

#End Region

#Region "Attributes"

    ''' <summary>
    ''' Reads and writes the text of the lblNewRecord label.
    ''' </summary>
    Public Property Title() As String
        Get
            Return lblNewRecord.Text
        End Get
        Set(ByVal Value As String)
            lblNewRecord.Text = Value
        End Set
    End Property

#End Region

#Region "Events"

    ''' <summary>
    ''' Carries the Name of the clicked button or link.
    ''' </summary>
    Public Event OnButtonClick(ByVal name As String)
    Public Event OnMatchFound(ByVal id As Integer, ByRef item As Object)
    Public Event OnMatchLost()
    Public Event OnMatchNotFound(ByVal text As String)

#End Region

End Class
