Imports System.Reflection
Imports pdaSync

''' <summary>
''' Drives the main form's setup panel through a ProgramRun, clicking its buttons and reading back
''' the fixed-width company files the program writes. Each run.Start opens a new window on reset
''' module state, so a second Start in one test sees what the first left on disk but none of its
''' memory. Message and input boxes are answered by the run's timer, so a test reads run.Texts for
''' what the program said. Setting PickFile before a browse click makes the file dialog land on that
''' file.
''' </summary>
Public Class SetupTests

    <Fact>
    Public Sub PickingUserShowsCardFolderAndLeavingIncompleteUserOpensSetup()
        Using run As New ProgramRun()
            Dim form = run.Start()
            form.userCombo.SelectedIndex = 1
            ' OnLeave is protected, so reflection calls it to raise the combo's Leave event as if
            ' focus had moved on; user 02 is incomplete in the sample, so leaving it opens setup
            ' with the name filled in.
            GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.userCombo, {EventArgs.Empty})
            Assert.True(form.setupPanel.Visible)
            Assert.Equal("Alex Road", form.userBox.Text)

            ' A fresh start drops user 02's state before user 01, whose settings name the card
            ' folder, is tried.
            form = run.Start()
            form.userCombo.SelectedIndex = 0
            Assert.Equal("card/PDA/", form.StatLabel.Text)
            GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.userCombo, {EventArgs.Empty})
            Assert.False(form.setupPanel.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SetupSavesUserAndSettingsThatSyncThenUses()
        Using run As New ProgramRun()
            Dim form = run.Start()
            ' With no user picked, Edit only answers with a message and the panel stays shut.
            form.editUserBut.PerformClick()
            Assert.Equal("Select a place in the list to change First.", run.Texts.Last())
            Assert.False(form.setupPanel.Visible)

            form.userCombo.SelectedIndex = 1
            form.editUserBut.PerformClick()
            Assert.True(form.setupPanel.Visible)
            form.userBox.Text = "alex road"
            form.emailbox.Text = "Alex@HarbourPumps.test"
            ' A full path sends the dialog to card/PDA first and then opens the data file; the
            ' path box keeps only the folder, ending in '/'.
            run.PickFile = run.Item("card/PDA/PDA-Data.dat")
            form.PdaBrowseBut.PerformClick()
            Assert.Equal(run.Item("card/PDA") & "/", form.pathBox.Text)
            ' A bare name is picked in the folder the dialog already shows; the stock box keeps
            ' the name without its extension.
            run.PickFile = "STOCK.pbf"
            form.StockBrowseBut.PerformClick()
            Assert.Equal("STOCK", form.stockBox.Text)
            form.catCombo.SelectedIndex = 1
            form.bankCombo.SelectedIndex = 1
            form.bookDnBut.PerformClick()
            form.QtDnBut.PerformClick()
            form.saveBut.PerformClick()
            Assert.False(form.setupPanel.Visible)

            ' UserName6.fil holds one 70-character record per user, so record 2 is user 02; the
            ' name is saved in title case and the email in lower case.
            Dim user = run.Record("company/UserName6.fil", 70, 2)
            Assert.Equal({"Alex Road", "alex@harbourpumps.test"}, {ProgramRun.Field(user, 3, 14), ProgramRun.Field(user, 17, 50)})
            ' Record 2 of Sync2.fil, 704 characters a record: card path 1-150, category 151-153,
            ' bank 154-155, invoice book 156, quote book 157, stock name 158-165.
            Dim settings = run.Record("company/Sync2.fil", 704, 2)
            Assert.Equal({run.Item("card/PDA") & "/", "102", "2", "B", "B", "STOCK"},
                         {ProgramRun.Field(settings, 1, 150), ProgramRun.Field(settings, 151, 3), ProgramRun.Field(settings, 154, 2), ProgramRun.Field(settings, 156, 1), ProgramRun.Field(settings, 157, 1), ProgramRun.Field(settings, 158, 8)})

            ' Sync then uses these settings: invoices land in book B's Binvtop.iv4, this month's
            ' ledger line carries category 102, and STOCK.pb2 is written beside the card data.
            form.syncBut.PerformClick()
            Assert.Contains(run.Texts, Function(t) t.Contains("Import All Done!"))
            Assert.DoesNotContain(run.Texts, Function(t) t.Contains("could not"))
            Assert.Equal({"Green Gardens", "Smith Plumbing"}, Enumerable.Range(1, 2).Select(Function(n) ProgramRun.Field(run.Record("company/Binvtop.iv4", 512, n), 26, 40)))
            Dim ledger = File.ReadAllText(run.Item("company/" & Format(Now, "MM-yyyy") & ".LG6"))
            Assert.Equal("102", ProgramRun.Field(ledger, 6, 3))
            Assert.Equal("Sync", ProgramRun.Field(run.Record("company/Ainvtop.iv4", 512, 1), 500, 5))
            Assert.True(File.Exists(run.Item("card/PDA/STOCK.pb2")))
        End Using
    End Sub

    <Fact>
    Public Sub BookArrowsStepAndWrap()
        Using run As New ProgramRun()
            ' Writing "90" at 156-157 of user 01's settings makes the invoice book 9 and the quote
            ' book 0, so each arrow is tried at an end.
            run.Patch("company/Sync1.fil", 704, 1, 156, "90")
            Dim form = run.Start()
            form.userCombo.SelectedIndex = 0
            form.editUserBut.PerformClick()
            Assert.Equal({"9", "0"}, {form.InvBookBox.Text, form.QuoteBookBox.Text})
            ' Down takes 9 to A and Up takes 0 to Z; the next pair takes A up to Z and Z down to
            ' A, so the books wrap at both ends.
            form.bookDnBut.PerformClick()
            form.qtUpBut.PerformClick()
            Assert.Equal({"A", "Z"}, {form.InvBookBox.Text, form.QuoteBookBox.Text})
            form.BookUpbut.PerformClick()
            form.QtDnBut.PerformClick()
            Assert.Equal({"Z", "A"}, {form.InvBookBox.Text, form.QuoteBookBox.Text})
        End Using
    End Sub

    <Fact>
    Public Sub DefaultUserIsSelectedAtNextStart()
        Using run As New ProgramRun()
            Dim form = run.Start()
            form.userCombo.SelectedIndex = 1
            ' Default stores "02" at 134-135 of pinSetup1.fil, and the next Start reads it back as
            ' combo index 1.
            form.dfUserBut.PerformClick()
            Assert.Equal("02", ProgramRun.Field(run.Record("company/pinSetup1.fil", 250, 1), 134, 2))
            Assert.Equal(1, run.Start().userCombo.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub PicturesTickCopiesPicturesBesideCardFolder()
        Using run As New ProgramRun()
            Dim form = run.Start()
            form.userCombo.SelectedIndex = 0
            form.PictureCheck.Checked = True
            form.syncBut.PerformClick()
            Assert.True(File.Exists(run.Item("card/Pictures/pump.png")))
        End Using
    End Sub

    <Fact>
    Public Sub HelpButtonsAskForHelpPageAndMinimiseMinimises()
        Using run As New ProgramRun()
            Dim form = run.Start()
            form.helpBut.PerformClick()
            form.Button2.PerformClick()
            ' Skip(1) passes over the start's first message, leaving one failure text for each
            ' help button while the copied page stays in the folder.
            Dim page As String = run.Folder & "\help\Pdasync.htm"
            Assert.Equal({"HELP FILES COULD NOT LOAD " & page, "HELP FILES COULD NOT LOAD " & page}, run.Texts.Skip(1))
            Assert.True(File.Exists(run.Item("help/Pdasync.htm")))
            form.Tminbut.PerformClick()
            Assert.Equal(FormWindowState.Minimized, form.WindowState)
        End Using
    End Sub
End Class
