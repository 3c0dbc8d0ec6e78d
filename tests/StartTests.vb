''' <summary>The program starts on a settings file and writes it back on close.</summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensOnTheSettingsFile()
        Dim f = Start()
        ' The title joins the Station callsign, grid and location with underscores.
        Assert.StartsWith("JT_Linker - JA1TST_PM95_Tokyo", f.Text)
        Assert.True(f.Visible)
        Close(f)
    End Sub

    <Fact>
    Public Sub SettingsRoundTripKeepsValuesAndPasswords()
        Dim f = Start()
        f.eqslPswd = "eq-secret"
        f.clublogEmail = "op@example.org"
        f.clublogPswd = "cl-secret"
        f.hrdlogCode = "HRD123"
        f.eqslPswdList = {"eq-secret"}
        f.figures = 4
        f.checkEntitySearch = False
        f.WeblogResponseDisplayTime = "Display 5 Sec."
        ' Read before closing, while the variable still names this test's folder.
        Dim folder As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        Close(f)
        Dim ini As String = File.ReadAllText(Path.Combine(folder, "MIDEVO", "JT_Linker", "JT_Linker.ini"))
        ' No setting written to the file contains "secret", yet the restart below reads all three
        ' passwords back.
        Assert.DoesNotContain("secret", ini)

        Dim g As New Form1
        Run(Sub() g.Show())
        ' A start on the file just written shows no message box.
        Assert.Empty(Messages)
        Assert.Equal("eq-secret", g.eqslPswd)
        Assert.Equal("op@example.org", g.clublogEmail)
        Assert.Equal("cl-secret", g.clublogPswd)
        Assert.Equal("HRD123", g.hrdlogCode)
        Assert.Equal({"eq-secret"}, g.eqslPswdList)
        Assert.Equal(4, g.figures)
        Assert.False(g.checkEntitySearch)
        Assert.Equal("Display 5 Sec.", g.WeblogResponseDisplayTime)
        Close(g)
    End Sub
End Class
