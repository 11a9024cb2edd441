''' <summary>
'''   Exception that occurs when a FOREIGN KEY violation occurs for an INSERT/UPDATE/DELETE
'''   statement
''' </summary>
Public Class DataAccessLayerForeignKeyException : Inherits DataAccessLayerException

    ''' <summary>
    '''   Create a "Default" <see cref="IxreLio.DataAccessLayerForeignKeyException"/>
    '''   Object
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerForeignKeyException"/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerForeignKeyException"/>
    ''' </param>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerForeignKeyException"/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerForeignKeyException"/>
    ''' </param>
    ''' <param name="innerException">
    '''   Reference to Original Exception Object
    ''' </param>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        ' TranslateException creates this for error 547, with the SqlException kept as the inner
        ' exception. A RAISERROR message of 50000 or above in the same exception takes precedence.
        MyBase.New(message, innerException)
    End Sub

End Class
