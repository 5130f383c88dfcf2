Namespace Library
''' <summary>
''' Holds only the designer's list box of eight identical items.
''' </summary>
Public Class Benchmark

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
End Namespace
