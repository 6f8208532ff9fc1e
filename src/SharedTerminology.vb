' Loads a terminology DataSet from an XML schema and document and exposes its tables. It also
' builds a separate group table that describes each grouper row in one language. The constructor
' reads the files, sets primary keys on Concept, GroupedConcept and PrimaryRubric, and then fills
' the group table; the keys must come first because Rows.Find needs a primary key. Edits to the
' Concept table set Translation.isDirty through SetIsDirty. Save writes the whole DataSet back to
' the document path remembered by InitialiseTerminology.
Imports System.Windows.Forms
Imports System.Data

Public Class SharedTerminology

#Region "Properties and variables"
    ''' <summary>
    ''' Created in the constructor before any read, so every property below depends on the
    ''' constructor having run.
    ''' </summary>
    Dim Data_set As DataSet  'This represents the terminology xml
    Public ReadOnly Property TerminologyIdentifiersTable() As DataTable
        Get
            Return Data_set.Tables("TerminologyIdentifiers")
        End Get
    End Property

    Public ReadOnly Property LanguageTable() As DataTable
        'Table of known languages
        Get
            Return Data_set.Tables("Language")
        End Get
    End Property
    Public ReadOnly Property ConceptTable() As DataTable
        Get
            Return mConceptTable
        End Get
    End Property
    ''' <summary>
    ''' No type is declared, so callers get the Grouper table typed as Object.
    ''' </summary>
    Public ReadOnly Property GrouperIDTable()
        Get
            Return Data_set.Tables("Grouper")
        End Get
    End Property
    ''' <summary>
    ''' Escapes single quotes by doubling them so Code fits inside the filter literal; for example,
    ''' o'x becomes code = 'o''x'. Returns the second column of the first matching row, or an empty
    ''' string when nothing matches and the index access throws. The setter ignores assigned values.
    ''' </summary>
    Default Public Property LanguageString(ByVal Code As String)
        Get
            Dim RelatedRows() As DataRow = Data_set.Tables("Language").Select("code = '" & Replace(Code, "'", "''") & "'")
            Dim retVal
            Try
                retVal = RelatedRows(0)(1)  ' 1 is column 1 (counts from 0)
            Catch
                retVal = ""
            End Try
            Return retVal
        End Get
        Set(ByVal Value)

        End Set
    End Property

    Dim DVPhrases As DataView 'This is a view of the terminology dataset arranged for searching by 'Phrases'
    Dim DVLanguagePhrases As DataView 'and for language
    Dim DVLanguages As DataView 'and for Language
    Dim DVLanguagePhrases2 As DataView
    ''' <summary>
    ''' Same object as the dataset's Concept table, assigned at the end of the constructor; until
    ''' then ConceptTable returns Nothing.
    ''' </summary>
    Dim WithEvents mConceptTable As DataTable

#End Region

