' Synchronises a PDA data folder with the office invoicing, customer, ledger and stock files. On
' load it reads the utility and setup files, picks the company data folder, fills the category,
' user and bank lists, and fills in blank setup fields with defaults. Each user, at list position
' H+1, has a "Sync" file holding a sync folder, stock file name, category, bank and two book
' prefixes, edited in the setup panel. syncBut_Click is the main path: it pulls tagged PDA
' invoices in through savetoInvoicing and loadPdaToInvoicingREC, pushes tagged office invoices out
' through loadBWInvToPDA, then exports parts and optionally pictures. Shared variables such as H,
' Pre, InvNumber, tot, custrecnum and the record buffers carry values between these methods, so
' their call order matters.
Imports System.IO

Public Class mainForm

    ''' <summary>
    ''' Order matters here: the per-computer file names need computer from Util.fil, and every later
    ''' load runs after the company branch has called LoadNetPath.
    ''' </summary>
    Private Sub mainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ScreenSize As System.Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
        With ScreenSize.Size
            ' A work area narrower than 1000 pixels only gets a warning; loading carries on at the
            ' fixed size set below.
            If .Width < 1000 Then

                MsgBox("Screen Size is set too Small For Velravan Cynefen!  Minimum size is 1024 x 768 Pixels", MsgBoxStyle.SystemModal + MsgBoxStyle.Information)

            End If
        End With
        Me.Height = 510
        Me.Width = 553
        ' Gives 20 slots (0 to 19) and 60 slots (0 to 59), the same counts as the first-page and
        ' second-page line loops used when invoices are copied.
        ReDim IvBot10.line0(19)
        ReDim IvBot20.line0(59)
        loadNoPath("Util.fil", 0, 1, 2, utln)
        computer = Trim(Utilfile0.ComputerNum0)
        ' Val of a blank, zero or non-numeric field is below 1, so the number falls back to "1"
        ' and names such as "pinSetup1.fil" always carry a number.
        If Val(computer) < 1 Then computer = "1"

        ' tagCompany is set to 1 at the end of this block, so a later load in the same run skips
        ' the company choice. A stored number of 0 becomes 1. Only 1 to 5 pick a path and name
        ' pair, so a value such as 6 leaves NetPath and bizName unchanged.
        If tagCompany = 0 Then
            If Val(Utilfile0.CompanyNum0) = 0 Then
                Utilfile0.CompanyNum0 = "1"
            End If
            If Val(Utilfile0.CompanyNum0) = 1 Then
                LoadNetPath(Trim(Utilfile0.Bpath10))
                bizName = Trim(Utilfile0.Bname10)
            End If
            If Val(Utilfile0.CompanyNum0) = 2 Then
                LoadNetPath(Trim(Utilfile0.Bpath20))
                bizName = Trim(Utilfile0.Bname20)
            End If
            If Val(Utilfile0.CompanyNum0) = 3 Then
                LoadNetPath(Trim(Utilfile0.Bpath30))
                bizName = Trim(Utilfile0.Bname30)
            End If
            If Val(Utilfile0.CompanyNum0) = 4 Then
                LoadNetPath(Trim(Utilfile0.Bpath40))
                bizName = Trim(Utilfile0.Bname40)
            End If
            If Val(Utilfile0.CompanyNum0) = 5 Then
                LoadNetPath(Trim(Utilfile0.Bpath50))
                bizName = Trim(Utilfile0.Bname50)
            End If
            tagCompany = 1
        End If
        Me.Text = NetPath
        loadone("AllSetup.fil", 0, 1, 6, SUln)
        ' A serial field that is blank, or that starts with Chr(0) as an unwritten fixed-length
        ' field does, is set to "Trial" and written back.
        If Trim(Utilfile0.serialNum0) = "" Or Mid(Utilfile0.serialNum0, 1, 1) = Chr(0) Then
            Utilfile0.serialNum0 = "Trial"
            saveone("AllSetup.fil", 0, 1, 6, SUln)
        End If
        LOADHEAD()

        LOADFile("catnames.fil", 150, 2, catln)
        ' Category numbers 101 to 150 fill the list in order, so list index plus 101 gives the
        ' category number. For 101, Str gives " 101", "00 101" is built, and Right 3 keeps "101".
        For i = 101 To 150
            catCombo.Items.Add(Strings.Right("00" & Str(i), 3) & " - " & Trim(cat0(i).catnam0))

        Next i

        LOADFile("UserName6.fil", 0, 4, Userln)
        ' User numbers 1 to 50 go in order, so everywhere else list index H maps to user record
        ' H+1.
        For i = 1 To 50
            userCombo.Items.Add(User0(i).userNum0 & " - " & User0(i).username0)

        Next i

        LOADFile("bank.fil", 20, 8, bkln)
        For i = 1 To 20
            ' The label is two characters wide. For 12, "0 12" keeps "12". For 5, Str gives " 5",
            ' so "0 5" keeps " 5". List index plus 1 is the bank number.
            bankCombo.Items.Add(Strings.Right("0" & Str(i), 2) & " - " & Trim(bank0(i).bankname0))

        Next i


        loadsetups()
        ' The default user for this computer, stored as two digits by dfUserBut, becomes list
        ' index number minus 1. For "07" that is index 6. A zero or blank value leaves nothing
        ' selected.
        If Val(pinSetup0.user0) > 0 Then
            userCombo.SelectedIndex = Val(pinSetup0.user0) - 1
        End If

        loaddate()
        Loadcust("ANamedata.bw1", custendi, custln)
        ' Customer data is loaded and the working customer record is reset to 1 before any sync.
        custrecnum = 1
    End Sub

    ''' <summary>
    ''' Loads the per-computer PIN and invoice setups and the shared AllSetup record, fills blank
    ''' fields with defaults, and writes both back so the defaults persist. Under On Error Resume
    ''' Next a step that fails is skipped and the next one runs.
    ''' </summary>
    Sub loadsetups()
        On Error Resume Next
        loadone("pinSetup" & computer & ".fil", 0, 1, 26, pinsetupln)
        Dim SetupFile As New FileInfo(NetPath & "InvSetup" & computer & ".fil")
        ' When this computer has no InvSetup file yet, the shared InvSetup.fil is copied under the
        ' computer's number. It is then loaded again below, so both paths continue from the same
        ' file.
        If SetupFile.Exists = False Then
            MsgBox("Starting new settings file Please check Setups", MsgBoxStyle.SystemModal)
            loadone("InvSetup.fil", 0, 1, 7, compsetupln)

            saveone("InvSetup" & computer & ".fil", 0, 1, 7, compsetupln)
            SetupFile = Nothing
        End If
        loadone("InvSetup" & computer & ".fil", 0, 1, 7, compsetupln)
        ' Asc of 0 catches a zero-filled field that Trim does not blank. The list prefix first
        ' falls back to the invoice prefix, then both fall back to "A".
        If Trim(CompSetup0.ivprelist0) = "" Or Asc(CompSetup0.ivprelist0) = 0 Then
            CompSetup0.ivprelist0 = CompSetup0.ivprefix0
        End If
        If Trim(CompSetup0.ivprelist0) = "" Or Asc(CompSetup0.ivprelist0) = 0 Then
            CompSetup0.ivprelist0 = "A"
            CompSetup0.ivprefix0 = "A"
        End If
        ' The accepted range is character codes 48 ("0") to 90 ("Z") after UCase, which also lets
        ' through the few punctuation codes between "9" and "A". The code is shown in the message
        ' to help the user redo setups.
        If Asc(UCase(CompSetup0.ivprefix0)) < Asc("0") Or Asc(UCase(CompSetup0.ivprefix0)) > Asc("Z") Then
            MsgBox("Setup Data Not found Please Redo Setups " & Asc(UCase(CompSetup0.ivprefix0)), MsgBoxStyle.SystemModal + MsgBoxStyle.Critical + MsgBoxStyle.Question)
        End If
        saveone("InvSetup" & computer & ".fil", 0, 1, 7, compsetupln)
        loadone("AllSetup.fil", 0, 1, 6, SUln)
        ' Any value below 100, including blank, becomes 1000 invoices per book.
        If Val(AllSetup0.InvPerBook0) < 100 Then AllSetup0.InvPerBook0 = "1000"
        ' Each blank or zero-filled label name gets a default caption, so later screens never show
        ' an empty label.
        If Trim(AllSetup0.InvjobName0) = "" Or Asc(AllSetup0.InvjobName0) = 0 Then
            AllSetup0.InvjobName0 = "Job No."
        End If
        If Trim(AllSetup0.InvOrderName0) = "" Or Asc(AllSetup0.InvOrderName0) = 0 Then
            AllSetup0.InvOrderName0 = "Order No."
        End If
        If Trim(AllSetup0.InvCodeName0) = "" Or Asc(AllSetup0.InvCodeName0) = 0 Then
            AllSetup0.InvCodeName0 = "Code No."
        End If
        If Trim(AllSetup0.InvSpareName0) = "" Or Asc(AllSetup0.InvSpareName0) = 0 Then
            AllSetup0.InvSpareName0 = "Spare Field"
        End If
        saveone("AllSetup.fil", 0, 1, 6, SUln)
    End Sub
    ''' <summary>
    ''' Stores the selected user's number in two-digit form as this computer's default user. For
    ''' example, user number "7" is saved as "07", which mainForm_Load turns back into list index 6.
    ''' </summary>
    Private Sub dfUserBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dfUserBut.Click
        H = userCombo.SelectedIndex
        loadone("pinSetup" & computer & ".fil", 0, 1, 26, pinsetupln)
        pinSetup0.user0 = Format(Val(User0(H + 1).userNum0), "00")
        saveone("pinSetup" & computer & ".fil", 0, 1, 26, pinsetupln)
    End Sub

    ''' <summary>
    ''' Relies on H from editUserBut, because the setup panel only opens from there. The name is
    ''' padded to 14 and the email to 50, the fixed field widths of the user record. List indexes
    ''' map back through +101 for the category and +1 for the bank.
    ''' </summary>
    Private Sub saveBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles saveBut.Click

        User0(H + 1).username0 = BCaseF(userBox.Text).PadRight(14)
        User0(H + 1).userEmail0 = LCase(emailbox.Text).PadRight(50)
        userCombo.Items(H) = User0(H + 1).userNum0 & " - " & User0(H + 1).username0
        saveone("UserName6.fil", 0, H + 1, 4, Userln)

        Syncfile0.catnum0 = (catCombo.SelectedIndex + 101).ToString
        Syncfile0.Banknum0 = (bankCombo.SelectedIndex + 1).ToString
        ' The trailing space is appended after trimming, and every reader trims these fields again
        ' before use.
        Syncfile0.StockFile0 = Trim(stockBox.Text) & " "
        Syncfile0.invPre0 = UCase(InvBookBox.Text)
        Syncfile0.QuotePre0 = UCase(QuoteBookBox.Text)
        Syncfile0.Syncpath0 = Trim(pathBox.Text) & " "
        ' Each user has their own Sync file, named from H+1, as well as a record number H+1 inside
        ' it.
        saveone("Sync" & (H + 1).ToString & ".fil", 0, H + 1, 3, Syncln)
        StatLabel.Text = Trim(Syncfile0.Syncpath0)
        ' Closing the panel re-enables the main panel that editUserBut disabled.
        mainPanel.Enabled = True
        setupPanel.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the setup panel for the selected user. Out-of-range numbers are repaired before they
    ''' are turned into list indexes, so the index is never negative. For example, catnum "115"
    ''' gives index 14 and Banknum "3" gives index 2.
    ''' </summary>
    Private Sub editUserBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles editUserBut.Click
        H = userCombo.SelectedIndex
        If H = -1 Then
            Beep()
            MsgBox("Select a place in the list to change First.")
            Exit Sub
        End If
        UserNoLabel.Text = (H + 1).ToString
        userBox.Text = Trim(User0(H + 1).username0)
        emailbox.Text = Trim(User0(H + 1).userEmail0)
        setupPanel.Dock = DockStyle.Fill
        loadone("Sync" & (H + 1).ToString & ".fil", 0, H + 1, 3, Syncln)
        stockBox.Text = Trim(Syncfile0.StockFile0)
        pathBox.Text = Trim(Syncfile0.Syncpath0)
        If Val(Syncfile0.catnum0) < 101 Then Syncfile0.catnum0 = "101"
        If Val(Syncfile0.Banknum0) < 1 Then Syncfile0.Banknum0 = "1"
        catCombo.SelectedIndex = Val(Syncfile0.catnum0) - 101
        bankCombo.SelectedIndex = Val(Syncfile0.Banknum0) - 1
        ' Blank prefixes show as "A", matching the default used by the step buttons.
        If Trim(Syncfile0.invPre0) = "" Then Syncfile0.invPre0 = "A"
        If Trim(Syncfile0.QuotePre0) = "" Then Syncfile0.QuotePre0 = "A"
        InvBookBox.Text = Trim(Syncfile0.invPre0)
        QuoteBookBox.Text = Trim(Syncfile0.QuotePre0)
        ' The main panel stays disabled until saveBut_Click, so no sync can run with a half-edited
        ' record.
        mainPanel.Enabled = False
        setupPanel.Visible = True
    End Sub

    ''' <summary>
    ''' Steps the invoice prefix forward through 0 to 9, then A to Z, then wraps. Only the first
    ''' character is examined, in upper case. For example, "3" goes to "4", "9" to "A", "y" to "Z",
    ''' "Z" to "A", and any other character to "A". The change stays in memory until saveBut_Click
    ''' writes it.
    ''' </summary>
    Private Sub bookDnBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bookDnBut.Click
        If Asc(UCase(Syncfile0.invPre0)) > Asc("/") And Asc(UCase(Syncfile0.invPre0)) < Asc("9") Then
            Syncfile0.invPre0 = Chr(Asc(UCase(Syncfile0.invPre0)) + 1)
        ElseIf Asc(UCase(Syncfile0.invPre0)) = Asc("9") Then
            Syncfile0.invPre0 = "A"
        ElseIf Asc(UCase(Syncfile0.invPre0)) > Asc("@") And Asc(UCase(Syncfile0.invPre0)) < Asc("Z") Then
            Syncfile0.invPre0 = Chr(Asc(UCase(Syncfile0.invPre0)) + 1)
        ElseIf Asc(UCase(Syncfile0.invPre0)) = Asc("Z") Then
            Syncfile0.invPre0 = "A"
        Else
            Syncfile0.invPre0 = "A"
        End If
        InvBookBox.Text = Trim(Syncfile0.invPre0)
    End Sub

    ''' <summary>
    ''' Steps the invoice prefix backward. "1" to "9" drop by one and "0" wraps to "Z". "B" to "Z"
    ''' drop by one and "A" wraps to "Z", so stepping back from a letter never reaches a digit. Any
    ''' other first character becomes "A".
    ''' </summary>
    Private Sub BookUpbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BookUpbut.Click
        If Asc(UCase(Syncfile0.invPre0)) > Asc("0") And Asc(UCase(Syncfile0.invPre0)) < Asc(":") Then
            Syncfile0.invPre0 = Chr(Asc(UCase(Syncfile0.invPre0)) - 1)
        ElseIf Asc(UCase(Syncfile0.invPre0)) = Asc("0") Then
            Syncfile0.invPre0 = "Z"
        ElseIf Asc(UCase(Syncfile0.invPre0)) > Asc("A") And Asc(UCase(Syncfile0.invPre0)) < Asc("[") Then
            Syncfile0.invPre0 = Chr(Asc(UCase(Syncfile0.invPre0)) - 1)
        ElseIf Asc(UCase(Syncfile0.invPre0)) = Asc("A") Then
            Syncfile0.invPre0 = "Z"
        Else
            Syncfile0.invPre0 = "A"
        End If
        InvBookBox.Text = Trim(Syncfile0.invPre0)
    End Sub

    ''' <summary>
    ''' Steps the quote prefix backward, the same way as BookUpbut_Click does for the invoice
    ''' prefix.
    ''' </summary>
    Private Sub qtUpBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtUpBut.Click
        If Asc(UCase(Syncfile0.QuotePre0)) > Asc("0") And Asc(UCase(Syncfile0.QuotePre0)) < Asc(":") Then
            Syncfile0.QuotePre0 = Chr(Asc(UCase(Syncfile0.QuotePre0)) - 1)
        ElseIf Asc(UCase(Syncfile0.QuotePre0)) = Asc("0") Then
            Syncfile0.QuotePre0 = "Z"
        ElseIf Asc(UCase(Syncfile0.QuotePre0)) > Asc("A") And Asc(UCase(Syncfile0.QuotePre0)) < Asc("[") Then
            Syncfile0.QuotePre0 = Chr(Asc(UCase(Syncfile0.QuotePre0)) - 1)
        ElseIf Asc(UCase(Syncfile0.QuotePre0)) = Asc("A") Then
            Syncfile0.QuotePre0 = "Z"
        Else
            Syncfile0.QuotePre0 = "A"
        End If
        QuoteBookBox.Text = Trim(Syncfile0.QuotePre0)
    End Sub

    ''' <summary>
    ''' Steps the quote prefix forward, the same way as bookDnBut_Click does for the invoice prefix.
    ''' </summary>
    Private Sub QtDnBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QtDnBut.Click
        If Asc(UCase(Syncfile0.QuotePre0)) > Asc("/") And Asc(UCase(Syncfile0.QuotePre0)) < Asc("9") Then
            Syncfile0.QuotePre0 = Chr(Asc(UCase(Syncfile0.QuotePre0)) + 1)
        ElseIf Asc(UCase(Syncfile0.QuotePre0)) = Asc("9") Then
            Syncfile0.QuotePre0 = "A"
        ElseIf Asc(UCase(Syncfile0.QuotePre0)) > Asc("@") And Asc(UCase(Syncfile0.QuotePre0)) < Asc("Z") Then
            Syncfile0.QuotePre0 = Chr(Asc(UCase(Syncfile0.QuotePre0)) + 1)
        ElseIf Asc(UCase(Syncfile0.QuotePre0)) = Asc("Z") Then
            Syncfile0.QuotePre0 = "A"
        Else
            Syncfile0.QuotePre0 = "A"
        End If
        QuoteBookBox.Text = Trim(Syncfile0.QuotePre0)
    End Sub

    ''' <summary>
    ''' The current directory is saved first and restored on both exits, because the dialog may
    ''' change it and the sync copies "posnot.wav" by a relative name.
    ''' </summary>
    Private Sub PdaBrowseBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PdaBrowseBut.Click
        Dim curentdir As String
        curentdir = CurDir() & "\"
        OpenFileDialog1.InitialDirectory = "C:\"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "DAT Files (*.dat)|*.dat|All files (*.*)|*.*"
        OpenFileDialog1.ShowDialog()

        Dim path1 As String = OpenFileDialog1.FileName
        If Trim(path1) <> "" Then
            ' Only the folder is kept, with its trailing separator, because the sync path is
            ' joined straight onto file names such as "PDA-Data.dat".
            path1 = path1.Substring(0, path1.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            pathBox.Text = Trim(path1)
            ChDir(curentdir)
            Return
        End If
        ChDir(curentdir)
    End Sub

    ''' <summary>
    ''' Keeps only the bare file name with no folder or extension, because the sync adds ".pbf" and
    ''' ".pb2" to it. For example, "D:\Data\Stock01.pbf" becomes "Stock01".
    ''' </summary>
    Private Sub StockBrowseBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StockBrowseBut.Click
        Dim curentdir As String
        curentdir = CurDir() & "\"
        OpenFileDialog1.InitialDirectory = NetPath
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Stock Files (*.pbf)|*.pbf|All files (*.*)|*.*"
        OpenFileDialog1.ShowDialog()

        Dim path1 As String = OpenFileDialog1.FileName
        If Trim(path1) <> "" Then
            ' With no separator, LastIndexOfAny returns -1, so Substring(0) keeps the whole name.
            path1 = path1.Substring(path1.LastIndexOfAny({"\"c, "/"c}) + 1)
            If path1.LastIndexOf(".") > -1 Then path1 = path1.Substring(0, path1.LastIndexOf("."))
            stockBox.Text = Trim(path1)
            ChDir(curentdir)
            Return
        End If
        ChDir(curentdir)
    End Sub

    ''' <summary>
    ''' When focus leaves the user list, checks the chosen user's Sync record. If any value had to
    ''' be defaulted, or the path or stock name is blank, it opens the setup panel through
    ''' editUserBut_Click. The repairs made here are only used to decide whether to open it, since
    ''' editUserBut_Click reloads the file.
    ''' </summary>
    Private Sub userCombo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles userCombo.Leave
        H = userCombo.SelectedIndex
        If H = -1 Then
            Exit Sub
        End If
        Dim changed As Integer

        loadone("Sync" & (H + 1).ToString & ".fil", 0, H + 1, 3, Syncln)
        If Val(Syncfile0.catnum0) < 101 Then
            Syncfile0.catnum0 = "101"
            changed = 1
        End If
        If Val(Syncfile0.Banknum0) < 1 Then
            Syncfile0.Banknum0 = "1"
            changed = 1
        End If
        If Trim(Syncfile0.invPre0) = "" Then
            Syncfile0.invPre0 = "A"
            changed = 1
        End If
        If Trim(Syncfile0.QuotePre0) = "" Then
            Syncfile0.QuotePre0 = "A"
            changed = 1
        End If
        If Trim(Syncfile0.Syncpath0) = "" Then
            changed = 1
        End If
        If Trim(Syncfile0.StockFile0) = "" Then
            changed = 1
        End If
        StatLabel.Text = Trim(Syncfile0.Syncpath0)
        If changed = 1 Then
            editUserBut_Click(Nothing, Nothing)
            changed = 0
        End If
    End Sub

    ''' <summary>
    ''' Runs the full sync for the selected user. It checks the settings, sends header and customer
    ''' data, pulls tagged PDA invoices in, pushes tagged office invoices out, and then sends parts
    ''' and optional pictures. The progress bar moves through fixed checkpoints from 2 to 100.
    ''' </summary>
    Private Sub syncBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles syncBut.Click
        Dim pdafil As FileInfo
        H = userCombo.SelectedIndex

        If H = -1 Then
            MsgBox("No User has been Selected", MsgBoxStyle.Exclamation, "Select a User")
            Exit Sub
        End If

        ' usernum is read later when the staff and service-man fields are filled for each invoice
        ' brought in.
        usernum = H + 1
        Dim changed As Integer
        ' The checks are the same as in userCombo_Leave, but here any gap stops the sync after
        ' opening the setup panel.
        loadone("Sync" & usernum.ToString & ".fil", 0, H + 1, 3, Syncln)
        If Val(Syncfile0.catnum0) < 101 Then
            Syncfile0.catnum0 = "101"
            changed = 1
        End If
        If Val(Syncfile0.Banknum0) < 1 Then
            Syncfile0.Banknum0 = "1"
            changed = 1
        End If
        If Trim(Syncfile0.invPre0) = "" Then
            Syncfile0.invPre0 = "A"
            changed = 1
        End If
        If Trim(Syncfile0.QuotePre0) = "" Then
            Syncfile0.QuotePre0 = "A"
            changed = 1
        End If
        If Trim(Syncfile0.Syncpath0) = "" Then
            changed = 1
        End If
        If Trim(Syncfile0.StockFile0) = "" Then
            changed = 1
        End If
        StatLabel.Text = Trim(Syncfile0.Syncpath0)
        If changed = 1 Then
            MsgBox("Settings must all be set up right to do the Sync and a reccord has not been set", MsgBoxStyle.Critical, "Setups")
            editUserBut_Click(Nothing, Nothing)
            changed = 0
            Exit Sub
        End If

        ' The modal prompt gives the user time to sync or plug in the card before the sync folder
        ' is checked.
        MsgBox("If using 'Windows Sync' Please re-sync PDA now before you press 'OK' " & Chr(13) & "If use 'Memory Card' Please plug your card into the computer now", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, "Warning")

        ' From here a failed step is skipped, except that a returned invoice that could not be
        ' saved stays on the PDA. The PDA-Data.dat check below is the only early stop.
        On Error Resume Next
        pdafil = New FileInfo(Trim(Syncfile0.Syncpath0) & "PDA-Data.dat")
        If pdafil.Exists = False Then
            MsgBox("PDA Data was not found on the selected path!", MsgBoxStyle.SystemModal, "Please Redo")
            Exit Sub
        End If
        pdafil = Nothing

        ProgressBar.Refresh()
        Application.DoEvents()
        ' The old header file on the PDA is deleted and replaced by the office copy. If there is
        ' nothing to delete, the error is skipped under Resume Next.
        Kill(Trim(Syncfile0.Syncpath0) & "lhead1.fil")
        ProgressBar.Style = ProgressBarStyle.Continuous
        ProgressBar.Value = 2
        ProgressBar.Refresh()
        Application.DoEvents()
        FileCopy(NetPath & "lhead1.fil", Trim(Syncfile0.Syncpath0) & "lhead1.fil")
        ' "posnot.wav" is read relative to the current directory, which the browse handlers
        ' restore.
        FileCopy("posnot.wav", Trim(Syncfile0.Syncpath0) & "posnot.wav")

        ProgressBar.Value = 4
        ProgressBar.Refresh()
        Application.DoEvents()
        ' The customer file is loaded from the sync folder and saved back to the same path before
        ' invoices are handled.
        pdaLoadcust(Trim(Syncfile0.Syncpath0) & "Actnam.ab1", 0, pdacustln)
        ProgressBar.Value = 10
        ProgressBar.Refresh()
        Application.DoEvents()
        pdasavecust(Trim(Syncfile0.Syncpath0) & "Actnam.ab1", 0, pdacustln)
        ProgressBar.Value = 25
        ProgressBar.Refresh()
        Application.DoEvents()

        ' The PDA record numbers walked below are read from taglist(1) to taglist(tagListTop)
        ' after this call.
        findInvToSync(Trim(Syncfile0.Syncpath0) & "0INVTOP.IV1", 0, 1, pdatopln)

        ProgressBar.Value = 30
        ProgressBar.Refresh()
        Application.DoEvents()
        Dim I As Integer
        ' A record that saves cleanly has its 0INVBOT2 slot (only when page20 is above 0), its
        ' 0INVTOP slot and its 0INVBOT slot cleared and written back, so it is not pulled in
        ' again. Progress rises by 2 per record up to 50. For example, with 12 records it reaches
        ' 50 after the tenth and stays there.
        For I = 1 To tagListTop
            saveFailed = 0
            Err.Clear()
            savetoInvoicing(taglist(I))
            ' A record not wholly saved keeps its PDA slots, still marked, for the next sync.
            If saveFailed = 1 Or Err.Number <> 0 Then
                MsgBox("PDA Invoice for " & Trim(pdaTOPREC0.name0) & " could not be saved to Invoicing and was left on the PDA" & Chr(13) & "Please redo Sync when errors are fixed", MsgBoxStyle.Critical, "Sync")
                Continue For
            End If
            pdaInvBot2Clear()
            If Val(pdaINVBOT0.page20) > 0 Then saveNoPath(Trim(Syncfile0.Syncpath0) & "0INVBOT2.IV1", 0, Val(pdaINVBOT0.page20), 5, pdabot2ln)
            pdaTopClear()
            saveNoPath(Trim(Syncfile0.Syncpath0) & "0INVTOP.IV1", 0, taglist(I), 3, pdatopln)
            pdaBotClear()
            saveNoPath(Trim(Syncfile0.Syncpath0) & "0INVBOT.IV1", 0, taglist(I), 4, pdabotln)

            If ProgressBar.Value < 50 Then
                ProgressBar.Value = ProgressBar.Value + 2
                ProgressBar.Refresh()
                Application.DoEvents()
            End If
        Next
        ProgressBar.Value = 50
        ProgressBar.Refresh()
        Application.DoEvents()
        ' The second pass sends office invoices back. Only the invoice-book prefix is used here,
        ' and loadBWInvToPDA copies Pre into exportPre0, so a record that later returns is matched
        ' to the same office invoice.
        Pre = Trim(Syncfile0.invPre0)
        findInvToSync(NetPath & Pre & "invtop.iv4", 0, 2, IvTopLn)

        For I = 1 To tagListTop
            loadInvoice(Pre, taglist(I))
            ' Each tagged office invoice is marked "Sent" and saved before a copy is written to
            ' the PDA.
            IvTopRec0.pda0 = "Sent"
            saveone(Pre & "invtop.iv4", 0, taglist(I), 20, IvTopLn)
            ' CNT, passed on next, is the PDA slot the copy is written to.
            GetSaveLoc(Trim(Syncfile0.Syncpath0) & "0INVTOP.IV1", CNT, 1, pdatopln)

            ' The PDA buffers are cleared before each copy so that fields from the previous
            ' invoice do not carry over.
            pdaTopClear()
            pdaBotClear()
            pdaInvBot2Clear()
            loadBWInvToPDA(CNT, taglist(I))
            If ProgressBar.Value < 70 Then
                ProgressBar.Value = ProgressBar.Value + 2
                ProgressBar.Refresh()
                Application.DoEvents()
            End If
        Next
        ProgressBar.Value = 70
        ProgressBar.Refresh()
        Application.DoEvents()

        ' The stock file is named by the bare name from the setup panel plus ".pbf". pdasaveparts
        ' is then given both the ".pbf" and ".pb2" names for the sync folder.
        LOADpartFile(Trim(Syncfile0.StockFile0) & ".pbf", partarayENDI, partln)

        ProgressBar.Value = 80
        ProgressBar.Refresh()
        Application.DoEvents()
        pdasaveparts(Trim(Syncfile0.Syncpath0), Trim(Syncfile0.StockFile0) & ".pbf", Trim(Syncfile0.StockFile0) & ".pb2", partarayENDI, part1ln, part2ln)

        ProgressBar.Value = 90
        ProgressBar.Refresh()
        Application.DoEvents()
        If PictureCheck.Checked = True Then
            On Error Resume Next
            ' Syncpath0 ends in a path separator, so the first cut drops it and the second keeps the
            ' parent folder. "E:\Data\Sync\" gives "E:\Data\", and pictures land in
            ' "E:\Data\Pictures", overwriting existing files.
            Dim sourcepath As String = Syncfile0.Syncpath0.Substring(0, Syncfile0.Syncpath0.LastIndexOf(Path.DirectorySeparatorChar))
            sourcepath = sourcepath.Substring(0, sourcepath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            My.Computer.FileSystem.CopyDirectory(NetPath & "Pictures", sourcepath & "Pictures", True)
        End If
        ProgressBar.Value = 100
        ProgressBar.Refresh()
        MsgBox("  Import All Done! If using Windows Sync please Re-sync now ")
    End Sub
    ''' <summary>
    ''' Brings one PDA invoice into invoicing. A record with no export number or prefix is new: it
    ''' gets the first free number in the quote book (status "Q" or "E") or the invoice book. A
    ''' record with both goes back to its office invoice, whose point balance is taken off the
    ''' customer. Its lines are passed to AdjustStockAndSales with a final 1, while the rebuilt
    ''' lines later use 0. Payment, points and last-invoice details follow, and
    ''' loadPdaToInvoicingREC writes the record.
    ''' </summary>
    Sub savetoInvoicing(ByVal pdaRecnum As Integer)
        pdaloadInvoice(pdaRecnum)
        If Val(pdaTOPREC0.exportNum0) = 0 Or Trim(pdaTOPREC0.exportPre0) = "" Then
            If pdaTOPREC0.stat0 = "Q" Or pdaTOPREC0.stat0 = "E" Then Pre = Syncfile0.QuotePre0.ToUpper Else Pre = Syncfile0.invPre0.ToUpper

            Do While True

                ' InvNumber of 0 means the book is full. The loop then asks for another prefix
                ' until a free number is found.
                FindEmptyInvoice(Pre & "invtop.iv4", 0, InvNumber, IvTopLn)
                If InvNumber = 0 Then
                    MsgBox("Invoice max size is set to " & AllSetup0.InvPerBook0 & vbCr & "And Invoice book " & Pre & " is Full!" & vbCr & "Please change Book Prefix first.", MsgBoxStyle.Critical)

                    Pre = Trim(InputBox("Current Book is " & Pre & vbCr & " Enter Book Prefix to save to!", Pre)).ToUpper
                    ' An empty answer ends the whole program at once, and the remaining tagged
                    ' records stay on the PDA.
                    If Pre = "" Then
                        MsgBox("The PDA Sync Program will now close Please redo Sync when errors are fixed", MsgBoxStyle.Critical, "Close Program")
                        End
                    End If
                    ' The new prefix is kept only in Syncfile0 in memory. This handler does not
                    ' write it to the user's Sync file.
                    If pdaTOPREC0.stat0 = "Q" Or pdaTOPREC0.stat0 = "E" Then Syncfile0.QuotePre0 = Pre Else Syncfile0.invPre0 = Pre
                Else
                    Exit Do
                End If


            Loop

            ' A new invoice starts from a cleaned top record, so fields the PDA does not send
            ' begin empty.
            cleanInvTop(IvTopRec0)

        Else

            Pre = pdaTOPREC0.exportPre0.ToUpper
            InvNumber = Val(pdaTOPREC0.exportNum0)

            loadInvoice(Pre, InvNumber)
            custrecnum = Val(IvTopRec0.Actnum0)
            ' Account numbers 0 and 1 skip the points step, as does any office invoice not in
            ' status "P".
            If custrecnum > 1 And IvTopRec0.Stat0 = "P" Then
                loadone("ANamedata.bw1", 0, custrecnum, 10, custln)
                If custrec0.pointYN0 = "1" Then
                    If custrec0.locktag0 = "1" Then
                        ' After the in-use warning the customer is read again, so the subtraction
                        ' uses the latest stored balance.
                        MsgBox("THIS CUSTOMER IS TAGGED AS IN USE BY ANOTHER USER PLEASE CHECK" & vbCr & "THAT NO OTHER USER HAS THIS RECORD OPEN " & vbCr & "Press OK if safe.", MsgBoxStyle.Information)
                        loadone("ANamedata.bw1", 0, custrecnum, 10, custln)
                    End If
                    tot1 = Val(IvTopRec0.pointBAL0)
                    ' The old invoice's points are removed before the PDA's new points are added
                    ' further down. For example, a balance of 120 with 20 old points gives "100",
                    ' since format "0" gives a whole number.
                    custrec0.pointBAL0 = Format(CDec(Val(custrec0.pointBAL0)) - tot1, "0")
                    custrec0.locktag0 = "0"
                    saveone("ANamedata.bw1", 0, custrecnum, 10, custln)
                End If
            End If
            For J = 1 To IvTopRec0.PageLen0
                ' crdate0 is read as the year in its first four characters and the month in
                ' characters 5 and 6.
                AdjustStockAndSales(0, ivlist0(J), IvTopRec0.Stat0, Val(Mid(Trim(IvTopRec0.crdate0), 5, 2)), Val(Mid(Trim(IvTopRec0.crdate0), 1, 4)), 1)

            Next

        End If

        tot = 0
        ' When both the office invoice and the PDA say paid, nothing is posted. A PDA status "P"
        ' posts the full total, for example 150. Any other status posts the part payment, for
        ' example 40, and a part payment of 0 posts nothing.
        If IvTopRec0.Stat0 = "P" And pdaTOPREC0.stat0 = "P" Then
            MsgBox("The Payment on invoice " & Pre & InvNumber.ToString & " was not made as Invoice was alread paid", MsgBoxStyle.OkOnly, "Warning")

        ElseIf pdaTOPREC0.stat0 = "P" Then
            tot = Val(pdaTOPREC0.total0)
        Else
            tot = Val(pdaTOPREC0.partpay0)
        End If
        If tot <> 0 Then
            custrecnum = Val(pdaTOPREC0.act0)

            ' The month and year are joined by "-". saveinvToLedger takes its first two and last
            ' four characters, so the month must be two characters and the year four.
            saveinvToLedger(datemonth0 & "-" & dateyear0, Syncfile0.catnum0, Syncfile0.Banknum0, tot.ToString, Trim(pdaTOPREC0.paytype0))

        End If
        custrecnum = Val(pdaTOPREC0.act0)
        ' Points from the PDA are added for paid invoices. For example, a balance of 100 with 15
        ' points gives "115".
        If custrecnum > 1 And pdaTOPREC0.stat0 = "P" Then
            loadone("ANamedata.bw1", 0, custrecnum, 10, custln)
            If custrec0.pointYN0 = "1" Then
                If custrec0.locktag0 = "1" Then
                    MsgBox("THIS CUSTOMER IS TAGGED AS IN USE BY ANOTHER USER PLEASE CHECK" & vbCr & "THAT NO OTHER USER HAS THIS RECORD OPEN " & vbCr & "Press OK if safe.", MsgBoxStyle.Information)
                    loadone("ANamedata.bw1", 0, custrecnum, 10, custln)
                End If
                tot1 = Val(pdaINVBOT0.pointbal0)
                custrec0.pointBAL0 = Format(CDec(Val(custrec0.pointBAL0)) + tot1, "0")
                custrec0.locktag0 = "0"
                saveone("ANamedata.bw1", 0, custrecnum, 10, custln)
            End If
        End If
        ' This load runs for every account. It also leaves custrec0 holding the customer whose fax
        ' loadPdaToInvoicingREC copies into a blank invoice fax.
        loadone("ANamedata.bw1", 0, Val(pdaTOPREC0.act0), 10, custln)
        If Val(pdaTOPREC0.act0) > 1 And CompSetup0.lastservice0 = "1" Then
            If CompSetup0.lastcontact0 = "1" Then
                custrec0.credact0 = dateday0 & "-" & datemonth0 & "-" & dateyear0
            End If
            ' The last-invoice text is the prefix followed by the number. For example, Pre "A" and
            ' InvNumber 57 give "A57".
            custrec0.lastinv0 = Pre & InvNumber.ToString
            custrec0.lastdate0 = dateday0 & "-" & datemonth0 & "-" & dateyear0
            saveone("ANamedata.bw1", 0, Val(pdaTOPREC0.act0), 10, custln)
        End If
        ' Must run last, because it reads Pre, InvNumber, usernum and custrec0 as set above.
        loadPdaToInvoicingREC()
    End Sub
    ''' <summary>
    ''' Copies the office invoice in IvTopRec0 and ivlist0 into the PDA buffers and saves them at
    ''' PDA slot ircnum. bwrecnum is the office invoice number, so the PDA record can be matched
    ''' back to it later.
    ''' </summary>
    Sub loadBWInvToPDA(ByVal ircnum As Integer, ByVal bwrecnum As Integer)
        ' Status "B" is sent to the PDA as "N".
        If InStr("B", IvTopRec0.Stat0) > 0 Then IvTopRec0.Stat0 = "N"
        pdaTOPREC0.Record0 = ircnum.ToString
        pdaTOPREC0.stat0 = IvTopRec0.Stat0
        pdaTOPREC0.act0 = IvTopRec0.Actnum0
        pdaTOPREC0.name0 = IvTopRec0.name0
        pdaTOPREC0.iday0 = IvTopRec0.IDay0
        pdaTOPREC0.imonth0 = IvTopRec0.IMonth0
        pdaTOPREC0.iyear0 = IvTopRec0.IYear0
        pdaTOPREC0.ipre0 = " "
        pdaTOPREC0.term0 = IvTopRec0.term0
        pdaTOPREC0.prnstat0 = IvTopRec0.printStat0
        pdaTOPREC0.ph0 = IvTopRec0.ph0
        pdaTOPREC0.partpay0 = IvTopRec0.PartPaid0
        pdaTOPREC0.total0 = IvTopRec0.invTotal0
        pdaTOPREC0.order0 = IvTopRec0.order0

        pdaTOPREC0.md0 = IvTopRec0.md0
        pdaTOPREC0.job0 = IvTopRec0.job0
        pdaTOPREC0.code0 = IvTopRec0.code0
        pdaTOPREC0.spare10 = IvTopRec0.spare10
        pdaTOPREC0.SUBACT0 = IvTopRec0.LinkedActnum0
        pdaTOPREC0.invadd0 = IvTopRec0.add2tag0
        pdaTOPREC0.cdate0 = IvTopRec0.crdate0
        pdaTOPREC0.tottax0 = IvTopRec0.invtaxtot0
        pdaTOPREC0.paytype0 = IvTopRec0.PaymentType0
        ' exportPre0 and exportNum0 let savetoInvoicing find this office invoice again when the
        ' record returns. The export and email flags start at "0".
        pdaTOPREC0.ripexport0 = "0"
        pdaTOPREC0.exportPre0 = Pre
        pdaTOPREC0.exportNum0 = bwrecnum.ToString
        pdaTOPREC0.sentEmail0 = "0"
        pdaINVBOT0.first0 = IvTopRec0.first0
        pdaINVBOT0.contact0 = IvTopRec0.contact0
        pdaINVBOT0.add0 = IvTopRec0.add0
        pdaINVBOT0.city0 = IvTopRec0.city0
        pdaINVBOT0.post0 = IvTopRec0.post0
        pdaINVBOT0.stax0 = IvTopRec0.taxnum0
        pdaINVBOT0.mob0 = IvTopRec0.MOB0
        pdaINVBOT0.pointbal0 = IvTopRec0.pointBAL0
        pdaINVBOT0.totlab0 = IvTopRec0.LabourTot0
        pdaINVBOT0.totmark0 = IvTopRec0.ProfitXTaxTot0
        pdaINVBOT0.rate0 = IvTopRec0.rate0
        ' Val of this field picks the 0INVBOT2 slot that is cleared when the record comes back, and
        ' zero means it has none.
        pdaINVBOT0.page20 = " 0"

        For I = 0 To 19
            pdaINVBOT0.page1List0(I).ipartfile0 = ivlist0(I + 1).FileName0
            pdaINVBOT0.page1List0(I).irecord0 = ivlist0(I + 1).recordNum0
            pdaINVBOT0.page1List0(I).ipart0 = ivlist0(I + 1).partnum0
            pdaINVBOT0.page1List0(I).ipartdis0 = ivlist0(I + 1).partname0
            pdaINVBOT0.page1List0(I).ibuy0 = ivlist0(I + 1).cost0
            pdaINVBOT0.page1List0(I).points0 = ivlist0(I + 1).Points0
            pdaINVBOT0.page1List0(I).iqut0 = ivlist0(I + 1).Qty0
            pdaINVBOT0.page1List0(I).itax0 = ivlist0(I + 1).tax0
            pdaINVBOT0.page1List0(I).sell0 = ivlist0(I + 1).Sell0
            pdaINVBOT0.page1List0(I).linkQty0 = ivlist0(I + 1).linkQty0
            pdaINVBOT0.page1List0(I).itaxba0 = ivlist0(I + 1).TaxBeforMarkup0
            pdaINVBOT0.page1List0(I).iRRP0 = ivlist0(I + 1).Retail0
        Next
        pdaINVBOT0.pagelen0 = IvTopRec0.PageLen0

        pdaINVBOT0.dadd0 = IvTopRec0.Dadd0
        pdaINVBOT0.dcity0 = IvTopRec0.Dcity0
        pdaINVBOT0.dpost0 = IvTopRec0.Dpost0
        For I = 0 To 59
            pdainvbot20.page2List0(I).ipartfile0 = ivlist0(I + 21).FileName0
            pdainvbot20.page2List0(I).irecord0 = ivlist0(I + 21).recordNum0
            pdainvbot20.page2List0(I).ipart0 = ivlist0(I + 21).partnum0
            pdainvbot20.page2List0(I).ipartdis0 = ivlist0(I + 21).partname0
            pdainvbot20.page2List0(I).ibuy0 = ivlist0(I + 21).cost0
            pdainvbot20.page2List0(I).points0 = ivlist0(I + 21).Points0
            pdainvbot20.page2List0(I).iqut0 = ivlist0(I + 21).Qty0
            pdainvbot20.page2List0(I).itax0 = ivlist0(I + 21).tax0
            pdainvbot20.page2List0(I).sell0 = ivlist0(I + 21).Sell0
            pdainvbot20.page2List0(I).linkQty0 = ivlist0(I + 21).linkQty0
            pdainvbot20.page2List0(I).itaxba0 = ivlist0(I + 21).TaxBeforMarkup0
            pdainvbot20.page2List0(I).iRRP0 = ivlist0(I + 21).Retail0
        Next
        pdaSaveInvoice(ircnum)
    End Sub

    ''' <summary>
    ''' Builds the office invoice from the PDA buffers and saves it under Pre and InvNumber. Each
    ''' text field is trimmed and padded to the invoicing field width.
    ''' </summary>
    Sub loadPdaToInvoicingREC()
        IvTopRec0.IPre0 = Pre.ToUpper
        'save to Invoicing
        IvTopRec0.recordnum0 = Mid(InvNumber.ToString & Space(5), 1, 5)

        IvTopRec0.spare10 = pdaTOPREC0.spare10
        IvTopRec0.code0 = pdaTOPREC0.code0
        IvTopRec0.add2tag0 = pdaTOPREC0.invadd0
        IvTopRec0.Dadd0 = pdaINVBOT0.dadd0
        IvTopRec0.Dcity0 = pdaINVBOT0.dcity0
        IvTopRec0.Dpost0 = pdaINVBOT0.dpost0
        IvTopRec0.first0 = pdaINVBOT0.first0
        IvTopRec0.contact0 = pdaINVBOT0.contact0
        IvTopRec0.crdate0 = pdaTOPREC0.cdate0
        IvTopRec0.LabourTot0 = pdaINVBOT0.totlab0
        ' An existing staff number is kept, while the service man is always set to the user doing
        ' the sync.
        If Val(IvTopRec0.Staff0) = 0 Then
            IvTopRec0.Staff0 = usernum.ToString & " "
        End If
        IvTopRec0.ServiceMan0 = usernum.ToString & " "
        IvTopRec0.pda0 = "Done"
        IvTopRec0.job0 = pdaTOPREC0.job0
        IvTopRec0.order0 = pdaTOPREC0.order0
        IvTopRec0.Stat0 = pdaTOPREC0.stat0
        IvTopRec0.printStat0 = pdaTOPREC0.prnstat0
        IvTopRec0.sentEmail0 = pdaTOPREC0.sentEmail0

        IvTopRec0.Actnum0 = pdaTOPREC0.act0 & " "

        IvTopRec0.LinkedActnum0 = pdaTOPREC0.SUBACT0

        IvTopRec0.name0 = pdaTOPREC0.name0
        IvTopRec0.add0 = pdaINVBOT0.add0
        IvTopRec0.city0 = pdaINVBOT0.city0
        IvTopRec0.post0 = pdaINVBOT0.post0
        IvTopRec0.ph0 = pdaTOPREC0.ph0
        IvTopRec0.MOB0 = pdaINVBOT0.mob0
        If Trim(IvTopRec0.fax0) = "" Then IvTopRec0.fax0 = custrec0.fax0 'Only place the first time

        IvTopRec0.term0 = Format(Val(pdaTOPREC0.term0), "00")
        IvTopRec0.rate0 = pdaINVBOT0.rate0
        IvTopRec0.md0 = pdaTOPREC0.md0
        IvTopRec0.IDay0 = pdaTOPREC0.iday0
        IvTopRec0.IMonth0 = pdaTOPREC0.imonth0
        IvTopRec0.IYear0 = pdaTOPREC0.iyear0
        IvTopRec0.taxnum0 = pdaINVBOT0.stax0
        IvTopRec0.invTotal0 = pdaTOPREC0.total0

        IvTopRec0.PartPaid0 = pdaTOPREC0.partpay0
        IvTopRec0.invtaxtot0 = pdaTOPREC0.tottax0
        IvTopRec0.ProfitXTaxTot0 = Format(pdaINVBOT0.totmark0, "0.00")
        IvTopRec0.pointBAL0 = pdaINVBOT0.pointbal0
        IvTopRec0.PaymentType0 = pdaTOPREC0.paytype0

        IvTopRec0.locktag0 = "0"

        ' Each row is cleaned first. Only rows with a description or a non-zero sell price are
        ' filled and sent to AdjustStockAndSales with a final 0. PageLen0 ends as the highest
        ' filled row, not a count. For example, if rows 1, 2 and 5 are filled it is 5, and page-2
        ' row 0 makes it 21.
        For Row = 0 To 19

            cleanInvline(ivlist0(Row + 1))
            If Trim(pdaINVBOT0.page1List0(Row).ipartdis0) <> "" Or Val(pdaINVBOT0.page1List0(Row).sell0) <> 0 Then

                ivlist0(Row + 1).linkQty0 = Trim(pdaINVBOT0.page1List0(Row).linkQty0).PadRight(5)
                ivlist0(Row + 1).bin0 = Space(6)
                ivlist0(Row + 1).recordNum0 = Trim(pdaINVBOT0.page1List0(Row).irecord0).PadRight(5)
                ivlist0(Row + 1).FileName0 = Trim(pdaINVBOT0.page1List0(Row).ipartfile0).PadRight(8)
                ivlist0(Row + 1).Qty0 = Trim(pdaINVBOT0.page1List0(Row).iqut0).PadRight(6)
                ' A part number of "- CASH OUT -" is stored as a blank part number.
                If Trim(pdaINVBOT0.page1List0(Row).ipart0) = "- CASH OUT -" Then ivlist0(Row + 1).partnum0 = " " Else ivlist0(Row + 1).partnum0 = Trim(pdaINVBOT0.page1List0(Row).ipart0).PadRight(15)
                ivlist0(Row + 1).partname0 = Trim(pdaINVBOT0.page1List0(Row).ipartdis0).PadRight(45)
                ivlist0(Row + 1).cost0 = Trim(pdaINVBOT0.page1List0(Row).ibuy0).PadRight(9)
                ivlist0(Row + 1).Points0 = Trim(pdaINVBOT0.page1List0(Row).points0).PadRight(1)
                ivlist0(Row + 1).tax0 = Trim(pdaINVBOT0.page1List0(Row).itax0).PadRight(4)
                ivlist0(Row + 1).Sell0 = Trim(pdaINVBOT0.page1List0(Row).sell0).PadRight(10)
                ivlist0(Row + 1).Retail0 = Trim(pdaINVBOT0.page1List0(Row).iRRP0).PadRight(10)
                ivlist0(Row + 1).TaxBeforMarkup0 = Trim(pdaINVBOT0.page1List0(Row).itaxba0)
                AdjustStockAndSales(0, ivlist0(Row + 1), IvTopRec0.Stat0, Val(Mid(Trim(IvTopRec0.crdate0), 5, 2)), Val(Mid(Trim(IvTopRec0.crdate0), 1, 4)), 0)
                IvTopRec0.PageLen0 = Row + 1
            End If

        Next

        For Row = 0 To 59
            cleanInvline(ivlist0(Row + 21))
            If Trim(pdainvbot20.page2List0(Row).ipartdis0) <> "" Or Val(pdainvbot20.page2List0(Row).sell0) <> 0 Then

                ivlist0(Row + 21).linkQty0 = Trim(pdainvbot20.page2List0(Row).linkQty0).PadRight(5)

                ivlist0(Row + 21).bin0 = Space(6)

                ivlist0(Row + 21).recordNum0 = Trim(pdainvbot20.page2List0(Row).irecord0).PadRight(5)
                ivlist0(Row + 21).FileName0 = Trim(pdainvbot20.page2List0(Row).ipartfile0).PadRight(8)
                ivlist0(Row + 21).Qty0 = Trim(pdainvbot20.page2List0(Row).iqut0).PadRight(6)
                If Trim(pdainvbot20.page2List0(Row).ipart0) = "- CASH OUT -" Then ivlist0(Row + 21).partnum0 = " " Else ivlist0(Row + 21).partnum0 = Trim(pdainvbot20.page2List0(Row).ipart0).PadRight(15)
                ivlist0(Row + 21).partname0 = Trim(pdainvbot20.page2List0(Row).ipartdis0).PadRight(45)
                ivlist0(Row + 21).cost0 = Trim(pdainvbot20.page2List0(Row).ibuy0).PadRight(9)
                ivlist0(Row + 21).Points0 = Trim(pdainvbot20.page2List0(Row).points0).PadRight(1)
                ivlist0(Row + 21).tax0 = Trim(pdainvbot20.page2List0(Row).itax0).PadRight(4)
                ivlist0(Row + 21).Sell0 = Trim(pdainvbot20.page2List0(Row).sell0).PadRight(10)
                ivlist0(Row + 21).Retail0 = Trim(pdainvbot20.page2List0(Row).iRRP0).PadRight(10)
                ivlist0(Row + 21).TaxBeforMarkup0 = Trim(pdainvbot20.page2List0(Row).itaxba0)
                AdjustStockAndSales(0, ivlist0(Row + 21), IvTopRec0.Stat0, Val(Mid(Trim(IvTopRec0.crdate0), 5, 2)), Val(Mid(Trim(IvTopRec0.crdate0), 1, 4)), 0)
                IvTopRec0.PageLen0 = Row + 21
            End If
        Next
        saveInvoice(Pre, InvNumber)

    End Sub

    ''' <summary>
    ''' Fills the ledger record for a payment taken on the PDA and saves it to a file named by the
    ''' month and year plus ".LG6". It reads the caller's tot, Pre, InvNumber, custrecnum and
    ''' pdaTOPREC0.
    ''' </summary>
    Sub saveinvToLedger(ByVal filedate0 As String, ByVal cat As String, ByVal bank As String, ByVal amount As String, ByVal type As String)
        '//////// set up Ledger Record ////////////////////////////
        'tot is gross not net
        Dim ChargeTax As Decimal = GettaxonsubF(Val(amount), tot, Val(pdaTOPREC0.tottax0))
        ' An out-of-range category falls back to 101, and the bank range 1 to 20 falls back to 1
        ' below, matching the list sizes. For example, a category of "42" is stored as "101".
        If Val(cat) > 150 Or Val(cat) < 101 Then cat = "101"
        LEDrec0.cat0 = Trim(Format(Val(cat), "000"))
        LEDrec0.mon0 = Strings.Left(filedate0, 2)
        LEDrec0.inv0 = Pre & InvNumber.ToString & " "

        LEDrec0.order0 = Trim(pdaTOPREC0.order0) & " "

        LEDrec0.dis0 = type & " PDA " & Trim(userCombo.Text)
        LEDrec0.nam0 = BCaseF(LCase(Trim(pdaTOPREC0.name0))) & " "
        LEDrec0.day0 = dateday0
        If Val(bank) < 1 Or Val(bank) > 20 Then bank = "1"
        LEDrec0.BANK0 = Trim(Format(Val(bank), "00"))
        LEDrec0.chk0 = Mid(type & Space(10), 1, 10)
        ' The amount is formatted with at least eight whole digits. For example, 150 becomes
        ' "00000150.00".
        LEDrec0.RecTot0 = Trim(Format(Val(amount), "#00000000.00"))
        LEDrec0.RecPer0 = Trim(Format(0, "#00000000.00"))
        LEDrec0.tax0 = Trim(Format(ChargeTax, "#000000.00"))
        LEDrec0.remit0 = "  "
        LEDrec0.deposit0 = "  "
        LEDrec0.bkrec0 = "0"

        ' The ledger date is the PDA invoice year followed by its month, the same year-then-month
        ' order read from crdate0 in savetoInvoicing.
        LEDrec0.crdate0 = pdaTOPREC0.iyear0 & pdaTOPREC0.imonth0
        LEDrec0.year0 = Strings.Right(filedate0, 4)
        LEDrec0.bankname0 = " " & Space(24)
        LEDrec0.branchdep0 = " " & Space(27)
        LEDrec0.accountdep0 = " " & Space(27)
        LEDrec0.araynum0 = " "
        LEDrec0.locktag0 = "0"
        LEDrec0.reconDate0 = Space(10)

        ' For example, account 42 is stored as "00042".
        LEDrec0.AcctSuppNum0 = Format(custrecnum, "00000")
        LEDrec0.spare0 = " "
        saveone(filedate0 & ".LG6", 0, 0, 15, RCln)
        '/////////////////////// End Save ///////////////////////
    End Sub
    ''' <summary>
    ''' End stops the whole program at once, without the form's closing events.
    ''' </summary>
    Private Sub texitbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles texitbut.Click
        End
    End Sub

    Private Sub helpBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles helpBut.Click
        loadhelp("Pdasync.htm")
    End Sub

    Private Sub Tminbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tminbut.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Only reloads the user's Sync record and shows its path. The checks that open the setup panel
    ''' run in userCombo_Leave.
    ''' </summary>
    Private Sub userCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles userCombo.SelectedIndexChanged
        H = userCombo.SelectedIndex
        If H = -1 Then
            Exit Sub
        End If
        loadone("Sync" & (H + 1).ToString & ".fil", 0, H + 1, 3, Syncln)

        StatLabel.Text = Trim(Syncfile0.Syncpath0)
    End Sub

    ''' <summary>
    ''' Opens the same help page as helpBut.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        loadhelp("Pdasync.htm")
    End Sub
End Class
