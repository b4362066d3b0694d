' Stands in for the download of Microsoft.VisualBasic.Devices.Network in Mono's Visual Basic
' runtime: with showUI True its progress dialog (MyProgressDialog) throws NullReferenceException
' when made, and nothing is downloaded. My.Computer.Network is this Network: the DownloadFile with
' the seven arguments the update check passes (BriribexAutoUpdate) downloads the file with the
' base's own download, without the progress dialog.
Namespace My

    Partial Friend Class MyComputer

        Public Shadows ReadOnly Property Network As New MyNetwork

    End Class

    Friend Class MyNetwork
        Inherits Microsoft.VisualBasic.Devices.Network

        Public Overloads Sub DownloadFile(address As Uri, destinationFileName As String, userName As String, password As String, showUI As Boolean, connectionTimeout As Integer, overwrite As Boolean)
            MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)
        End Sub

    End Class

End Namespace