#Region "Populate Group Table"
    ''' <summary>
    ''' Built by MakeGroupTable and not added to Data_set, so WriteXML never saves it.
    ''' </summary>
    Dim tabGroupTable As DataTable
    Public ReadOnly Property GroupTable() As DataTable
        Get
            Return tabGroupTable
        End Get
    End Property
    Public ReadOnly Property GroupedConceptTable() As DataTable
        Get
            Return Data_set.Tables("GroupedConcept")
        End Get
    End Property
    Public ReadOnly Property PrimaryRubricTable() As DataTable
        Get
            Return Data_set.Tables("PrimaryRubric")
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the group table for one language from Grouper rows, where column 0 is the group id
    ''' and column 1 the child concept id. Example: for Language "de" and child 42 with no German
    ''' concept, a PrimaryRubric row naming "en" with English rubric Fever gives the Description
    ''' "*Fever (en)". The same text is added as a German Concept row, so later calls find it
    ''' directly.
    ''' </summary>
    Public Sub PopulateGroupTable(ByVal Language As String)
        Dim frow As DataRow
        Dim RowIndex(1) As Object
        tabGroupTable.Rows.Clear()
        tabGroupTable.BeginLoadData()
        Dim prow As DataRow
        Dim crow As DataRow
        For Each frow In Data_set.Tables("Grouper").Rows
            ' Reset on every pass because the fallback branch overwrites slot 0 with the primary
            ' rubric language.
            RowIndex(0) = Language
            RowIndex(1) = frow(1)
            crow = Data_set.Tables("Concept").Rows.Find(RowIndex)
            If Not (crow Is Nothing) Then
                prow = tabGroupTable.NewRow
                prow("id") = frow(0)
                prow("ChildID") = frow(1)
                prow("Description") = crow("Rubric")
                tabGroupTable.Rows.Add(prow)
            Else

                ' find the 'en rubric
                Dim PrimaryRubricRowIndex(0) As Object
                PrimaryRubricRowIndex(0) = RowIndex(1)
                ' PrimaryRubric is keyed on Id alone; column 1 of its row holds the language to
                ' fall back to. A concept with no such row has no wording to show and gets no row.
                crow = Data_set.Tables("PrimaryRubric").Rows.Find(PrimaryRubricRowIndex)
                If crow Is Nothing Then Continue For
                ' Slot 0 now holds the fallback language, which also forms the suffix in the
                ' marked description.
                RowIndex(0) = crow(1)
                crow = Data_set.Tables("Concept").Rows.Find(RowIndex)
                If Not (crow Is Nothing) Then
                    prow = tabGroupTable.NewRow
                    prow("id") = frow(0)
                    prow("ChildID") = frow(1)
                    prow("Description") = "*" & crow("Rubric") & " (" & RowIndex(0) & ")"
                    tabGroupTable.Rows.Add(prow)
                    'try adding this to the concept table so that edits are passed back to the main table
                    prow = Data_set.Tables("Concept").NewRow
                    prow("Language") = Language
                    prow("ConceptID") = frow(1)
                    prow("Rubric") = "*" & crow("Rubric") & " (" & RowIndex(0) & ")"
                    Data_set.Tables("Concept").Rows.Add(prow)

                End If

            End If

        Next
        tabGroupTable.EndLoadData()
    End Sub
    ''' <summary>
    ''' The id and ChildID columns are both UInt64 and Unique, and id is the primary key, so each
    ''' grouper id and each child id may appear only once.
    ''' </summary>
    Private Function MakeGroupTable() As DataTable
        Dim c As DataColumn
        Dim tab As New DataTable("tabGroupTable")
        c = New DataColumn
        c.DataType = System.Type.GetType("System.UInt64")
        c.ColumnName = "id"
        c.AutoIncrement = False
        c.Unique = True
        tab.Columns.Add(c)
        c = New DataColumn
        c.DataType = System.Type.GetType("System.UInt64")
        c.ColumnName = "ChildID"
        c.Unique = True
        tab.Columns.Add(c)
        c = New DataColumn
        c.DataType = System.Type.GetType("System.String")
        c.ColumnName = "Description" ' Is displayed to the user
        tab.Columns.Add(c)
        Dim c_set(0) As DataColumn
        c_set(0) = tab.Columns("id")
        tab.PrimaryKey = c_set
        Return tab
    End Function
#End Region

