' The library's example: what a front end does at start-up, against the SQL Server stand-in that
' ERPSP.ini (beside the program) names.
Imports Library

Module Program
    Function Main() As Integer
        App.Initialize()
        ' If the connection fails, the program ends with exit code 1 and no login is tried.
        If Not App.GetConnection() Then Return 1
        ' A failed login returns 2, so the exit code tells the two start-up failures apart. 0 is
        ' returned only after every line below has run.
        If Not Login.Load("alice", "pw1", EnumCompanySeq.HongKong, EnumLangSeq.ENG) Then Return 2

        Console.WriteLine("DatabaseName:   " & App.DatabaseName)
        Console.WriteLine("InstanceName:   " & App.InstanceName)
        Console.WriteLine("UserID:         " & Login.UserID)
        Console.WriteLine("CompanyCode:    " & Login.CompanyCode)
        Console.WriteLine("EmplCode:       " & Login.EmplCode)
        Console.WriteLine("DepartMent:     " & Login.DepartMent)
        Console.WriteLine("Language:       " & Login.Language)
        Console.WriteLine("EngCompanyName: " & Login.EngCompanyName)
        Console.WriteLine("BaseCurrency:   " & Login.BaseCurrency)
        Console.WriteLine("OverShipPct:    " & App.GetSystemPar(SystemPar.OverShipPct))
        ' The message texts are loaded only after a successful login, just before the first text
        ' lookup.
        MsgText.Load()
        Console.WriteLine("SAVEOK text:    " & MsgText.GetText("SAVEOK", "J001"))
        Console.WriteLine("User U002:      " & UserName.GetUserName("U002"))
        Return 0
    End Function
End Module
