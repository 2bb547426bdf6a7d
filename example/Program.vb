Imports System.IO
Imports GARTERO.Shared.Parametrics

''' <summary>
''' Uses the library as a caller would: builds the window and door catalogues, writes one window
''' and one door elevation SVG from catalogue defs and prints what it did.
''' </summary>
Module Program
    Sub Main(args As String())
        Dim outDir = If(args.Length > 0, args(0), "out")
        Directory.CreateDirectory(outDir)

        Dim windows = WindowDefFactory.GetWindowDefs()
        Dim doors = DoorDefFactory.GetDoorDefs()
        Console.WriteLine($"Window catalogue: {windows.Count} defs in {WindowDefFactory.GetWindowDefGroups(True).Count} groups")
        Console.WriteLine($"Door catalogue: {doors.Count} defs in {DoorDefFactory.GetDoorDefGroups(True).Count} groups")

        Dim window = windows.First(Function(w) w.ParametricWindowElevationStyle = ParametricWindowElevationStyleEnum.CasementTopOpener)
        Dim windowFile = Path.Combine(outDir, "window.svg")
        File.WriteAllText(windowFile, SvgRenderer.GetSvg(window.GetWindowData(), False))
        Dim info = window.GetWindowInfo()
        Console.WriteLine($"Wrote {windowFile}: {window.Name} ({window.Description}), {window.Width.Value} x {window.Height.Value}, {info.TotalNumberOfOpeners} opener(s), area {info.Area} m2")

        Dim door = doors.First(Function(d) d.ParametricDoorElevationStyle = ParametricDoorElevationStyleEnum.FrenchDoubleDoors)
        Dim doorFile = Path.Combine(outDir, "door.svg")
        File.WriteAllText(doorFile, SvgRenderer.GetSvg(door.GetDoorData()))
        Console.WriteLine($"Wrote {doorFile}: {door.Name} ({door.Description}), {door.Width.Value} x {door.Height.Value}")
    End Sub
End Module
