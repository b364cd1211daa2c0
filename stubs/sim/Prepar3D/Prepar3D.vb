' Stand-in for the simulator's program: it only stays running for a while, so that the planner sees a
' process named Prepar3D, as it does when the simulator runs.
Module Prepar3D
    Sub Main()
        Console.WriteLine("Simulator stand-in running for 30 minutes.")
        Threading.Thread.Sleep(TimeSpan.FromMinutes(30))
    End Sub
End Module
