' Runs the two stand-ins until it is stopped: AlertHosts.exe [folder] [ftp port] [mail port];
' by default the folder received/ (ftp/ and mail/ in it) and ports 2121 and 2525.
Module Program
    Sub Main(ByVal args() As String)
        Dim folder As String = If(args.Length > 0, args(0), "received")
        Dim ftp As New FtpStandIn(Path.Combine(folder, "ftp"), If(args.Length > 1, CInt(args(1)), 2121))
        Dim mail As New MailStandIn(Path.Combine(folder, "mail"), If(args.Length > 2, CInt(args(2)), 2525))
        Console.WriteLine("FTP server on 127.0.0.1:" & ftp.Port & ", mail system on 127.0.0.1:" & If(args.Length > 2, args(2), "2525") & ", keeping what they receive in " & Path.GetFullPath(folder))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
