''' <summary>
'''   Exception that occurs when a SQL Login failure occurs
''' </summary>
Public Class DataAccessLayerLoginException : Inherits DataAccessLayerException

    ''' <summary>
    '''   Create a "Default" <see cref="IxreLio.DataAccessLayerLoginException"/>
    '''   Object
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerLoginException"/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerLoginException"/>
    ''' </param>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    '''   Create an Initialized <see cref="IxreLio.DataAccessLayerLoginException"/>
    '''   Object
    ''' </summary>
    ''' <param name="message">
    '''   Message Describing the Root Cause of the <see cref="IxreLio.DataAccessLayerLoginException"/>
    ''' </param>
    ''' <param name="innerException">
    '''   Reference to Original Exception Object
    ''' </param>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        ' TranslateException creates this for errors 17, 18456 and 4060. A RAISERROR message of
        ' 50000 or above in the same exception takes precedence over it.
        MyBase.New(message, innerException)
    End Sub


End Class
