' Stand-in for the program's setup (telvevik-adblocker-setup.exe) that the update server serves.
' The real setup installs the new version; this one only tells that it ran.
Module Setup
    Sub Main()
        System.Console.WriteLine("Telvevik Adblocker setup stand-in ran.")
    End Sub
End Module
