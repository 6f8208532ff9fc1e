Imports System.Windows.Forms

Friend Module ComboBoxAutoComplete

  ''' <summary>
  ''' Completes the text with the first item that starts with it. The added part is left selected,
  ''' so further typing replaces it.
  ''' </summary>
  Public Sub AutoCompleteCombo_KeyUp(ByVal cbo As ComboBox, _
      ByVal e As KeyEventArgs)

    Select Case e.KeyCode
      ' Define keydown events that you don't  
      ' want to provide autocomplete behavior for.  
      ' Add others as needed.  
      Case Keys.Back, Keys.Left, Keys.Right, Keys.Up, _
        Keys.Delete, Keys.Down
        ' Without this exit, Backspace would restore the completion the user just deleted.
        Exit Sub
    End Select

    'Set txt to the text in the combobox. This is   
    'text the user entered.  
    Dim txt As String = cbo.Text
    'Find the first item in the combobox that starts with txt.  
    Dim index As Integer = cbo.FindString(txt)
    ' FindString returns -1 when nothing matches, and the text is then left as typed.
    If index >= 0 Then
      'Did the user press Enter while the dropdownlist   
      'displayed? If so, simply keep the selected item.  
      ' If not, then the dropdown would have closed, in which   
      ' case the user intends to enter new text, so don't  
      ' auto-complete.  
      If e.KeyCode = Keys.Enter Then
        cbo.SelectedIndex = index
      Else
        ' Since the FindString method takes whatever you  
        ' pass in and returns the first item in the list  
        ' that starts with the same characters,  
        ' get the next chars at index txt.Length index   
        ' for completion.  
        Dim obj As Object = cbo.Items(index)
        Dim item As String = cbo.GetItemText(obj)
        ' Typed "fe" against "Fever" gives "ver", selected from position 2 for 3 characters.
        Dim completionText As String = _
          item.Substring(txt.Length)
        ' The next line sets the text to a string that  
        ' combines what was already typed in. The trick is   
        ' that the final string is selected.  
        cbo.Text = txt & completionText
        cbo.SelectionStart = txt.Length
        cbo.SelectionLength = completionText.Length
      End If
    End If

  End Sub

  Public Sub AutoCompleteCombo_Leave(ByVal cbo As ComboBox)
    ' Add code to force entry to an existing item, for example:  
    ' In the combobox leave event, set SelectedIndex based on the exact  
    ' text using FindStringExact.  
    Dim x As Integer = cbo.FindStringExact(cbo.Text)
    ' FindStringExact gives -1 for text matching no item, which clears the selection.
    cbo.SelectedIndex = x
  End Sub

End Module
