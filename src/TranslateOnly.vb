Public Class TranslateOnly
    Private Shared Default_language As String
    Private Shared Terminology As SharedTerminology
    ''' <summary>
    ''' Windows Forms dialogs need the single-threaded apartment.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()  'main entry point - cf. regular 'library' progam which has no Main subroutine

        Default_language = "en"
        ' Loads the terminology and builds the English group list before the dialog opens.
        Terminology = New SharedTerminology(Default_language)
        Dim TranslationForm As New Translation(Terminology, Default_language)
        TranslationForm.ShowDialog()

    End Sub

End Class
