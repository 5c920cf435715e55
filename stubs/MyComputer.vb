' Stand-in for one member of the Visual Basic run-time library as Mono ships it: there,
' My.Computer.FileSystem.DeleteFile with a UIOption deletes a directory of that name instead, so
' docopy's write-test file stayed on the card. This proxy hands each call that Form1 makes to
' Microsoft.VisualBasic.FileIO.FileSystem, which deletes the file. Compiled into PhotoWizz.
Namespace My

    Partial Friend Class MyComputer

        Public Shadows ReadOnly Property FileSystem() As FileSystemStandIn
            Get
                Return New FileSystemStandIn
            End Get
        End Property
    End Class

    Friend Class FileSystemStandIn

        Public Sub WriteAllText(ByVal file As String, ByVal text As String, ByVal append As Boolean)
            FileIO.FileSystem.WriteAllText(file, text, append)
        End Sub

        Public Function GetFiles(ByVal directory As String, ByVal searchType As FileIO.SearchOption, ByVal ParamArray wildcards() As String) As ObjectModel.ReadOnlyCollection(Of String)
            Return FileIO.FileSystem.GetFiles(directory, searchType, wildcards)
        End Function

        Public Function GetFileInfo(ByVal file As String) As IO.FileInfo
            Return FileIO.FileSystem.GetFileInfo(file)
        End Function

        Public Sub DeleteFile(ByVal file As String, ByVal showUI As FileIO.UIOption, ByVal recycle As FileIO.RecycleOption)
            FileIO.FileSystem.DeleteFile(file, showUI, recycle)
        End Sub
    End Class
End Namespace
