Imports pdaSync

''' <summary>
''' Runs sync between the company files and the card's PDA folder and checks both sides field by
''' field: customers, invoices, stock, sales and ledger lines coming in, marked invoices and support
''' files going out. The Sync helper starts a fresh window, picks a user and clicks Sync; the run
''' answers Yes or OK to each box, so every question takes that path. Other tests break one input,
''' such as missing settings, missing card data, an unreachable lines file, a paid invoice or a full
''' book, and check what is left.
''' </summary>
Public Class SyncTests

    ''' <summary>
    ''' user counts from 1 as in the list, so 1 picks "01 - Sam Field" at index 0.
    ''' </summary>
    Private Shared Function Sync(run As ProgramRun, user As Integer) As mainForm
        Dim form = run.Start()
        form.userCombo.SelectedIndex = user - 1
        form.syncBut.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub DoSyncBringsCardWorkBackAndSendsMarkedInvoicesOut()
        Using run As New ProgramRun()
            ' A1 has a job number; the card's customer file is two records longer than the list.
            run.Patch("company/Ainvtop.iv4", 512, 1, 371, "J1234")
            ' Two blank 416-character records pad the card's customer file; the length check below
            ' shows sync leaves exactly five.
            File.AppendAllText(run.Item("card/PDA/Actnam.ab1"), New String(" "c, 2 * 416))
            Sync(run, 1)
            Assert.Contains(run.Texts, Function(t) t.Contains("THE ABOVE CONTACT HAS CHANGED"))
            Assert.Contains(run.Texts, Function(t) t.StartsWith("Sorry Paid Invoices can not be up-loaded to the PDA."))
            Assert.Contains(run.Texts, Function(t) t.Contains("Import All Done!"))
            Assert.DoesNotContain(run.Texts, Function(t) t.Contains("could not"))

            ' Customers: the change is kept, and the new one lands after Brown Motors with its invoice.
            Dim smith = run.Record("company/ANamedata.bw1", 464, 2)
            ' Smith Plumbing is record 2; the card's changed street at 91 and the value at 246 are
            ' kept.
            Assert.Equal("12 New Street", ProgramRun.Field(smith, 91, 40))
            Assert.Equal("138", ProgramRun.Field(smith, 246, 14))
            ' Brown Motors stays record 4, so Green Gardens, new on the card, takes record 5 with
            ' its invoice A5 at 260, and the card's copy matches.
            Assert.Equal("Brown Motors", ProgramRun.Field(run.Record("company/ANamedata.bw1", 464, 4), 6, 40))
            Dim green = run.Record("company/ANamedata.bw1", 464, 5)
            Assert.Equal("Green Gardens", ProgramRun.Field(green, 6, 40))
            Assert.Equal("A5", ProgramRun.Field(green, 260, 6))
            Assert.Equal("Green Gardens", ProgramRun.Field(run.Record("card/PDA/Actnam.ab1", 416, 5), 6, 40))
            ' 5 × 416 = 2080 characters: the blank tail records are gone.
            Assert.Equal(5 * 416, New FileInfo(run.Item("card/PDA/Actnam.ab1")).Length)

            ' The handheld's paid invoice is A5, for customer 5, with its line.
            Dim a5 = run.Record("company/Ainvtop.iv4", 512, 5)
            ' A5's header has P at 7, customer 5 at 16 and Done at 500.
            Assert.Equal({"P", "5", "Done"}, {ProgramRun.Field(a5, 7, 1), ProgramRun.Field(a5, 16, 5), ProgramRun.Field(a5, 500, 5)})
            Assert.Equal("WIDGET", ProgramRun.Field(run.Record("company/Ainvbot.iv4", 2560, 5), 20, 15))
            ' A4 comes back to its number with the new lines; A6 holds both pages.
            Dim a4 = run.Record("company/Ainvbot.iv4", 2560, 4)
            ' Lines in Ainvbot.iv4 are 128 characters apart, so the second line's fields start at
            ' 142 = 14 + 128 and 148 = 20 + 128.
            Assert.Equal({"5", "BOLT", "1", "PIPE"}, {ProgramRun.Field(a4, 14, 6), ProgramRun.Field(a4, 20, 15), ProgramRun.Field(a4, 142, 6), ProgramRun.Field(a4, 148, 15)})
            Dim a6 = run.Record("company/Ainvtop.iv4", 512, 6)
            Assert.Equal({"21", "2"}, {ProgramRun.Field(a6, 9, 2), ProgramRun.Field(a6, 11, 5)})
            ' A6's second page of lines goes to Ainvbot2.iv4, whose records are 7680 characters.
            Assert.Equal("PIPE", ProgramRun.Field(run.Record("company/Ainvbot2.iv4", 7680, 2), 20, 15))

            ' Stock: widget 50 - 1; bolt 100 + 4 (A4's old line) - 5 - 20; pipe 20 - 1 - 1.
            Assert.Equal({"49", "79", "18"}, Enumerable.Range(1, 3).Select(Function(n) ProgramRun.Field(run.Record("company/STOCK.pbf", 416, n), 281, 8)))
            ' Single() needs exactly one STOCK*.Pbs file; each 624-character sale has its quantity
            ' at 37.
            Dim sales = File.ReadAllText(Directory.GetFiles(run.Item("company"), "STOCK*.Pbs").Single())
            Assert.Equal({"1", "21", "2"}, Enumerable.Range(0, 3).Select(Function(n) ProgramRun.Field(sales, n * 624 + 37, 12)))
            Dim ledger = File.ReadAllText(run.Item("company/" & Format(Now, "MM-yyyy") & ".LG6"))
            ' Ledger lines are 272 characters, so Length \ 272 counts whole lines; each gives the
            ' invoice at 77 and amount at 102, in the order A5, A4, A6.
            Assert.Equal({"A5 00000022.00", "A4 00000020.00", "A6 00000038.50"},
                         Enumerable.Range(0, ledger.Length \ 272).Select(Function(n) ProgramRun.Field(ledger, n * 272 + 77, 12) & " " & ProgramRun.Field(ledger, n * 272 + 102, 12)))

            ' A1 and A2 go to the freed card slots 1 and 2 and are marked Sent; A3 is paid and stays.
            Assert.Equal({"Sent", "Sent", "Sync"}, Enumerable.Range(1, 3).Select(Function(n) ProgramRun.Field(run.Record("company/Ainvtop.iv4", 512, n), 500, 5)))
            ' Card headers are 203 characters: 197 holds the flag, 198 the book and 199 the
            ' number; the empty third slot reads "00" and has a blank field at 6.
            Dim slots = Enumerable.Range(1, 3).Select(Function(n) run.Record("card/PDA/0INVTOP.IV1", 203, n)).ToArray()
            Assert.Equal({"A1", "A2", "00"}, slots.Select(Function(s) ProgramRun.Field(s, 198, 1) & ProgramRun.Field(s, 199, 4)))
            Assert.Equal({"0", "0", "0"}, slots.Select(Function(s) ProgramRun.Field(s, 197, 1)))
            Assert.Equal("J1234", ProgramRun.Field(slots(0), 115, 16))
            Assert.Equal("", ProgramRun.Field(slots(2), 6, 5))
            Assert.Equal("1", ProgramRun.Field(run.Record("card/PDA/0INVBOT.IV1", 2644, 2), 181, 4))
            Assert.Equal("BOLT", ProgramRun.Field(run.Record("card/PDA/0INVBOT2.IV1", 7140, 1), 14, 15))
            ' posnot.wav comes from the run folder, the rest from the company files.
            For Each sent In {"STOCK.pbf", "STOCK.pb2", "lhead1.fil", "posnot.wav"}
                Assert.True(File.Exists(run.Item("card/PDA/" & sent)), sent)
            Next

            ' A1 comes back from the card with its job number.
            run.Patch("card/PDA/0INVTOP.IV1", 203, 1, 197, "1")
            Sync(run, 1)
            Assert.Equal("J1234", ProgramRun.Field(run.Record("company/Ainvtop.iv4", 512, 1), 371, 16))
        End Using
    End Sub

    <Fact>
    Public Sub DoSyncStopsWithoutUserSettingsOrCard()
        Using run As New ProgramRun()
            Dim form = run.Start()
            form.syncBut.PerformClick()
            Assert.Equal("No User has been Selected", run.Texts.Last())

            ' 02 has no settings file; picked after 01 it must not take 01's settings.
            form.userCombo.SelectedIndex = 0
            form.userCombo.SelectedIndex = 1
            Assert.Equal("", form.StatLabel.Text)
            ' Each entry joins a path with its content, so equal arrays show the refused sync
            ' changed, added and removed nothing.
            Dim files = Function() Directory.GetFiles(run.Folder, "*", SearchOption.AllDirectories).Select(Function(f) f & File.ReadAllText(f)).ToArray()
            Dim before = files()
            form.syncBut.PerformClick()
            Assert.StartsWith("Settings must all be set up right", run.Texts.Last())
            Assert.True(form.setupPanel.Visible)
            Assert.Equal({"2", "", ""}, {form.UserNoLabel.Text, form.pathBox.Text, form.stockBox.Text})
            Assert.Equal(before, files())

            ' Without PDA-Data.dat sync stops before the invoice book or the card's lhead1.fil are
            ' touched.
            File.Delete(run.Item("card/PDA/PDA-Data.dat"))
            Dim book = File.ReadAllText(run.Item("company/Ainvtop.iv4"))
            Sync(run, 1)
            Assert.Equal("PDA Data was not found on the selected path!", run.Texts.Last())
            Assert.Equal(book, File.ReadAllText(run.Item("company/Ainvtop.iv4")))
            Assert.False(File.Exists(run.Item("card/PDA/lhead1.fil")))
        End Using
    End Sub

    <Fact>
    Public Sub DoSyncKeepsCardInvoicesThatCouldNotBeSaved()
        Using run As New ProgramRun()
            ' The invoice lines file stands on a share that cannot be reached.
            File.Delete(run.Item("company/Ainvbot.iv4"))
            ' A symbolic link to a missing path keeps the name present while every write through
            ' it fails.
            Process.Start("ln", "-s /nonexistent/share/Ainvbot.iv4 " & run.Item("company/Ainvbot.iv4")).WaitForExit()
            Sync(run, 1)
            ' Each of the three card invoices gets the message once and keeps flag 1, so the next
            ' sync can retry them.
            Assert.Equal(3, run.Texts.Where(Function(t) t.EndsWith(" could not be saved to Invoicing and was left on the PDA" & Chr(13) & "Please redo Sync when errors are fixed")).Count())
            Dim slots = Enumerable.Range(1, 3).Select(Function(n) run.Record("card/PDA/0INVTOP.IV1", 203, n)).ToArray()
            Assert.Equal({"Green Gardens", "Jones Dairy", "Smith Plumbing"}, slots.Select(Function(s) ProgramRun.Field(s, 11, 40)))
            Assert.Equal({"1", "1", "1"}, slots.Select(Function(s) ProgramRun.Field(s, 197, 1)))
        End Using
    End Sub

    <Fact>
    Public Sub DoSyncPostsNoPaymentOnInvoiceAlreadyPaid()
        Using run As New ProgramRun()
            ' A4 is paid in the company book at 7, and card slot 2 carries P at 5, so sync refuses
            ' the payment and the ledger holds only A5 and A6.
            run.Patch("company/Ainvtop.iv4", 512, 4, 7, "P")
            run.Patch("card/PDA/0INVTOP.IV1", 203, 2, 5, "P")
            Sync(run, 1)
            Assert.Contains("The Payment on invoice A4 was not made as Invoice was alread paid", run.Texts)
            Dim ledger = File.ReadAllText(run.Item("company/" & Format(Now, "MM-yyyy") & ".LG6"))
            Assert.Equal({"A5", "A6"}, Enumerable.Range(0, ledger.Length \ 272).Select(Function(n) ProgramRun.Field(ledger, n * 272 + 77, 12)))
        End Using
    End Sub

    <Fact>
    Public Sub DoSyncAsksForAnotherBookWhenTheBookIsFull()
        Using run As New ProgramRun()
            ' "100 " at 108 of AllSetup.fil and 96 extra 512-character records make book A full;
            ' the input box answered B sends the card invoices to Binvtop.iv4.
            run.Patch("company/AllSetup.fil", 1024, 1, 108, "100 ")
            File.AppendAllText(run.Item("company/Ainvtop.iv4"), New String(" "c, 96 * 512))
            run.InputAnswer = "B"
            Sync(run, 1)
            Assert.Contains(run.Texts, Function(t) t.Contains("And Invoice book A is Full!"))
            Assert.Contains(run.Texts, Function(t) t.StartsWith("Current Book is A"))
            Assert.Equal({"Green Gardens", "Smith Plumbing"}, Enumerable.Range(1, 2).Select(Function(n) ProgramRun.Field(run.Record("company/Binvtop.iv4", 512, n), 26, 40)))
        End Using
    End Sub
End Class
