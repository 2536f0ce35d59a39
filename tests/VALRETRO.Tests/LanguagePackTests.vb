Imports VALRETRO

''' <summary>
''' The program's texts come from the language pack that LoadLanguagePack reads.
''' </summary>
Public Class LanguagePackTests

    <Fact>
    Public Sub LoadLanguagePack_TakesTheFilesTextsAndKeepsEnglishForTheRest()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim shippedFolder As String = Globals.LanguagePackDirectory
        Try
            File.WriteAllText(Path.Combine(folder, "Deutsch.lng"),
                              "{""strStart"": ""Starten"", ""strConfiguringTest"": ""Test wird konfiguriert""}")
            Globals.LanguagePackDirectory = folder

            Globals.LoadLanguagePack("Deutsch.lng")

            Assert.Equal("Starten", Globals.CurrentLanguage.strStart)
            Assert.Equal("Test wird konfiguriert", Globals.ConfiguringTestText)
            Assert.Equal(New LanguagePack.LanguagePack().strStop, Globals.CurrentLanguage.strStop)
        Finally
            Globals.LanguagePackDirectory = shippedFolder
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
