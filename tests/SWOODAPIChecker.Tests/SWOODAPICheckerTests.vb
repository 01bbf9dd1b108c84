Imports System.IO
Imports Xunit

Public Class SWOODAPICheckerTests

  <Fact>
  Public Sub ExportsTheAddInsMaterials()
    ' Started as the README says: MONO_IOMAP=all, from a working folder that holds Z:/temp.
    Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    ' A fresh GUID-named folder keeps each run's exported Material.XML apart from earlier runs.
    Directory.CreateDirectory(Path.Combine(folder, "Z:", "temp"))
    Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SWOODAPIChecker.exe")
    Dim info As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .WorkingDirectory = folder}
    info.EnvironmentVariables("MONO_IOMAP") = "all"
    Using process As Process = Process.Start(info)
      Dim exited As Boolean = process.WaitForExit(30000)
      ' The process is killed before the assertion, so a hung checker never outlives a failing
      ' test.
      If Not exited Then process.Kill()
      Assert.True(exited)
    End Using

    ' Skip(1) drops the CSV header row, leaving one line per expected material.
    Dim materials = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Materials.csv")).Skip(1)
    Dim exported = XDocument.Load(Path.Combine(folder, "Z:", "temp", "Material.XML")).Root.<Material>
    Assert.Equal(4, exported.Count())
    ' Each exported material must read Name;Density and appear in the same order as the CSV lines.
    Assert.Equal(materials, exported.Select(Function(m) m.@Name & ";" & m.@Density))
  End Sub

End Class
