' Replacement for the EnterpriseDT.Net.Ftp component, which no registry serves: the members the
' program calls, handing the FTP protocol on to FluentFTP.
Imports FluentFTP

Namespace EnterpriseDT.Net.Ftp

    Public Enum FTPTransferType
        ASCII
        BINARY
    End Enum

    Public Enum FTPConnectMode
        ACTIVE
        PASV
    End Enum

    Public Class BytesTransferredEventArgs
        Inherits EventArgs
        ' Bytes moved so far in the current transfer.
        Public ReadOnly Property ByteCount As Long

        Public Sub New(byteCount As Long)
            Me.ByteCount = byteCount
        End Sub
    End Class

    Public Class FTPConnection
        Inherits System.ComponentModel.Component

        Public Property ServerAddress As String
        Public Property ServerPort As Integer = 21
        Public Property UserName As String
        Public Property Password As String
        Public Property SynchronizePassiveConnections As Boolean
        Public Property TransferType As FTPTransferType = FTPTransferType.BINARY
        Public Property ConnectMode As FTPConnectMode = FTPConnectMode.PASV
        Public Property ParentControl As System.Windows.Forms.Control
        Public Property TransferNotifyInterval As Long = 4096
        Public Event BytesTransferred As EventHandler(Of BytesTransferredEventArgs)
        Private cliente As FtpClient
        Private avisado As Long

        Public Sub New()
        End Sub

        Public Sub New(container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return cliente IsNot Nothing AndAlso cliente.IsConnected
            End Get
        End Property

        Public Sub Connect()
            cliente = New FtpClient(ServerAddress, UserName, Password, ServerPort)
            cliente.Config.DataConnectionType = If(ConnectMode = FTPConnectMode.ACTIVE, FtpDataConnectionType.PORT, FtpDataConnectionType.PASV)
            cliente.Config.DownloadDataType = If(TransferType = FTPTransferType.BINARY, FtpDataType.Binary, FtpDataType.ASCII)
            cliente.Config.UploadDataType = cliente.Config.DownloadDataType
            ' The program reaches the shared folders with paths such as "../../pedidos/".
            cliente.Config.SanitizeTraversal = False
            cliente.Connect()
        End Sub

        Public Sub Close()
            cliente.Disconnect()
            cliente.Dispose()
            cliente = Nothing
        End Sub

        Public Function GetURL() As String
            Return "ftp://" & ServerAddress & ":" & ServerPort & cliente.GetWorkingDirectory()
        End Function

        Public Function Exists(remoteFile As String) As Boolean
            Return cliente.FileExists(remoteFile)
        End Function

        Public Function GetSize(remoteFile As String) As Long
            Return cliente.GetFileSize(remoteFile)
        End Function

        Public Sub DownloadFile(localPath As String, remoteFile As String)
            avisado = 0
            If cliente.DownloadFile(localPath, remoteFile, FtpLocalExists.Overwrite, FtpVerify.None, AddressOf Progreso) <> FtpStatus.Success Then
                Throw New Exceptions.FtpException("Download of " & remoteFile & " failed")
            End If
        End Sub

        Public Sub UploadFile(localPath As String, remoteFile As String, Optional append As Boolean = False)
            avisado = 0
            If cliente.UploadFile(localPath, remoteFile, If(append, FtpRemoteExists.AddToEnd, FtpRemoteExists.Overwrite), False, FtpVerify.None, AddressOf Progreso) <> FtpStatus.Success Then
                Throw New Exceptions.FtpException("Upload of " & remoteFile & " failed")
            End If
        End Sub

        Public Sub DeleteFile(remoteFile As String)
            cliente.DeleteFile(remoteFile)
        End Sub

        Public Sub RenameFile(from As String, [to] As String)
            cliente.Rename(from, [to])
        End Sub

        ' Raised each time another TransferNotifyInterval bytes have moved, and at the end.
        Private Sub Progreso(p As FtpProgress)
            If p.TransferredBytes - avisado >= TransferNotifyInterval OrElse p.Progress >= 100 Then
                avisado = p.TransferredBytes
                RaiseEvent BytesTransferred(Me, New BytesTransferredEventArgs(p.TransferredBytes))
            End If
        End Sub
    End Class
End Namespace
