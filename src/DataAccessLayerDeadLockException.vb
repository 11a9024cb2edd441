''' <summary>
'''   Exception that occurs when a Database Transaction is chosen as the victim when a
'''   deadlock occurs.
''' </summary>
Public Class DataAccessLayerDeadLockException : Inherits DataAccessLayerException

    ''' <summary>
    '''   Create a "Default" <see cref="IxreLio.DataAccessLayerDeadLockException"/>
    '''   Object
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerDeadLockException"/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerDeadLockException"/>
    ''' </param>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerDeadLockException"/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerDeadLockException"/>
    ''' </param>
    ''' <param name="innerException">
    '''   Reference to Original Exception Object
    ''' </param>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        ' Created for error 1205. The server rolls back the victim's transaction, so the caller
        ' can only retry the whole unit of work.
        MyBase.New(message, innerException)
    End Sub

End Class
