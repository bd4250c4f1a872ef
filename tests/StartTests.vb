Imports pdaSync

''' <summary>
''' Checks what a start reads from the sample: the company folder as title, the business name,
''' users, categories and banks, and a missing settings file being made with a message. Removing
''' catnames.fil makes the program ask for the company; the run's Yes makes it take the current
''' folder.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsCompanyFolderBusinessAndUsers()
        Using run As New ProgramRun()
            Dim form = run.Start()
            Assert.Equal(run.Item("company") & "\", form.Text)
            Assert.Equal("Harbour Pumps Pty Ltd", form.biznamelabel.Text)
            Assert.Equal(50, form.userCombo.Items.Count)
            Assert.Equal("01 - Sam Field     ", form.userCombo.Items(0))
            Assert.Equal("02 - Alex Road     ", form.userCombo.Items(1))
            Assert.Equal("101 - Sales", form.catCombo.Items(0))
            Assert.Equal(" 1 - Cheque Account", form.bankCombo.Items(0))
            Assert.Contains("Starting new settings file Please check Setups", run.Texts)
            Assert.True(File.Exists(run.Item("company/InvSetup1.fil")))
            ' custendi is a pdaSync module value, which this start leaves at 4 for the sample.
            Assert.Equal(4, custendi)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutCompanyFolderAsksAndYesTakesCurrentFolder()
        Using run As New ProgramRun()
            File.Delete(run.Item("company/catnames.fil"))
            Dim form = run.Start()
            Assert.StartsWith("Files were not found or Network not found.", run.Texts(0).Trim())
            Assert.Equal(run.Folder & "\", form.Text)
            Assert.Equal(50, form.userCombo.Items.Count)
        End Using
    End Sub
End Class
