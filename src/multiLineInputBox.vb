' Shows a dialog that builds one label and one text box for each entry in promptString, checks
' each box's text as focus leaves it, and hands the accepted texts back in returnValue. A caller
' fills the public lists and settings, with entries matched by index, before the form is shown.
' The Shown handler pads the shorter lists, builds the controls and sizes the form. The Validating
' handler applies the per-box rules and stores good text. The OK and Cancel handlers set
' DialogResult, and Closing resets the settings and removes the built controls for the next use.
Imports System.Text.RegularExpressions

Public Class multiLineInputBox
    ''' <summary>
    ''' Settings a caller sets before showing the form; each list is read by box index, so item n
    ''' applies to the nth prompt.
    ''' </summary>
    Public multiLineTitle As String
    Public multiLineButtons As Integer = buttonOptions.OKCancel
    Public requiredValues As Integer = requiredInputOptions.All
    Public invalidCharacters As New List(Of String)
    Public characterCase As String = inputValueType.Any
    Public uniqueTest As Integer = uniqueness.Independent
    Public promptString As New List(Of String)
    Public defaultValue As New List(Of String)
    Public requiredInputType As New List(Of Integer)
    Public inputValueMaximumCharacterCount As New List(Of Integer)
    Public invalidResponse As New List(Of String)
    Public exclusionsList As New List(Of List(Of String))
    Public validationRegex As New List(Of String)
    Public returnValue As New List(Of String)
    Public returnError As String

    ''' <summary>
    ''' Controls built in Shown; they are kept so Closing can remove them from the form.
    ''' </summary>
    Dim promptLabelList As New List(Of Label)
    Dim inputBoxList As New List(Of TextBox)
    ''' <summary>
    ''' Set while the mouse is over Cancel, so moving focus to Cancel does not run validation or
    ''' raise error boxes.
    ''' </summary>
    Dim overCancelButton As Boolean

    Enum buttonOptions
        OKOnly = 1
        OKCancel = OKOnly + 2
        YesNo = OKOnly + 3
        YesNoCancel = YesNo + 3
    End Enum

    Enum inputValueType
        Any = &H201
        Numeric = Any + 1
        NotNumberStart = Any + 2
        Upper = Any + 3
        Lower = Any + 4
        Sentence = Any + 5
    End Enum

    Enum requiredInputOptions
        All = &H101
        AnySingle = All + 1
        FirstAndSecond = All + 2
        FirstAndAnyOther = All + 3
    End Enum

    Enum uniqueness
        Independent = &H400
        Combined = Independent + 1
        First = Independent + 2
        NotFirst = Independent + 3
        IndependentButSeparate = Independent + 16
        CombinedButSeparate = Independent + 17
    End Enum


    Private Sub multiLineInputBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        overCancelButton = False
    End Sub

    ''' <summary>
    ''' Builds the whole layout each time the form is shown, because Closing strips the built
    ''' controls out again.
    ''' </summary>
    Private Sub multiLineInputBox_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim tabCount As Integer
        Dim free As Integer

        If promptString.Count > 0 Then

            ' tabCount is the running vertical position where the next control goes.
            tabCount = 5
            Dim spacing As Integer = 8
            Dim labelSpacing As Integer = 1
            ' The outer height minus the client height, less 4, is added back when the form is
            ' resized so the client area fits the controls.
            Dim formEdges As Integer = Me.Height - Me.ClientSize.Height - 4 '(left,right,bottom edges + x button top bar)
            returnValue.Clear()
            returnError = ""
            promptLabelList.Clear()
            inputBoxList.Clear()

            ' Each shorter per-box list is padded so that indexing it by any box number in later
            ' handlers does not go out of range.
            If defaultValue.Count < promptString.Count Then
                For free = defaultValue.Count - 1 To promptString.Count - 1
                    defaultValue.Add("")
                Next
            End If

            If invalidResponse.Count < promptString.Count Then
                For free = invalidResponse.Count - 1 To promptString.Count - 1
                    invalidResponse.Add("Invalid or duplicate value")
                Next
            End If

            If exclusionsList.Count < promptString.Count Then
                For free = exclusionsList.Count - 1 To promptString.Count - 1
                    Dim addList As New List(Of String)
                    exclusionsList.Add(addList)
                Next
            End If

            If validationRegex.Count < promptString.Count Then
                For free = validationRegex.Count - 1 To promptString.Count - 1
                    validationRegex.Add("")
                Next
            End If

            If requiredInputType.Count < promptString.Count Then
                For free = requiredInputType.Count - 1 To promptString.Count - 1
                    ' &H101 matches none of the Select Case branches in inputBox_Validating, so
                    ' padded boxes get no case or number rule.
                    requiredInputType.Add(&H101)
                Next
            End If

            If inputValueMaximumCharacterCount.Count < promptString.Count Then
                For free = inputValueMaximumCharacterCount.Count - 1 To promptString.Count - 1
                    ' -1 means no length limit, since the check in inputBox_Validating only
                    ' applies to positive maximums.
                    inputValueMaximumCharacterCount.Add(-1)
                Next
            End If


            ' returnValue starts as the defaults, so a box that is never left keeps its default.
            For free = 0 To promptString.Count - 1
                returnValue.Add(defaultValue.Item(free))
            Next

            For free = 0 To promptString.Count - 1

                Dim newLabel As New Label
                newLabel.Top = tabCount
                newLabel.Width = Me.Width
                newLabel.Left = 2
                newLabel.Text = promptString.Item(free)
                ' The index in each name is read back by inputBox_Validating to find that box's
                ' settings.
                newLabel.Name = "promptString" & free
                Me.Controls.Add(newLabel)

                promptLabelList.Add(newLabel)

                ' Example: with label height L and box height B, label 0 sits at 5, box 0 at
                ' 5+L+1, and label 1 at 5+L+1+B+8.
                tabCount += newLabel.Height + labelSpacing

                Dim newInputBox As New TextBox
                newInputBox.Top = tabCount
                newInputBox.Width = Me.Width - 30
                newInputBox.Left = 5
                newInputBox.Text = defaultValue.Item(free)
                newInputBox.Name = "inputBox" & free

                Me.Controls.Add(newInputBox)
                inputBoxList.Add(newInputBox)


                AddHandler newInputBox.Validating, AddressOf inputBox_Validating
                AddHandler newInputBox.KeyDown, AddressOf inputBox_KeyDown

                tabCount = tabCount + newInputBox.Height + spacing
                ' The button panel is moved under each new box, so after the loop it sits below
                ' the last one.
                multiControlPanel.Top = tabCount

            Next

            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Text = multiLineTitle
            Me.Height = multiControlPanel.Top + multiControlPanel.Height + formEdges + 10
            Me.Width = multiControlPanel.Left + multiControlPanel.Width + 20
            ' Selecting box 0 puts the cursor in the first entry when the dialog appears.
            inputBoxList.Item(0).Select()


        Else
            ' With no prompts, setting DialogResult on a form shown modally closes it at once as a
            ' cancel.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If


    End Sub
    ''' <summary>
    ''' Runs as focus leaves a box. Any rule that fails throws, and the Catch shows the message,
    ''' resets the box to its default and reselects it.
    ''' </summary>
    Private Sub inputBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        If Not overCancelButton Then

            Dim thisInputBox As TextBox = sender
            Dim inputBoxNumber As Integer = CInt(thisInputBox.Name.Replace("inputBox", ""))
            Dim tempString As String

            Try

                ' Empty text skips every rule and is stored as an empty string.
                If thisInputBox.Text <> "" Then
                    If invalidCharacters.Count > 0 Then
                        For Each tempString In invalidCharacters
                            If thisInputBox.Text.Contains(tempString) Then Throw New System.Exception("Invalid Character " & tempString)
                        Next
                    End If

                    ' Checked before the case rules, so the length tested is the text as typed.
                    If inputValueMaximumCharacterCount.Item(inputBoxNumber) > 0 And thisInputBox.Text.Length > inputValueMaximumCharacterCount.Item(inputBoxNumber) Then Throw New System.Exception("Too many characters in:" & thisInputBox.Text & " (max " & inputValueMaximumCharacterCount.Item(inputBoxNumber) & ")")

                    Select Case requiredInputType.Item(inputBoxNumber)

                        Case inputValueType.Lower
                            thisInputBox.Text = thisInputBox.Text.ToLower

                        Case inputValueType.Upper
                            thisInputBox.Text = thisInputBox.Text.ToUpper

                        Case inputValueType.Numeric
                            If IsNumeric(thisInputBox.Text) = False Then Throw New System.Exception("Number expected " & thisInputBox.Text)

                        Case inputValueType.NotNumberStart
                            ' Rejects text whose first character is a digit, for example "3rd".
                            If IsNumeric(thisInputBox.Text.Substring(0, 1)) = True Then Throw New System.Exception("Entry cannot start with a digit " & thisInputBox.Text)

                        Case inputValueType.Sentence
                            ' Example: "hELLO wORLD" becomes "Hello world".
                            thisInputBox.Text = thisInputBox.Text.Substring(0, 1).ToUpper + thisInputBox.Text.Substring(1).ToLower

                    End Select

                    ' Runs after the case change, so the pattern is matched against the converted
                    ' text.
                    If validationRegex.Item(inputBoxNumber) <> "" Then ' validate against regular expressions
                        If Not New Regex(validationRegex.Item(inputBoxNumber)).IsMatch(thisInputBox.Text) Then
                            Throw New System.Exception("Input value not valid " & thisInputBox.Text)
                        End If
                    End If


                    ' Checked only when this box has its own exclusion list; otherwise the Else
                    ' branch still applies the duplicate check for Combined.
                    If exclusionsList.Item(inputBoxNumber).Count > 0 Then 'check against previous values

                        Select Case uniqueTest

                            Case uniqueness.Independent
                                ' A value in the box's exclusion list is allowed only if it equals
                                ' that box's default. Other nonempty boxes may not hold the same
                                ' text.
                                If exclusionsList.Item(inputBoxNumber).Contains(thisInputBox.Text) And thisInputBox.Text <> defaultValue.Item(inputBoxNumber) Then Throw New System.Exception(invalidResponse.Item(inputBoxNumber) & " " & thisInputBox.Text)
                                For innerCount As Integer = 0 To inputBoxList.Count - 1
                                    If innerCount <> inputBoxNumber And inputBoxList.Item(innerCount).Text <> "" And inputBoxList.Item(innerCount).Text = thisInputBox.Text Then Throw New System.Exception("Value already specified " & thisInputBox.Text)
                                Next

                            Case uniqueness.IndependentButSeparate
                                If exclusionsList.Item(inputBoxNumber).Contains(thisInputBox.Text) And thisInputBox.Text <> defaultValue.Item(inputBoxNumber) Then Throw New System.Exception(invalidResponse.Item(inputBoxNumber) & " " & thisInputBox.Text)

                            Case uniqueness.Combined
                                For i As Integer = 0 To inputBoxList.Count - 1
                                    ' Combined checks the text against every box's exclusion list,
                                    ' with no exception for the default.
                                    If exclusionsList.Item(i).Contains(thisInputBox.Text) Then Throw New System.Exception("Entry not unique " & thisInputBox.Text)
                                Next
                                For innerCount As Integer = 0 To inputBoxList.Count - 1
                                    If innerCount <> inputBoxNumber And inputBoxList.Item(innerCount).Text <> "" And inputBoxList.Item(innerCount).Text = thisInputBox.Text Then Throw New System.Exception("Value already specified " & thisInputBox.Text)
                                Next

                            Case uniqueness.CombinedButSeparate
                                For i As Integer = 0 To inputBoxList.Count - 1
                                    ' Each box's own current text is tested against its own
                                    ' exclusion list.
                                    If exclusionsList.Item(i).Contains(inputBoxList.Item(i).Text) Then Throw New System.Exception("Entry not unique " & thisInputBox.Text)
                                Next

                            Case uniqueness.First
                                ' Only box 0 is tested against its list; NotFirst below does the
                                ' opposite.
                                If inputBoxNumber = 0 Then
                                    If exclusionsList.Item(inputBoxNumber).Contains(thisInputBox.Text) And thisInputBox.Text <> defaultValue.Item(inputBoxNumber) Then Throw New System.Exception(invalidResponse.Item(inputBoxNumber) & " " & thisInputBox.Text)
                                End If

                            Case uniqueness.NotFirst
                                If inputBoxNumber > 0 Then
                                    If exclusionsList.Item(inputBoxNumber).Contains(thisInputBox.Text) And thisInputBox.Text <> defaultValue.Item(inputBoxNumber) Then Throw New System.Exception(invalidResponse.Item(inputBoxNumber) & " " & thisInputBox.Text)
                                End If

                        End Select
                    Else
                        Select Case uniqueTest
                            Case uniqueness.Combined
                                For innerCount As Integer = 0 To inputBoxList.Count - 1
                                    If innerCount <> inputBoxNumber And inputBoxList.Item(innerCount).Text <> "" And inputBoxList.Item(innerCount).Text = thisInputBox.Text Then Throw New System.Exception("Value already specified " & thisInputBox.Text)
                                Next
                        End Select

                    End If


                End If

                ' Reached only when no rule threw, so returnValue holds only text that passed.
                returnValue.Item(inputBoxNumber) = thisInputBox.Text

            Catch ex As System.Exception

                MsgBox(ex.Message)
                returnError = ex.Message
                ' The rejected text is replaced by the default, and returnValue is left as it was.
                thisInputBox.Text = defaultValue.Item(inputBoxNumber)
                thisInputBox.Select()

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Enter becomes Tab, so focus moves on and the left box is validated. Suppressing the key
    ''' stops Enter from reaching the box.
    ''' </summary>
    Private Sub inputBox_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub

    Private Sub multiInputOKButton_Click(sender As Object, e As EventArgs) Handles multiInputOKButton.Click

        Dim countDefaults As Integer
        Dim countValues As Integer

        countDefaults = 0
        countValues = 0

        ' countDefaults counts every nonempty value, whether or not it differs from its default.
        For valueIndex As Integer = 0 To returnValue.Count - 1
            If returnValue.Item(valueIndex) <> "" Then
                If returnValue.Item(valueIndex) <> defaultValue.Item(valueIndex) Then
                    countValues += 1
                End If
                countDefaults += 1
            End If
        Next


        If requiredValues = requiredInputOptions.All Then
            ' With All, either every box or no box must be filled. Example: three prompts with two
            ' filled shows the message and leaves the form open.
            If countDefaults > 0 And countDefaults < returnValue.Count Then 'only check if some values entered
                MsgBox("All values must be entered")
                Exit Sub
            End If
        End If

        ' When no box has text, OK behaves as a cancel with "No Values".
        If countDefaults <> 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            returnError = ""
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            returnError = "No Values"
        End If
        Me.Close()

    End Sub

    Private Sub multiInputCancelButton_Click(sender As Object, e As EventArgs) Handles multiInputCancelButton.Click
        ' Cancel discards all accepted text and gives the caller the defaults.
        For free As Integer = 0 To returnValue.Count - 1
            returnValue.Item(free) = defaultValue.Item(free)
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        returnError = "No Values"
        Me.Close()
    End Sub

    Private Sub multiLineInputBox_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' A close by any other route, such as the title bar X, is reported as Cancel.
        If Me.DialogResult = 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

        ' returnValue is kept for the caller; every other per-caller setting goes back to its
        ' default, so the next caller starts afresh.
        invalidCharacters.Clear()
        inputValueMaximumCharacterCount.Clear()
        uniqueTest = uniqueness.Independent
        requiredValues = requiredInputOptions.All
        promptString.Clear()
        defaultValue.Clear()
        invalidResponse.Clear()
        exclusionsList.Clear()
        validationRegex.Clear()
        requiredInputType.Clear()

        ' The built controls are taken off the form so the next Shown adds a fresh set. The
        ' tracking lists are emptied in Shown.
        For Each thisTextBox As TextBox In inputBoxList
            Me.Controls.Remove(thisTextBox)
        Next

        For Each thisLabel As Label In promptLabelList
            Me.Controls.Remove(thisLabel)
        Next

    End Sub

    ''' <summary>
    ''' Hover sets the flag and leaving clears it, so validation is skipped only while the pointer
    ''' is on Cancel.
    ''' </summary>
    Private Sub multiInputCancelButton_MouseHover(sender As Object, e As EventArgs) Handles multiInputCancelButton.MouseHover
        overCancelButton = True
    End Sub


    Private Sub multiInputCancelButton_MouseLeave(sender As Object, e As EventArgs) Handles multiInputCancelButton.MouseLeave
        overCancelButton = False
    End Sub

End Class
