' Stand-in for the main analysis program (not in this repository). Start:
'     mono Host.exe [model file]       (default: example.model.txt beside Host.exe)
'     mono Host.exe model-file PART    (PART: CytaBex, TableRowDetails, Foundations, Templates [CableStayed|Piping|ModelList]: opens that part as the program would)
'     Host.exe model-file Dialogs GROUP (Windows: a WPF dialog of 017; GROUP: Assign, AssignLoads, Select, Display, Edit, LayoutLines, View, Tendons)
' It loads the model and prints, for each load case, the superposed joint displacements.
' Hosted parts are started from here the way the main program would start them.

Module Program
    Function Main(ByVal args As String()) As Integer
        Dim file = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "example.model.txt"))
        Dim app = HostApp.Start(file)
        If args.Length > 1 AndAlso args(1) = "CytaBex" Then Return CytaBexStart.Run(app)
        If args.Length > 1 AndAlso args(1) = "TableRowDetails" Then TableRowDetails.ShowTableRowDetails(app) : Return 0
        If args.Length > 1 AndAlso args(1) = "Templates" Then Return TemplatesStart.Run(app, If(args.Length > 2, args(2), "CableStayed"))
        If args.Length > 1 AndAlso args(1) = "Foundations" Then Return FoundationsJob.Run(app, If(args.Length > 2, args(2), Nothing), Console.Out)
        If args.Length > 1 AndAlso args(1) = "Dialogs" Then Return SAP2000Dialogs.Run(app, If(args.Length > 2, args(2), "Assign"))
        Dim m = app.Model
        Console.WriteLine("Model {0}: {1} joints, {2} frames, {3} load patterns, {4} load cases ({5})", m.FileName, m.Joints.Count, m.Frames.Count, m.Patterns.Count, m.Cases.Count, m.Units)
        For Each c In m.Cases
            For Each j In m.Joints
                Dim u = m.Superpose(m.UnitDispl, c, j.Name)
                If u IsNot Nothing Then Console.WriteLine("  {0,-8} joint {1,-4} U1={2:G5} U2={3:G5} U3={4:G5} R1={5:G5} R2={6:G5} R3={7:G5}", c.Name, j.Name, u(0), u(1), u(2), u(3), u(4), u(5))
            Next
        Next
        Return 0
    End Function
End Module
