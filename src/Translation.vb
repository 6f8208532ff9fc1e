' A form for translating terminology concepts from one language into another. Two DataViews over
' the same shared concept table feed two grids: a read-only one for the source language and an
' editable one for the target language, each filtered by its own language combo box. When sync is
' on, moving in either grid moves the other to the same ConceptID. ShowGridRow is the single path
' for rebinding and moving a grid, and MovingGrid mutes the sync handlers while it does so.
' Translating adds each missing source concept to the target language as a starred placeholder
' row, and the shared isDirty flag makes closing ask Terminology.Save.
Partial Public Class Translation

    Public Sub New(ByRef The_Shared_Terminology As SharedTerminology, ByVal default_language_code As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Terminology = The_Shared_Terminology
        DefaultLanguageCode = default_language_code
        ' Looked up through SharedTerminology's default member and later matched with
        ' FindStringExact against the Description display member, so the combos start on the entry
        ' whose description matches exactly; when none matches, FindStringExact gives -1 and no
        ' entry is selected.
        DefaultLanguageString = Terminology(default_language_code)

        'create a primary key
        Dim pk(1) As DataColumn
        pk(0) = Terminology.ConceptTable.Columns("Language")
        pk(1) = Terminology.ConceptTable.Columns("ConceptID")
        Terminology.ConceptTable.PrimaryKey = pk

        pk = New DataColumn(0) {}
        pk(0) = Terminology.PrimaryRubricTable.Columns("Id")
        Terminology.PrimaryRubricTable.PrimaryKey = pk

        ' Both phrase views start unfiltered and sorted by Rubric; setting SelectedIndex on the
        ' combos below raises SelectedIndexChanged, whose handlers apply the language filters.
        DVPhrasesExist = New DataView(Terminology.ConceptTable, "", "Rubric", DataViewRowState.CurrentRows)
        ' The source view is locked at both the view and the grid level. The target view allows
        ' edits but no new rows, so rows are added only through TranslateSingleConcept.
        DVPhrasesExist.AllowNew = False
        DVPhrasesExist.AllowDelete = False
        DVPhrasesExist.AllowEdit = False
        DataGridExisting.ReadOnly = True

        DVPhrasesNew = New DataView(Terminology.ConceptTable, "", "Rubric", DataViewRowState.CurrentRows)
        DVPhrasesNew.AllowNew = False
        AddHandler DVPhrasesExist.ListChanged, AddressOf Phrases_ListChanged
        AddHandler DVPhrasesNew.ListChanged, AddressOf Phrases_ListChanged

        'to populate the combo boxes straight from the language table
        DVLanguages = New DataView(Terminology.LanguageTable, "", "Description", DataViewRowState.CurrentRows)

        comboLanguageNew.DataSource = DVLanguages
        comboLanguageNew.DisplayMember = "Description"
        comboLanguageNew.ValueMember = "code"
        comboLanguageNew.SelectedIndex = comboLanguageNew.FindStringExact(DefaultLanguageString)

        'for second combo box
        DVLanguages2 = New DataView(Terminology.LanguageTable, "", "Description", DataViewRowState.CurrentRows)

        comboLanguageExist.DataSource = DVLanguages2
        comboLanguageExist.DisplayMember = "Description"
        comboLanguageExist.ValueMember = "code"
        comboLanguageExist.SelectedIndex = comboLanguageExist.FindStringExact(DefaultLanguageString)

        ' Bound once the combos have set the filters, so the grids start with the filtered rows.
        DataGridExisting.DataSource = DVPhrasesExist
        DataGridNew.DataSource = DVPhrasesNew
    End Sub

    ''' <summary>
    ''' Shared, so every Translation instance uses the same terminology, and each new form
    ''' overwrites it in its constructor.
    ''' </summary>
    Shared Terminology As SharedTerminology
    Dim DVPhrasesExist, DVPhrasesNew, DVLanguages, DVLanguages2 As DataView
    Dim DefaultLanguageCode As String
    Dim DefaultLanguageString As String

    ''' <summary>
    ''' Shared and set by both translate paths; only the Closing handler reads it.
    ''' </summary>
    Public Shared isDirty As Boolean
    ''' <summary>
    ''' True only while ShowGridRow sets CurrentRowIndex, so the CurrentCellChanged handlers ignore
    ''' moves made by code.
    ''' </summary>
    Dim MovingGrid As Boolean

    ''' <summary>
    ''' Mono's DataGrid fails on a view that gains rows while it shows none, keeps a stale row list
    ''' and takes the focus, so a grid the user is not in lets go of its view before the view is
    ''' reset or grows, and ShowGridRow gives it back. Attached before the grids are bound, so it
    ''' runs first.
    ''' </summary>
    Private Sub Phrases_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        Dim DG As DataGrid = DataGridExisting
        If sender Is DVPhrasesNew Then DG = DataGridNew
        ' Reset is raised when RowFilter or Sort changes, and ItemAdded when
        ' TranslateSingleConcept adds a row that passes the filter. The grid holding the focus
        ' stays bound because the user is working in it.
        If (e.ListChangedType = System.ComponentModel.ListChangedType.Reset Or e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded) And Not DG.ContainsFocus Then
            DG.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Binds a grid to its view again and moves it to a row where the view has one. The grid takes
    ''' the focus when it moves, so the control the user was in gets it back.
    ''' </summary>
    Private Sub ShowGridRow(ByVal DG As DataGrid, ByVal Row As Integer)
        ' During construction the grids have no handle yet, so nothing is rebound here; the
        ' constructor binds them itself.
        If Not DG.IsHandleCreated Then Exit Sub
        Dim UserControl As Control = Me.ActiveControl
        Dim DV As DataView = DVPhrasesNew
        If DG Is DataGridExisting Then DV = DVPhrasesExist
        ' Clearing and reassigning forces a fresh read of the view even when the grid is still
        ' bound to it.
        DG.DataSource = Nothing
        DG.DataSource = DV
        ' Row 0 on an empty view is skipped, because 0 is not below a Count of 0.
        If Row < DV.Count Then
            MovingGrid = True
            DG.CurrentRowIndex = Row
            MovingGrid = False
        End If
        If Not UserControl Is Nothing Then UserControl.Focus()
    End Sub

    Private Sub TranslateSingleConcept(ByVal ConceptID As ULong, ByVal LanguageTerm As String)
        'get NewLanguage (context item is performed on new language grid
        Dim NewLanguageCode As Object = comboLanguageNew.SelectedValue
        Dim UntranslatedRow, NewConceptRow As DataRow
        ' The array order matches the primary key set in the constructor: language code first,
        ' then ConceptID.
        UntranslatedRow = Terminology.ConceptTable.Rows.Find(New Object() {NewLanguageCode, ConceptID})
        'should be none, ie have to insert new dataexist row
        If UntranslatedRow Is Nothing Then
            NewConceptRow = Terminology.ConceptTable.NewRow()
            ' Columns are addressed by position (0 Language, 1 ConceptID, 2 Rubric). For example,
            ' source term Heart translated from code en becomes *Heart (en), and the leading
            ' asterisk is what the to-do filter in radioToDo_CheckedChanged picks out.
            NewConceptRow(0) = NewLanguageCode
            NewConceptRow(1) = ConceptID
            NewConceptRow(2) = "*" & LanguageTerm & " (" & comboLanguageExist.SelectedValue & ")"
            ' If the new row passes DVPhrasesNew's filter, this raises ItemAdded and
            ' Phrases_ListChanged runs.
            Terminology.ConceptTable.Rows.Add(NewConceptRow)
        End If
        'if already exists nothing to do
    End Sub

    ''' <summary>
    ''' Copies every source-language concept that has no row in the target language, showing
    ''' progress and keeping the form disabled until the loop ends. Existing target rows are left
    ''' untouched.
    ''' </summary>
    Private Sub TranslateConcepts()
        Dim ExistsTermRow As DataRow
        Dim pb As New ProgressBar
        pb.pbProgress.Minimum = 0
        pb.Show()
        Me.Enabled = False
        'get primary language concepts with descriptions frm ExistsTable
        Dim ExistsTermRows() As DataRow
        'get language code to translate from
        Dim rowsDone As Integer
        ' Takes all rows of the source language from the whole table, not from the grid's view, so
        ' a search filter on the existing grid does not narrow the translation.
        ExistsTermRows = Terminology.ConceptTable.Select("Language = '" & comboLanguageExist.SelectedValue & "'")
        pb.pbProgress.Maximum = ExistsTermRows.Length
        For Each ExistsTermRow In ExistsTermRows
            rowsDone += 1
            pb.pbProgress.Value = rowsDone
            Me.TranslateSingleConcept(ExistsTermRow(1), ExistsTermRow(2))
        Next
        Me.Enabled = True
        pb.Close()
        pb.Dispose()
        Me.Focus()
        ' Set even when no rows were added, so closing will still offer to save.
        isDirty = True
    End Sub


    Private Sub comboLanguageExisting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboLanguageExist.SelectedIndexChanged
        If comboLanguageExist.SelectedItem Is Nothing Then Exit Sub
        ' SelectedItem is a DataRowView of the language table, and item 0 is its first column.
        DVPhrasesExist.RowFilter = "Language = '" & comboLanguageExist.SelectedItem(0) & "'"
        ShowGridRow(DataGridExisting, 0)
    End Sub

    Private Sub comboLanguageNew_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboLanguageNew.SelectedIndexChanged
        If comboLanguageNew.SelectedItem Is Nothing Then Exit Sub
        'just filter 
        Dim newFilterLanguage As String = comboLanguageNew.SelectedItem(0)
        Dim languagePrimary(), languageNew() As String
        DVPhrasesNew.RowFilter = "Language = '" & newFilterLanguage & "'"
        ShowGridRow(DataGridNew, 0)
        'if the default branch is currently selected, show the apply default translation button
        If Not comboLanguageExist.SelectedItem Is Nothing Then
            ' Only the part before the first hyphen is compared: en-GB against en-US gives en and
            ' en, so the single-term button shows, while fr against en hides it.
            languagePrimary = comboLanguageExist.SelectedItem(0).split("-")
            languageNew = comboLanguageNew.SelectedItem(0).split("-")
            If languagePrimary(0) = languageNew(0) Then
                buttonSingleTerm.Visible = True
            Else
                buttonSingleTerm.Visible = False
            End If
        End If

    End Sub

    Private Sub radioToDo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioToDo.CheckedChanged
        If radioToDo.Checked Then
            ' SelectedItem(1) is the second column of each language row and is used as the
            ' readable name in the prompt.
            If MessageBox.Show("Update untranslated '" & comboLanguageExist.SelectedItem(1) & "' concepts to '" & comboLanguageNew.SelectedItem(1) & "'", "pelteTo Terminology Maintenance", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me.TranslateConcepts()
            End If
            ' The to-do filter is applied whether or not the user agreed to translate. [*] matches
            ' a literal asterisk and the trailing * is the wildcard, so only placeholder rubrics
            ' remain.
            DVPhrasesNew.RowFilter = "Language = '" & comboLanguageNew.SelectedItem(0) & "' AND Rubric Like '[*]*'"
            ShowGridRow(DataGridNew, 0)
        Else
            DVPhrasesNew.RowFilter = "Language = '" & comboLanguageNew.SelectedItem(0) & "'"
            ShowGridRow(DataGridNew, 0)
        End If
    End Sub

    Private Sub DataGridNew_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridNew.CurrentCellChanged
        ' Only the grid the user moved syncs the other: the grid moved below does not sync back.
        If radioSynch.Checked And DataGridNew.ContainsFocus And Not MovingGrid Then
            ' Column 1 of the grid is ConceptID and column 0 is Rubric.
            Dim ConceptID As Object = DataGridNew.Item(DataGridNew.CurrentRowIndex, 1)
            Dim rowFound As Integer

            ' DataView.Find searches the sort key, so sync leaves the other view sorted by
            ' ConceptID until radioNotSynch_CheckedChanged or a search sets it back to Rubric.
            DVPhrasesExist.Sort = "ConceptID"
            rowFound = DVPhrasesExist.Find(ConceptID)

            ' Find gives -1 when the concept has no row in the other language; the other grid then
            ' goes to its first row and a beep signals the miss.
            If rowFound > -1 Then
                ShowGridRow(DataGridExisting, rowFound)
            Else
                ShowGridRow(DataGridExisting, 0)
                Beep()
            End If
        End If
    End Sub

    Private Sub DataGridExist_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridExisting.CurrentCellChanged
        If radioSynch.Checked And DataGridExisting.ContainsFocus And Not MovingGrid Then
            Dim ConceptID As Object
            Dim rowFound As Integer

            ConceptID = DataGridExisting.Item(DataGridExisting.CurrentRowIndex, 1)

            ' Mirror of DataGridNew_CurrentCellChanged with the roles of the two grids swapped.
            DVPhrasesNew.Sort = "ConceptID"
            rowFound = DVPhrasesNew.Find(ConceptID)

            If rowFound > -1 Then
                ShowGridRow(DataGridNew, rowFound)
            Else
                ShowGridRow(DataGridNew, 0)
                Beep()
            End If
        End If
    End Sub

    Private Sub radioNotSynch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioNotSynch.CheckedChanged
        DVPhrasesExist.Sort = "Rubric"
        DVPhrasesNew.Sort = "Rubric"
        ShowGridRow(DataGridExisting, 0)
        ShowGridRow(DataGridNew, 0)
    End Sub

    Private Sub butSearchExisting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSearchExisting.Click
        If txtSearchExist.Text <> "" Then
            Dim filterString As String
            Dim Rows() As DataRow

            ' Left open at AND ( so the ConceptID alternatives can be appended below.
            filterString = "Language = '" & comboLanguageExist.SelectedValue & "' AND ("

            ' Quotes are doubled and *, %, [ and ] put in brackets to keep the LIKE literal intact.
            ' The matching IDs are then used to build the view filter.
            Rows = DVPhrasesExist.Table.Select(filterString & "Rubric LIKE '*" & Regex.Replace(txtSearchExist.Text.Replace("'", "''"), "[\[\]*%]", "[$0]") & "*')")
            If Rows.Length > 0 Then
                Dim Row As DataRow
                For Each Row In Rows
                    ' For matches with IDs 12 and 40 this builds Language = 'en' AND (ConceptID =
                    ' 12 OR ConceptID = 40 OR , and the trailing four characters are trimmed
                    ' below.
                    filterString = filterString & "ConceptID = " & Row(1).ToString & " OR "
                Next
                ' Removes the final " OR " before the closing parenthesis is added.
                filterString = Mid(filterString, 1, filterString.Length - 4)
                filterString += ")"
                DVPhrasesExist.RowFilter = filterString
            Else
                ' With no match the previous filter stays in place.
                Beep()
                Exit Sub
            End If

            DVPhrasesExist.Sort = "Rubric"
            ShowGridRow(DataGridExisting, 0)
        Else
            DVPhrasesExist.RowFilter = "Language = '" & comboLanguageExist.SelectedValue & "'"
            ShowGridRow(DataGridExisting, 0)
        End If
    End Sub

    Private Sub butSearchNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSearchNew.Click
        If txtSearchNew.Text <> "" Then
            Dim filterString As String
            Dim Rows() As DataRow

            ' Same steps as butSearchExisting_Click, applied to the target-language grid and view.
            filterString = "Language = '" & comboLanguageNew.SelectedValue & "' AND ("

            Rows = DVPhrasesNew.Table.Select(filterString & "Rubric LIKE '*" & Regex.Replace(txtSearchNew.Text.Replace("'", "''"), "[\[\]*%]", "[$0]") & "*')")
            If Rows.Length > 0 Then
                Dim Row As DataRow
                For Each Row In Rows
                    filterString = filterString & "ConceptID = " & Row(1).ToString & " OR "
                Next
                filterString = Mid(filterString, 1, filterString.Length - 4)
                filterString += ")"
                DVPhrasesNew.RowFilter = filterString
            Else
                Beep()
                Exit Sub
            End If

            DVPhrasesNew.Sort = "Rubric"
            ShowGridRow(DataGridNew, 0)
        Else
            DVPhrasesNew.RowFilter = "Language = '" & comboLanguageNew.SelectedValue & "'"
            ShowGridRow(DataGridNew, 0)
        End If
    End Sub

    Private Sub txtSearchExist_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchExist.TextChanged
        If txtSearchExist.Text = "" Then
            ' While the box has text, Enter presses the search button; clearing the box drops that
            ' and restores the plain language filter.
            Me.AcceptButton = Nothing
            DVPhrasesExist.RowFilter = "Language = '" & comboLanguageExist.SelectedValue & "'"
            ShowGridRow(DataGridExisting, 0)
        Else
            Me.AcceptButton = butSearchExisting
        End If

    End Sub

    Private Sub txtSearchNew_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchNew.TextChanged
        If txtSearchNew.Text = "" Then
            Me.AcceptButton = Nothing
            DVPhrasesNew.RowFilter = "Language = '" & comboLanguageNew.SelectedValue & "'"
            ShowGridRow(DataGridNew, 0)
        Else
            Me.AcceptButton = butSearchNew
        End If

    End Sub

    Private Sub miSortByRubric_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSortByRubric.Click
        ' Both grids share this context menu, and SourceControl tells which grid it was opened on.
        Dim DG As DataGrid = CType(CType(miSortByRubric.Parent, ContextMenu).SourceControl, DataGrid)
        Dim RubricText As String
        ' The current rubric is read before resorting, then found again so the grid stays on the
        ' same entry; with duplicate rubrics Find returns one of the matching rows.
        RubricText = DG(DG.CurrentRowIndex, 0)
        With CType(DG.DataSource, DataView)
            .Sort = "Rubric"
            ShowGridRow(DG, .Find(RubricText))
        End With
    End Sub

    Private Sub miSortByID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSortByID.Click
        Dim DG As DataGrid = CType(CType(miSortByID.Parent, ContextMenu).SourceControl, DataGrid)
        Dim ConceptID As ULong
        ConceptID = DG(DG.CurrentRowIndex, 1)
        With CType(DG.DataSource, DataView)
            .Sort = "ConceptID"
            ShowGridRow(DG, .Find(ConceptID))
        End With
    End Sub

    Private Sub ContextMenuGrid_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuGrid.Popup
        Dim DG As DataGrid = CType(ContextMenuGrid.SourceControl, DataGrid)
        With CType(DG.DataSource, DataView)
            ' Only the sort that is not in effect is offered.
            If .Sort = "Rubric" Then
                miSortByRubric.Visible = False
                miSortByID.Visible = True
            Else
                miSortByID.Visible = False
                miSortByRubric.Visible = True
            End If
        End With
    End Sub

    Private Sub comboLanguageNew_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboLanguageNew.KeyUp
        ComboBoxAutoComplete.AutoCompleteCombo_KeyUp(comboLanguageNew, e)
        ' Enter, after the autocomplete helper has handled the key, moves the focus to the
        ' matching grid.
        If e.KeyCode = Keys.Enter Then
            DataGridNew.Focus()
        End If
    End Sub

    Private Sub comboLanguageNew_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboLanguageNew.Leave
        ComboBoxAutoComplete.AutoCompleteCombo_Leave(comboLanguageNew)
    End Sub

    Private Sub comboLanguageExist_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboLanguageExist.KeyUp
        ComboBoxAutoComplete.AutoCompleteCombo_KeyUp(comboLanguageExist, e)
        If e.KeyCode = Keys.Enter Then
            DataGridExisting.Focus()
        End If
    End Sub

    Private Sub comboLanguageExist_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboLanguageExist.Leave
        ComboBoxAutoComplete.AutoCompleteCombo_Leave(comboLanguageExist)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Passes False, while the Closing handler passes True and cancels the close when Save
        ' returns False.
        Terminology.Save(False)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub

    Private Sub buttonSingleTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSingleTerm.Click
        'if a row is active
        If DataGridExisting.CurrentRowIndex > -1 Then
            Me.Cursor = Cursors.WaitCursor
            ' Column 1 of the current source row is its ConceptID and column 0 its rubric.
            Me.TranslateSingleConcept(DataGridExisting(DataGridExisting.CurrentRowIndex, 1), DataGridExisting(DataGridExisting.CurrentRowIndex, 0))
            ' Rebinding shows the added row, and the grid returns to the index it was on, which
            ' may now hold a different row since the view sorts by Rubric.
            ShowGridRow(DataGridNew, DataGridNew.CurrentRowIndex)
            isDirty = True
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub Translation_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'ensures data has been saved before exit
        'will return false if user selects cancel when option offered
        If isDirty Then
            If Not Terminology.Save(True) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fileDialog As FileDialog
        fileDialog.Filter = "XML|*.xml"
        If fileDialog.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

End Class
