' Stand-in for the vendor's Easy View installers, which can't be had here: says that setup started, and from
' which file. Its build copies it to the installers' paths on the stand-in site (stubs/site); Mono runs it
' whatever the extension of the file it was saved as.
Module Setup
    Sub Main()
        Console.WriteLine("Easy View setup started from " & Reflection.Assembly.GetEntryAssembly().Location)
    End Sub
End Module
