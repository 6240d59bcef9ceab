Namespace My
    ''' <summary>
    ''' With a custom Sub Main My.Application is the console kind; the forms also ask it for the
    ''' open windows.
    ''' </summary>
    Partial Friend Class MyApplication
        Public ReadOnly Property OpenForms() As System.Windows.Forms.FormCollection
            Get
                Return System.Windows.Forms.Application.OpenForms
            End Get
        End Property
    End Class
End Namespace