#Region "XML reading stuff"
    Dim xmlDoc As String
    ''' <summary>
    ''' These three helpers pass straight to the DataSet and leave xmlDoc unchanged, so Save still
    ''' targets the path set at initialisation.
    ''' </summary>
    Public Function ReadXMLSchema(ByVal SchemaName As String) 'reads the schema from file.
        'Read an emtpy XML file into open DataSet. This is
        'used to define the structure of objects in the dataset.
        Data_set.ReadXmlSchema(SchemaName)

    End Function
    Public Function ReadXML(ByVal XMLDocumentName As String) 'reads the data from file.
        Data_set.ReadXml(XMLDocumentName)
    End Function
    Public Function WriteXML(ByVal XMLDocumentName As String) 'writes the data to file.
        Data_set.WriteXml(XMLDocumentName)
    End Function
    ''' <summary>
    ''' Empty arguments fall back to terminology.xsd and terminology.xml, resolved against the
    ''' current directory. The schema is read before the data so the data takes its structure. Any
    ''' exception from either read shows a message and returns False.
    ''' </summary>
    Public Function InitialiseTerminology(Optional ByVal XMLDocumentName As String = "", Optional ByVal XMLSchemaName As String = "") As Boolean
        xmlDoc = XMLDocumentName
        Dim xmlSchema As String = XMLSchemaName
        If xmlSchema = "" Then
            xmlSchema = "terminology.xsd"
        End If
        If xmlDoc = "" Then
            xmlDoc = "terminology.xml"
        End If
        Try
            Data_set.ReadXmlSchema(xmlSchema)
            Data_set.ReadXml(xmlDoc)
        Catch
            MessageBox.Show("Could not find 'terminology.xml' or 'terminology.xsd' - these must be in the same directory as the .exe", "pelteTo terminology maintenance", MessageBoxButtons.OK)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' With the prompt, Cancel returns False, No returns True without writing, and Yes falls
    ''' through to write. If writing fails, the user's choice to exit anyway decides whether True or
    ''' False comes back.
    ''' </summary>
    Public Function Save(Optional ByVal show_message_box As Boolean = True) As Boolean
        If show_message_box Then
            Select Case MessageBox.Show("Save changes to terminology database", "pelteTo", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                Case DialogResult.Cancel
                    Return False
                Case DialogResult.Yes

                Case DialogResult.No
                    Return True
            End Select
        End If
        Try
            Data_set.WriteXml(xmlDoc)
        Catch ex As Exception
            If MessageBox.Show("Error writing file: " & ex.Message & " Exit anyway?", "pelteTo Terminology Maintenance", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Return True
            Else
                Return False
            End If

        End Try
        Return True
    End Function
    ''' <summary>
    ''' Attached to the Concept table's ColumnChanged event in the constructor.
    ''' </summary>
    Public Sub SetIsDirty(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Translation.isDirty = True
    End Sub
    ''' <summary>
    ''' If initialisation fails, End stops the whole process. The handler is attached only after
    ''' PopulateGroupTable, so changes made while building the table in the constructor do not mark
    ''' the terminology dirty.
    ''' </summary>
    Public Sub New(ByVal default_language_code As String)
        Data_set = New DataSet("pelteToTerminology")
        If InitialiseTerminology() Then
            tabGroupTable = MakeGroupTable()
            ' Set Primary Keys
            Dim f_set(1) As DataColumn
            f_set(0) = Data_set.Tables("Concept").Columns("Language")
            f_set(1) = Data_set.Tables("Concept").Columns("ConceptID")
            Data_set.Tables("Concept").PrimaryKey = f_set

            f_set(0) = Data_set.Tables("GroupedConcept").Columns("GrouperID")
            f_set(1) = Data_set.Tables("GroupedConcept").Columns("ChildID")
            Data_set.Tables("GroupedConcept").PrimaryKey = f_set

            ' ReDim without Preserve gives a fresh one-element array, so PrimaryRubric is keyed on
            ' Id alone.
            ReDim f_set(0)
            f_set(0) = Data_set.Tables("PrimaryRubric").Columns("Id")
            Data_set.Tables("PrimaryRubric").PrimaryKey = f_set

            PopulateGroupTable(default_language_code)

            ' Only the default view is sorted, so bound controls list descriptions alphabetically
            ' while row order stays unchanged.
            tabGroupTable.DefaultView.Sort = "Description ASC"
            mConceptTable = Data_set.Tables("Concept")
            AddHandler mConceptTable.ColumnChanged, AddressOf Me.SetIsDirty

        Else
            End
        End If

    End Sub
#End Region


End Class
