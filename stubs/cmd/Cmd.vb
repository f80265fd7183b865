' Stand-in for the Windows command interpreter (cmd.exe), for the one command the program hands to
' it: frmProgress.LoeschenVerzeichnis removes a folder tree with Shell("cmd.exe /c rd /s /q ""<folder>""").
' Here "/c rd|rmdir [/s] [/q] <folder>..." removes the folders (with /s their whole trees); anything
' else is refused with exit code 1 and a message on standard error.
Imports System.IO

Module Cmd

    Function Main(args As String()) As Integer
        Dim words = args.Select(Function(a) a.ToLowerInvariant()).ToArray()
        If words.Length < 2 OrElse words(0) <> "/c" OrElse (words(1) <> "rd" AndAlso words(1) <> "rmdir") Then
            Console.Error.WriteLine("Not supported by this stand-in: " & String.Join(" ", args))
            Return 1
        End If
        Dim result = 0
        ' Switches are exactly /s and /q; every other word is a folder (which may start with "/").
        For Each folder In args.Skip(2).Where(Function(a) a.ToLowerInvariant() <> "/s" AndAlso a.ToLowerInvariant() <> "/q")
            Try
                Directory.Delete(folder, words.Contains("/s"))
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
                result = 2
            End Try
        Next
        Return result
    End Function

End Module
