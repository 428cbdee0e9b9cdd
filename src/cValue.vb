''' <summary>
''' Pairs a display string with an arbitrary value object, so the object prints as its text while
''' Value carries the underlying data.
''' </summary>
Public Class cValue

    Private sDisplay As String
    Private sValue As Object

    ''' <summary>
    ''' The parameters shadow the same-named fields, so assignment goes through the properties to
    ''' reach them.
    ''' </summary>
    Sub New(ByVal sDisplay As String, ByVal sValue As Object)
        Display = sDisplay
        Value = sValue
    End Sub

    Property Display() As String
        Get
            Return sDisplay
        End Get
        Set(ByVal value As String)
            sDisplay = value
        End Set
    End Property

    Property Value() As Object
        Get
            Return sValue
        End Get
        Set(ByVal value As Object)
            sValue = value
        End Set
    End Property

    ''' <summary>
    ''' Yields Display, which is Nothing if the constructor was given Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Display
    End Function

End Class
