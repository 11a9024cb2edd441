' Stand-in for Tamir.SharpSsh's SecureFileTransfer: only the members that IxreLio calls, written
' from its callers. The SFTP work is handed on to SSH.NET's SftpClient.
Imports System.IO
Imports Renci.SshNet

Namespace Tamir.SharpSsh

    Public Class SecureFileTransfer
        Private ReadOnly _client As SftpClient

        Public Event onTransferStart(source As String, destination As String, transferredBytes As Integer, totalBytes As Integer, message As String)
        Public Event onTransferProgress(source As String, destination As String, transferredBytes As Integer, totalBytes As Integer, message As String)
        Public Event onTransferEnd(source As String, destination As String, transferredBytes As Integer, totalBytes As Integer, message As String)

        Public Sub New(host As String, port As Integer, user As String, password As String)
            _client = New SftpClient(host, port, user, password)
            _client.Connect()
        End Sub

        ''' <summary>Uploads a local file to the remote path, raising the transfer events with byte counts.</summary>
        Public Sub putFile(localFile As String, remoteFile As String)
            Using stream = File.OpenRead(localFile)
                Dim total = CInt(stream.Length)
                RaiseEvent onTransferStart(localFile, remoteFile, 0, total, "Transferring...")
                _client.UploadFile(stream, remoteFile, Sub(sent) RaiseEvent onTransferProgress(localFile, remoteFile, CInt(sent), total, "Transferring..."))
                RaiseEvent onTransferEnd(localFile, remoteFile, total, total, "Transfer complete")
            End Using
        End Sub

        Public Sub CloseConnection()
            If _client.IsConnected Then _client.Disconnect()
            _client.Dispose()
        End Sub
    End Class

End Namespace
