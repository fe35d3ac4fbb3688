Imports System.IO
Imports Ionic.Zip
''' <summary>
''' Encryption password used for both packing and unpacking.
''' </summary>
Public Module SimpleUnzip
    Public Sub UnzipDirectory(ByVal ZipToUnpack As String, ByVal ExtractDirectory As String)
        Try
            Dim baseDir As String = Path.GetFullPath(If(String.IsNullOrEmpty(ExtractDirectory), ".", ExtractDirectory))
            ' The trailing separator stops a sibling folder such as "C:\out2" from passing the
            ' prefix test for "C:\out".
            If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                baseDir &= Path.DirectorySeparatorChar
            End If
            Using zip As ZipFile = ZipFile.Read(ZipToUnpack)
                For Each f As ZipEntry In zip
                    ' Entries that resolve outside the extraction folder, such as "..\x.txt", are
                    ' skipped rather than written.
                    Dim targetPath As String = Path.GetFullPath(Path.Combine(baseDir, f.FileName))
                    If Not targetPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then
                        Continue For
                    End If
                    f.Password = "TelvilorZipCode123"
                    f.Extract(ExtractDirectory, ExtractExistingFileAction.OverwriteSilently)
                    System.Threading.Thread.Sleep(50)
                Next
            End Using
        Catch ex As Exception
        End Try
    End Sub
    Public Sub ZipDirectory(ByVal directory As String, ByVal targetZip As String)
        Using zip As ZipFile = New ZipFile()
            ' Set before AddDirectory so every entry added afterwards is encrypted with this
            ' password.
            zip.Password = "TelvilorZipCode123"
            zip.AddDirectory(directory)
            zip.Save(targetZip)
        End Using
    End Sub

End Module
