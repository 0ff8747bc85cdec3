Imports POLARZIPLIGHTLib

' Zips a folder (with its subfolders) and extracts it again, as 007 and 011 use the zip component.
' Usage: ZipExample.exe <folder> <zip file> <extract folder>
Module Program
    Sub Main(args As String())
        Dim zpl As New ZIPLight
        zpl.SourceDirectory = args(0)
        zpl.FilesToProcess = "*.*"
        zpl.RecurseSubDirectories = True
        zpl.ZipFileName = args(1)
        zpl.Overwrite = True
        Console.WriteLine("Add: " & zpl.Add())

        Dim unz As New ZIPLight
        unz.ZipFileName = args(1)
        unz.RecurseSubDirectories = True
        unz.ExtractDirectory = args(2)
        unz.Overwrite = True
        Console.WriteLine("Extract: " & unz.Extract())
        For Each f As String In IO.Directory.GetFiles(args(2), "*", IO.SearchOption.AllDirectories)
            Console.WriteLine(f)
        Next
    End Sub
End Module
