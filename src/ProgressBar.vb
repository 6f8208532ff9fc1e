''' <summary>
''' Its constructor only calls InitializeComponent; the class adds no other behavior.
''' </summary>
Public Class ProgressBar

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
