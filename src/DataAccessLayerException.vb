Public Class DataAccessLayerException : Inherits Exception

    ''' <summary>
    '''   Create a "Default" <see cref="IxreLio.DataAccessLayerException "/> Object
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerException "/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerException "/>
    ''' </param>
    Public Sub New(ByVal message As String)
        ' Thrown directly for RAISERROR messages (error 50000 and above) and for SQL errors with
        ' no more specific subclass. Catching this type also catches all four subclasses.
        MyBase.New(message)
    End Sub

    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerException "/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerException "/>
    ''' </param>
    ''' <param name="innerException">
    '''   Reference to Original Exception Object
    ''' </param>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        ' TranslateException always uses this overload and keeps the SqlException as the inner
        ' exception.
        MyBase.New(message, innerException)
    End Sub


End Class
