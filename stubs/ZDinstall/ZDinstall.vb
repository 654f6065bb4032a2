' Stand-in for the product's installer ZDinstall.exe: it installs nothing and only
' records, in ZDinstall.log beside itself, that it was run.
Module ZDinstall
    Sub Main()
        Dim Here As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(Reflection.Assembly.GetExecutingAssembly().Location))
        IO.File.AppendAllText(IO.Path.Combine(Here, "ZDinstall.log"), "ZDinstall stand-in ran " & Now.ToString("s") & Environment.NewLine)
    End Sub
End Module
