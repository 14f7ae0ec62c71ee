' Stand-in for MysteryTracker, the outside program that solves mystery caches. Run with
' "<gpx>" /GGZ it writes <gpx name>_Solved_<time>.gpx (the GPX's waypoints, here as they are) to
' the temporary folder and records that file in its setting GGZ\LastWaypointFile. Run with
' /install it records its own path in Installation\ExecutablePath, as its installer would.
Imports System.IO

Module MysteryTracker
    Sub Main(ByVal args() As String)
        If args(0) = "/install" Then
            SaveSetting("MysterTracker", "Installation", "ExecutablePath", Reflection.Assembly.GetExecutingAssembly().Location)
        Else
            Dim solved As String = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(args(0)) & "_Solved_" & Now.ToString("yyyyMMddHHmmss") & ".gpx")
            File.Copy(args(0), solved, True)
            SaveSetting("MysterTracker", "GGZ", "LastWaypointFile", solved)
        End If
    End Sub
End Module
