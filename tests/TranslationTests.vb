''' <summary>
''' The jobs of the translation window, each through SharedTerminology and the Translation form
''' built as TranslateOnly.Main builds them, on a copy of the shipped terminology files.
''' </summary>
Public Class TranslationTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new instance of this class, so each runs in its own fresh temporary folder.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' These are the English rubrics in the order the grids list them. "*Douleur (fr)" is the
    ''' placeholder shown for a concept that has no English rubric: an asterisk, then the rubric
    ''' from another language, then that language's code.
    ''' </summary>
    Private Shared ReadOnly English As String() = {"*Douleur (fr)", "Cough", "Fever", "Headache", "Rash"}
    Private Shared ReadOnly French As String() = {"Douleur", "Fièvre", "Toux"}

    Public Sub New()
        Directory.CreateDirectory(Folder)
        For Each Name As String In New String() {"terminology.xml", "terminology.xsd"}
            ' The shipped files are copied from the test output folder, so that saves made by the
            ' tests change only these copies.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Name), Path.Combine(Folder, Name))
        Next
        ' The terminology files are read and written relative to the current directory. The tests
        ' also read "terminology.xml" back by that relative name.
        Environment.CurrentDirectory = Folder
        ' isDirty is shared across windows and tests, so an edit left over from an earlier test
        ' would otherwise carry into this one.
        Translation.isDirty = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Clearing isDirty before closing stops each window from asking to save. Otherwise an
        ' unanswered box would block Dispose.
        Translation.isDirty = False
        ' The open forms are copied to an array first, because closing a form removes it from
        ' Application.OpenForms during the loop.
        For Each Window As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            Window.Close()
        Next
        ' The current directory is moved out of the folder so that folder is no longer the
        ' process's working directory when it is deleted.
        Environment.CurrentDirectory = Path.GetTempPath()
        ' The delete is recursive, so it also removes what the tests add, such as the "empty"
        ' folder, "copy.xml" and "extra.xml".
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' Runs the action and answers the message boxes it opens with the buttons in turn; returns
    ''' their texts. No one else would answer them.
    ''' </summary>
    Private Shared Function Answering(ByVal Action As Action, ByVal ParamArray Buttons() As DialogResult) As List(Of String)
        Dim Texts As New List(Of String)
        ' A WinForms Timer ticks through the message loop, and the modal loop of a message box
        ' keeps pumping it. That lets the boxes be answered while Action is blocked inside them.
        Dim Answerer As New Timer With {.Interval = 50}
        AddHandler Answerer.Tick,
            Sub()
                For Each Box As Form In Application.OpenForms
                    ' A box whose DialogResult is already set has been answered but not yet
                    ' closed, so it is skipped rather than counted twice.
                    If Box.GetType().Name = "MessageBoxForm" AndAlso Box.DialogResult = DialogResult.None Then
                        Texts.Add(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                        ' The nth box gets the nth button, and the last button repeats after that.
                        ' With buttons (Yes, No): the first box gets index Min(1,2)-1 = 0, Yes;
                        ' the second gets index 1, No; a third also gets index Min(3,2)-1 = 1, No.
                        Box.DialogResult = Buttons(Math.Min(Texts.Count, Buttons.Length) - 1)
                        ' Only one box is answered per tick.
                        Exit For
                    End If
                Next
            End Sub
        Answerer.Start()
        Action()
        ' Disposing stops the timer, so it cannot answer boxes raised by later steps of the test.
        Answerer.Dispose()
        Return Texts
    End Function

    Private Shared Function Open() As Translation
        Dim Window As New Translation(New SharedTerminology("en"), "en")
        Window.Show()
        ' The new window handles its pending messages here, so the test reads grids that are
        ' already filled.
        Application.DoEvents()
        Return Window
    End Function

    ''' <summary>
    ''' The rubrics a grid lists, read from the grid's own rows, so a blank or stale grid shows.
    ''' </summary>
    Private Shared Function Listed(ByVal Grid As DataGrid) As String()
        Application.DoEvents()
        ' Column 0 of each visible row is the rubric.
        Return Enumerable.Range(0, Grid.VisibleRowCount).Select(Function(Row) CStr(Grid(Row, 0))).ToArray()
    End Function

    Private Shared Function CurrentRubric(ByVal Grid As DataGrid) As String
        ' Gives the rubric in column 0 of the grid's current row.
        Return Grid(Grid.CurrentRowIndex, 0)
    End Function

    ''' <summary>
    ''' Types a rubric into a grid's cell editor and moves on to another row, as a user does.
    ''' </summary>
    Private Shared Sub TypeRubric(ByVal Grid As DataGrid, ByVal Row As Integer, ByVal Text As String)
        Grid.Focus()
        Grid.CurrentRowIndex = Row
        ' Writing into the column's editor TextBox stands in for keystrokes in the cell.
        CType(Grid.TableStyles(0).GridColumnStyles(0), DataGridTextBoxColumn).TextBox.Text = Text
        ' Moving to a different row makes the grid commit the edit. Row 1 is chosen when the edit
        ' was on row 0, so the row always changes.
        Grid.CurrentRowIndex = If(Row = 0, 1, 0)
        Application.DoEvents()
    End Sub

    Private Shared Sub Raise(ByVal Target As Control, ByVal EventMethod As String, ByVal Args As EventArgs)
        ' Invokes Control's protected On* method by reflection, so the window's handlers run as if
        ' the event had come from the user.
        GetType(Control).GetMethod(EventMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, New Object() {Args})
    End Sub

    <Fact>
    Public Sub StartShowsEnglishInBothGrids()
        Dim Languages As String = "", Left As String() = {}, Right As String() = {}
        ' Main runs its own message loop until its window closes. So a timer inside that loop
        ' reads the window's state and then closes it, which lets Main return.
        Dim Checker As New Timer With {.Interval = 200}
        AddHandler Checker.Tick,
            Sub()
                ' The timer is stopped first, so the check runs just once.
                Checker.Stop()
                Dim Window As Translation = Application.OpenForms.OfType(Of Translation)().First()
                Languages = Window.comboLanguageExist.Text & "/" & Window.comboLanguageNew.Text
                Left = Listed(Window.DataGridExisting)
                Right = Listed(Window.DataGridNew)
                Window.Close()
            End Sub
        Checker.Start()
        TranslateOnly.Main()
        Assert.Equal("English/English", Languages)
        Assert.Equal(English, Left)
        Assert.Equal(English, Right)

        ' For a language code it does not know, the window leaves the new-language box unselected.
        ' The search box must still accept text and its clearing with nothing selected.
        Using Window As New Translation(New SharedTerminology("en"), "xx")
            Assert.Null(Window.comboLanguageNew.SelectedItem)
            Window.txtSearchNew.Text = "x"
            Window.txtSearchNew.Text = ""
        End Using
    End Sub

    <Fact>
    Public Sub MissingFilesShowTheMessageAndFail()
        Dim Terminology As New SharedTerminology("en")
        ' The directory is changed after the terminology object is built, so InitialiseTerminology
        ' looks in an empty folder and finds neither file.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Folder, "empty")).FullName
        Dim Loaded As Boolean = True
        ' OK answers the one error box that the failed load shows.
        Dim Texts = Answering(Sub() Loaded = Terminology.InitialiseTerminology(), DialogResult.OK)
        Assert.False(Loaded)
        Assert.StartsWith("Could not find 'terminology.xml' or 'terminology.xsd'", Assert.Single(Texts))
    End Sub

    <Fact>
    Public Sub ExistingLanguageListsOnlyItsConcepts()
        Dim Window = Open()
        ' en-GB has no concepts of its own, so the existing grid stays empty. French lists its
        ' three concepts.
        Window.comboLanguageExist.SelectedValue = "en-GB"
        Assert.Empty(Listed(Window.DataGridExisting))
        Window.comboLanguageExist.SelectedValue = "fr"
        Assert.Equal(French, Listed(Window.DataGridExisting))
    End Sub

    <Fact>
    Public Sub NewLanguageListsItsConceptsAndShowsTheSingleTermButtonForItsBranch()
        Dim Window = Open()
        Window.comboLanguageNew.Focus()
        Window.comboLanguageNew.SelectedValue = "en-GB"
        Assert.Empty(Listed(Window.DataGridNew))
        ' The single-term button shows for en-GB, in English's branch, and hides for French. Focus
        ' stays in the box through both changes.
        Assert.True(Window.buttonSingleTerm.Visible)
        Window.comboLanguageNew.SelectedValue = "fr"
        Assert.Equal(French, Listed(Window.DataGridNew))
        Assert.False(Window.buttonSingleTerm.Visible)
        Assert.True(Window.comboLanguageNew.Focused)
    End Sub

    <Fact>
    Public Sub LanguageBoxCompletesKeepsItsItemAndEnterMovesToTheGrid()
        Dim Window = Open()
        ' A separate combo box tests ComboBoxAutoComplete directly. "Fr" plus a key-up completes
        ' to "French", and the added tail "ench" is selected, so further typing replaces it.
        Dim Box As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDown}
        Window.Controls.Add(Box)
        Box.Items.AddRange(New Object() {"English", "French"})
        Box.Text = "Fr"
        ComboBoxAutoComplete.AutoCompleteCombo_KeyUp(Box, New KeyEventArgs(Keys.R))
        Assert.Equal("French", Box.Text)
        Assert.Equal("ench", Box.SelectedText)

        Window.comboLanguageNew.SelectedValue = "fr"
        Window.comboLanguageNew.Focus()
        ' Leaving the box keeps the text of its selected item. Enter then moves focus into the
        ' new-language grid.
        Raise(Window.comboLanguageNew, "OnLeave", EventArgs.Empty)
        Assert.Equal("French", Window.comboLanguageNew.Text)
        Raise(Window.comboLanguageNew, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Assert.True(Window.DataGridNew.ContainsFocus)
    End Sub

    <Fact>
    Public Sub ToDoAddsPlaceholdersAndShowsOnlyThem()
        Dim Window = Open()
        Window.comboLanguageNew.SelectedValue = "fr"
        Dim Texts = Answering(Sub() Window.radioToDo.Checked = True, DialogResult.Yes)
        Assert.Equal("Update untranslated 'English' concepts to 'French'", Assert.Single(Texts))
        Assert.Equal({"*Headache (en)", "*Rash (en)"}, Listed(Window.DataGridNew))
        Window.radioAll.Checked = True
        Assert.Equal(5, Listed(Window.DataGridNew).Length)

        Window.comboLanguageNew.SelectedValue = "en-GB"
        Answering(Sub() Window.radioToDo.Checked = True, DialogResult.No)
        Assert.Empty(Listed(Window.DataGridNew))
        Window.radioAll.Checked = True
        Assert.Empty(Listed(Window.DataGridNew))
    End Sub

    <Fact>
    Public Sub SingleTermAddsThePlaceholderOnce()
        Dim Window = Open()
        Window.comboLanguageNew.SelectedValue = "en-GB"
        ' Row 2 of the English list is Fever. Clicking twice still adds a single placeholder and
        ' marks the data as changed.
        Window.DataGridExisting.CurrentRowIndex = 2
        Window.buttonSingleTerm.PerformClick()
        Window.buttonSingleTerm.PerformClick()
        Assert.Equal({"*Fever (en)"}, Listed(Window.DataGridNew))
        Assert.True(Translation.isDirty)
    End Sub

    <Fact>
    Public Sub EditingKeepsNewRubricsAndLeavesTheExistingLanguageAlone()
        Dim Window = Open()
        ' Edits typed into the existing grid neither change its list nor set isDirty. Edits in the
        ' new grid are kept and set it.
        TypeRubric(Window.DataGridExisting, 2, "Fiever")
        Assert.Equal(English, Listed(Window.DataGridExisting))
        Assert.False(Translation.isDirty)
        TypeRubric(Window.DataGridNew, 2, "Feverish")
        Assert.Contains("Feverish", Listed(Window.DataGridNew))
        Assert.True(Translation.isDirty)
    End Sub

    <Fact>
    Public Sub SearchExistingNarrowsOnlyTheLeftGrid()
        Dim Window = Open()
        Window.comboLanguageNew.SelectedValue = "en-GB"
        Window.txtSearchExist.Text = "ou"
        ' Typing a search text makes its button the form's AcceptButton, so Enter runs the search.
        Assert.Same(Window.butSearchExisting, Window.AcceptButton)
        Window.butSearchExisting.PerformClick()
        ' "ou" matches Douleur and Cough.
        Assert.Equal({"*Douleur (fr)", "Cough"}, Listed(Window.DataGridExisting))
        Window.txtSearchExist.Text = "zz"
        Window.butSearchExisting.PerformClick()
        ' A text that matches nothing leaves the previous result in place rather than an empty
        ' grid.
        Assert.Equal({"*Douleur (fr)", "Cough"}, Listed(Window.DataGridExisting))
        Window.txtSearchExist.Text = "*D"
        Window.butSearchExisting.PerformClick()
        ' "*D" is matched as written, so only the placeholder is found. The right grid stays empty
        ' for en-GB.
        Assert.Equal({"*Douleur (fr)"}, Listed(Window.DataGridExisting))
        Assert.Empty(Listed(Window.DataGridNew))
        Window.txtSearchExist.Text = ""
        ' Clearing the text restores the full list without a click.
        Assert.Equal(English, Listed(Window.DataGridExisting))
    End Sub

    <Fact>
    Public Sub SearchNewNarrowsOnlyTheRightGrid()
        Dim Window = Open()
        Window.comboLanguageNew.SelectedValue = "fr"
        Window.txtSearchNew.Focus()
        Window.txtSearchNew.Text = "ou"
        Window.butSearchNew.PerformClick()
        Assert.Equal({"Douleur", "Toux"}, Listed(Window.DataGridNew))
        ' Brackets are matched as written and find no rubric, so the last result stays. The left
        ' grid is untouched throughout.
        Window.txtSearchNew.Text = "[x]"
        Window.butSearchNew.PerformClick()
        Assert.Equal({"Douleur", "Toux"}, Listed(Window.DataGridNew))
        Assert.Equal(English, Listed(Window.DataGridExisting))
        Window.txtSearchNew.Text = ""
        Assert.Equal(French, Listed(Window.DataGridNew))
        Assert.True(Window.txtSearchNew.Focused)
    End Sub

    <Fact>
    Public Sub SynchMovesTheOtherGridToTheSameConcept()
        Dim Window = Open()
        Window.comboLanguageNew.SelectedValue = "fr"
        Window.DataGridExisting.Focus()
        ' English row 1 is Cough, and the French grid follows to Toux, the same concept.
        Window.DataGridExisting.CurrentRowIndex = 1
        Assert.Equal("Toux", CurrentRubric(Window.DataGridNew))
        ' Headache has no French rubric, so the other grid falls back to row 0.
        Window.DataGridExisting.CurrentRowIndex = 3
        Assert.Equal(0, Window.DataGridNew.CurrentRowIndex)
        ' The focused grid leads. Moving the French grid now moves the English one.
        Window.DataGridNew.Focus()
        Window.DataGridNew.CurrentRowIndex = 2
        Assert.Equal("*Douleur (fr)", CurrentRubric(Window.DataGridExisting))
        Assert.Equal("Douleur", CurrentRubric(Window.DataGridNew))

        ' Turning synch off leaves both grids with their full lists.
        Window.radioNotSynch.Checked = True
        Assert.Equal(English, Listed(Window.DataGridExisting))
        Assert.Equal(French, Listed(Window.DataGridNew))
    End Sub

    <Fact>
    Public Sub ContextMenuOffersTheOtherSortAndKeepsTheRow()
        Dim Window = Open()
        ' Row 3 of the rubric-sorted list is Headache.
        Window.DataGridNew.CurrentRowIndex = 3
        ' What ContextMenu.Show does before it tracks the mouse: note the grid, then raise Popup.
        GetType(ContextMenu).GetField("src_control", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Window.ContextMenuGrid, Window.DataGridNew)
        GetType(ContextMenu).GetMethod("OnPopup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Window.ContextMenuGrid, New Object() {EventArgs.Empty})
        ' The grid is sorted by rubric, so only sorting by ID is offered.
        Assert.True(Window.miSortByID.Visible)
        Assert.False(Window.miSortByRubric.Visible)
        Window.miSortByID.PerformClick()
        ' Sorted by ID, Headache moves from index 3 to index 2, yet it stays the current row.
        Assert.Equal({"Fever", "Cough", "Headache", "Rash", "*Douleur (fr)"}, Listed(Window.DataGridNew))
        Assert.Equal("Headache", CurrentRubric(Window.DataGridNew))
    End Sub

    <Fact>
    Public Sub SaveWritesWithoutAsking()
        Dim Window = Open()
        TypeRubric(Window.DataGridNew, 2, "Feverish")
        ' Cancel is supplied only as a guard. The empty list shows that saving opens no box.
        Assert.Empty(Answering(Sub() Window.MenuItem2.PerformClick(), DialogResult.Cancel))
        Assert.Contains("Feverish", File.ReadAllText("terminology.xml"))
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveChanges()
        Dim Window = Open()
        TypeRubric(Window.DataGridNew, 2, "Feverish")
        ' Cancel on the save question leaves the window open. No then closes it without writing
        ' the edit.
        Dim Texts = Answering(Sub() Window.MenuItem3.PerformClick(), DialogResult.Cancel)
        Assert.Equal("Save changes to terminology database", Assert.Single(Texts))
        Assert.True(Window.Visible)
        Answering(Sub() Window.Close(), DialogResult.No)
        Assert.False(Window.Visible)
        Assert.DoesNotContain("Feverish", File.ReadAllText("terminology.xml"))

        Window = Open()
        TypeRubric(Window.DataGridNew, 2, "Feverish")
        ' Yes writes the edit and then closes.
        Answering(Sub() Window.Close(), DialogResult.Yes)
        Assert.False(Window.Visible)
        Assert.Contains("Feverish", File.ReadAllText("terminology.xml"))
    End Sub

    <Fact>
    Public Sub AWriteErrorAsksWhetherToExitAnyway()
        Dim Window = Open()
        TypeRubric(Window.DataGridNew, 2, "Feverish")
        File.Delete("terminology.xml")
        ' A directory named "terminology.xml" makes the write fail.
        Directory.CreateDirectory("terminology.xml")
        ' The first box, the save question, gets Yes. The second ends with "Exit anyway?" and gets
        ' No, which keeps the window. A second Yes to that question closes it despite the failed
        ' write.
        Dim Texts = Answering(Sub() Window.Close(), DialogResult.Yes, DialogResult.No)
        Assert.EndsWith("Exit anyway?", Texts(1))
        Assert.True(Window.Visible)
        Answering(Sub() Window.Close(), DialogResult.Yes, DialogResult.Yes)
        Assert.False(Window.Visible)
    End Sub

    <Fact>
    Public Sub GroupTableFallsBackToThePrimaryRubric()
        Dim Terminology As New SharedTerminology("en")
        Dim Descriptions = Function() Terminology.GroupTable.Rows.Cast(Of DataRow)().Select(Function(Row) CStr(Row("Description"))).ToArray()
        ' For English, the group descriptions come from the English rubrics, falling back to the
        ' placeholder where English has none.
        Assert.Equal({"Fever", "Cough", "Headache", "*Douleur (fr)"}, Descriptions())
        Terminology.GrouperIDTable.Rows.Add(104, 6)
        ' Repopulating for French uses French rubrics, except for Headache. For Headache a
        ' placeholder is made and also stored in ConceptTable under ("fr", 3).
        Terminology.PopulateGroupTable("fr")
        Assert.Equal({"Fièvre", "Toux", "*Headache (en)", "Douleur"}, Descriptions())
        Assert.Equal("*Headache (en)", Terminology.ConceptTable.Rows.Find(New Object() {"fr", 3})("Rubric"))
    End Sub

    <Fact>
    Public Sub LanguageStringGivesTheDescriptionOrNothing()
        Dim Terminology As New SharedTerminology("en")
        Assert.Equal("French", Terminology("fr"))
        ' An unknown code gives an empty string, and so does a code holding a quote.
        Assert.Equal("", Terminology("xx"))
        Assert.Equal("", Terminology("o'x"))
    End Sub

    <Fact>
    Public Sub NamedFilesAreWrittenAndRead()
        Dim Terminology As New SharedTerminology("en")
        Terminology.ConceptTable.Rows.Find(New Object() {"fr", 2})("Rubric") = "Toux sèche"
        ' WriteXML writes to the named file, while Save writes "terminology.xml" in the current
        ' directory.
        Terminology.WriteXML("copy.xml")
        Assert.Contains("Toux sèche", File.ReadAllText("copy.xml"))
        Terminology.Save(False)
        Assert.Contains("Toux sèche", File.ReadAllText("terminology.xml"))
        File.WriteAllText("extra.xml", "<pelteToTerminology><Language><code>de</code><Description>German</Description></Language></pelteToTerminology>")
        ' A minimal file that checks against the shipped schema loads, and its language becomes
        ' available by code.
        Assert.True(Terminology.InitialiseTerminology("extra.xml", "terminology.xsd"))
        Assert.Equal("German", Terminology("de"))
    End Sub

End Class
