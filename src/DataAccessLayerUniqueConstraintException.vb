''' <summary>
'''   Exception that occurs when a unique key violation occurs for an INSERT/UPDATE
'''   statement
''' </summary>
Public Class DataAccessLayerUniqueConstraintException : Inherits DataAccessLayerException

    ''' <summary>
    '''   Create a "Default" <see cref="IxreLio.DataAccessLayerUniqueConstraintException"/>
    '''   Object
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerUniqueConstraintException"/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerUniqueConstraintException"/>
    ''' </param>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerUniqueConstraintException"/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerUniqueConstraintException"/>
    ''' </param>
    ''' <param name="innerException">
    '''   Reference to Original Exception Object
    ''' </param>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        ' TranslateException creates this for SQL Server errors 2601 and 2627, but only when no
        ' error of 50000 or above is in the collection. The SqlException stays as the inner
        ' exception.
        MyBase.New(message, innerException)
    End Sub

End Class
