' Stand-in for CFBak.dll, the backup library of the menu "数据备份恢复": it copies a data folder
' with everything in it into the backup folder. The menu opens the backup dialog only when
' CFBak.dll lies beside the program, so this is built as its own small library.
Imports System.IO

Namespace Global.CFBak

    Public Class CFBak

        ''' <summary>
        ''' Copies the folder strSource into strDest under its own name (Data into strDest\Data),
        ''' so the folders backed up into one place stay apart. Files already there are replaced.
        ''' </summary>
        Public Sub CopyDirectory(ByVal strSource As String, ByVal strDest As String)
            ' The program writes paths with "\", which is no separator for Path on Mono.
            Dim strName As String = strSource.TrimEnd("\"c, "/"c)
            strName = strName.Substring(strName.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
            CopyTree(strSource, Path.Combine(strDest, strName))
        End Sub

        Private Sub CopyTree(ByVal strSource As String, ByVal strTarget As String)
            Directory.CreateDirectory(strTarget)
            For Each strFile As String In Directory.GetFiles(strSource)
                File.Copy(strFile, Path.Combine(strTarget, Path.GetFileName(strFile)), True)
            Next
            For Each strDir As String In Directory.GetDirectories(strSource)
                CopyTree(strDir, Path.Combine(strTarget, Path.GetFileName(strDir)))
            Next
        End Sub

    End Class

End Namespace
