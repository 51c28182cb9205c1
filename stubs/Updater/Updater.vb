' Stands in for SKUPDATE.Exe, the updater that MainForm's update links start (with "ONLINE" or an
' empty argument) and wait for. No update service exists here: it says so and changes nothing.
Module Updater
    Function Main(args As String()) As Integer
        Console.WriteLine("No update service exists here; nothing was updated.")
        Return 0
    End Function
End Module
