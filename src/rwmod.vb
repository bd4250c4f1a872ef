' Reads and writes the fixed-length records of the program's data files and PDA sync files,
' filling or saving the shared module-level records and arrays that the rest of the program works
' on. Most routines open a file through VB's numbered random-access handles 1 or 2, or read it
' record by record through a FileStream, and choose which global to load or save from a numeric
' type code. Main-file paths are joined to NetPath, which LoadNetPath sets, while PDA paths come
' from Syncfile0.Syncpath0, so the sync record must already be loaded. Higher routines such as
' loadInvoice, saveInvoice and pdaLoadcust chain these primitives. Because handles 1 and 2 are
' fixed numbers, a routine must close its handle before another routine opens the same number.
Option Strict Off
Option Explicit On
Imports System.IO

Module rwmod
    ''' <summary>
    ''' Written as the record when saveone runs with typ 0.
    ''' </summary>
    <VBFixedString(5)> Public reci0 As String
    Private TNetPath As String
    ' Set to 1 by saveone when a record could not be saved; the sync clears it for each returned
    ' invoice.
    Public saveFailed As Integer

    ''' <summary>
    ''' Sorts arr between start and last inclusive by the text of each element, so start 1 and last
    ''' 10 sorts ten elements. The shared SortIndex is set before the keys are built.
    ''' </summary>
    Public Sub ArraySort(ByRef arr As Array, ByVal insortindex As Integer, ByVal start As Integer, ByVal last As Integer)
        SortIndex = insortindex
        ' Keys are built for every element, not just the slice, so Str has the same length and
        ' indexes as arr and Array.Sort can move keys and items in step.
        Dim IX As Integer = UBound(arr)
        Dim Str(IX) As String
        For n As Integer = 0 To IX
            ' The key is the element's text. A Nothing element makes ToString throw.
            Str(n) = arr.GetValue(n).ToString
        Next
        ' Array.Sort reorders arr to follow the sorted keys over the given start index and count,
        ' so start 0 and last 4 covers five elements. Keys compare as text, so "10" comes before
        ' "9".
        Array.Sort(Str, arr, start, last - start + 1)
    End Sub

    ''' <summary>
    ''' Reads the whole of NetPath plus openname into textstr when rw is 0; any other rw overwrites
    ''' that file with textstr. On failure textstr keeps its earlier value and a message is shown.
    ''' </summary>
    Public Sub loadfiletext(ByVal openname As String, ByRef textstr As String, ByVal rw As Integer)
        Dim counter As Integer
        On Error GoTo loaderror
        If rw = 0 Then
            textstr = My.Computer.FileSystem.ReadAllText(NetPath & openname)
        Else
            ' The False argument replaces the file's contents instead of appending to them.
            My.Computer.FileSystem.WriteAllText(NetPath & openname, textstr, False)
        End If
        Exit Sub
loaderror:
        ' Only these two error numbers are treated as a locked file and retried; every other error
        ' goes straight to the final message.
        If Err.Number = 70 Or Err.Number = 75 Then
            ' Resume re-runs the statement that failed after a one-second pause, so the first five
            ' failures are retried silently, roughly five seconds in all.
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                ' On the sixth failure the user chooses: Retry resumes, and Cancel falls through
                ' to the error message. counter is not reset, so after one Retry it passes 6, and
                ' any later lock failure is retried every second without asking again.
                If MsgBox(NetPath & openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If
        End If
        ' Reached only after Cancel or after an error that is not a lock.
        MsgBox(openname & " Record could not be loaded " & Str(Err.Number) & " - " & Err.Description)
    End Sub

    ''' <summary>
    ''' Writes one PDA record, chosen by typ 3, 4 or 5, to record rcnum of openname, which is used
    ''' as a full path without NetPath. endi returns the record count before the write. Any other
    ''' typ writes nothing but still returns the count.
    ''' </summary>
    Public Sub saveNoPath(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim counter As Integer
        On Error GoTo saveerror

        FileOpen(1, openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        ' Format rounds the byte length divided by the record length to a whole count; for
        ' example, 1000 bytes with ln 300 gives 3.33 and so 3.
        endi = Val(Format(LOF(1) / ln, "0"))
        If typ = 3 Then
            FilePut(1, pdaTOPREC0, rcnum)
        End If
        If typ = 4 Then
            ' The bottom record is turned into its string form first. Passing True to FilePut
            ' writes that string without the two-byte length prefix that a random file otherwise
            ' stores, so the record holds only the text.
            savestruct0.pdainvbot0 = pdaINVBOT0.ToString()
            FilePut(1, savestruct0.pdainvbot0, rcnum, True)
        End If
        If typ = 5 Then
            ' The second-page record is written as a string in the same way.
            savestruct0.pdainvbot20 = pdainvbot20.ToString()
            FilePut(1, savestruct0.pdainvbot20, rcnum, True)
        End If
        ' Closing handle 1 here frees that number for the next routine that opens file number 1.
        FileClose(1)
        Exit Sub
saveerror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        ' endi 0 is the failure signal that the caller sees.
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be saved " & Str(Err.Number) & " - " & Err.Description & " savenopath", MsgBoxStyle.SystemModal Or MsgBoxStyle.Exclamation)
    End Sub

    ' Loads one array from the array rcnum.
    Public Sub loadNoPath(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim counter As Integer
        On Error GoTo loaderror
        ' openname is a full path; NetPath is not added. typ chooses the global to fill: 2
        ' Utilfile0, 3 the PDA top record, 4 the PDA bottom record, 5 the PDA second page. Any
        ' other value only returns the record count in endi.
        FileOpen(1, openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Val(Format(LOF(1) / ln, "0"))
        If typ = 2 Then
            FileGet(1, Utilfile0, rcnum)
        End If
        If typ = 3 Then
            FileGet(1, pdaTOPREC0, rcnum)
        End If
        If typ = 4 Then
            FileGet(1, pdaINVBOT0, rcnum)
        End If
        If typ = 5 Then
            FileGet(1, pdainvbot20, rcnum)
        End If

        FileClose(1)
        Exit Sub
loaderror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If

        ' On failure the globals keep whatever they held before, and endi is 0.
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be loaded " & Str(Err.Number) & " - " & Err.Description + " loadNoPath")
    End Sub

    ''' <summary>
    ''' Reads record rcnum of a PDA file as text and passes it to the parser for type 3, 4 or 5,
    ''' which fills the matching PDA global. A missing file returns at once with endi 1 and the
    ''' globals unchanged.
    ''' </summary>
    Public Sub pdaLoadOne(ByVal openname As String, ByRef endi As Integer, ByVal rcnum As Integer, ByVal type As Integer, ByVal ln As Integer)
        Dim counter As Integer
        Dim readChar As String
        On Error GoTo loadError
        endi = 1
        Dim FileToRead As New IO.FileInfo(openname)
        If Not FileToRead.Exists Then
            Return
        End If

        ' FileShare.Read lets other processes read the file but not write to it while the record
        ' is taken.
        Dim BizzFile As New IO.FileStream(openname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, ln)
        ' endi is the record count. Assigning the Double result of the division to an Integer
        ' rounds it.
        endi = BizzFile.Length / ln
        Dim BizzReader As New IO.StreamReader(BizzFile)
        ' A VB array declared with ln has ln+1 slots, so the string built from it is one character
        ' longer than the record and ends with a null character that ReadBlock never fills.
        Dim chars(ln) As Char
        ' The seek must come before the reader's first read, because the reader buffers from
        ' wherever the stream stands. Record 1 starts at offset 0; with ln 200, record 3 starts at
        ' 400.
        BizzFile.Seek(ln * (rcnum - 1), IO.SeekOrigin.Begin)
        ' The reader decodes the characters, so the record offsets match the file's bytes only
        ' while the text uses one byte per character.
        BizzReader.ReadBlock(chars, 0, ln)
        readChar = New String(chars)
        If type = 3 Then StringToIvtop(readChar)
        If type = 4 Then StringToIvBot(readChar)
        If type = 5 Then StringToIvBot2(readChar)


        ' Closing the FileStream releases the file; the reader is only dropped.
        BizzReader = Nothing
        BizzFile.Close()
        Exit Sub
loadError:
        ' Only this error number is retried here. The wait is a busy count loop instead of a
        ' sleep, and the retry has no limit and no prompt.
        If Err.Number = 70 Then
            For counter = 1 To 1000000
            Next
            Resume
        End If

        BizzReader = Nothing
        If Not BizzFile Is Nothing Then BizzFile.Close()
        ' The message names the file and the record number; endi 0 marks the failure.
        MsgBox(openname & Str(rcnum) & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub

    ' Loads one array from the array rcnum.
    Public Sub loadone(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim counter As Integer
        On Error GoTo loaderror
        ' A missing file is not an error. endi is 0, and apart from the Sync record the target
        ' globals keep their earlier values.
        If Not File.Exists(NetPath + openname) Then
            endi = 0
            ' A user without a Sync file has blank settings, not the last user's.
            If typ = 3 Then Syncfile0 = Nothing
            Exit Sub
        End If
        FileOpen(1, NetPath + openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        ' The record count is rounded and taken before any read.
        endi = Format(LOF(1) / ln, "0")
        ' typ 0 has no read branch, so it only measures the file. An empty file closes early; a
        ' non-empty one falls through every test to the close.
        If endi = 0 And typ = 0 Then
            FileClose(1)
            Exit Sub
        End If
        If typ = 1 Then
            FileGet(1, partrec0, rcnum)
        End If
        If typ = 2 Then
            FileGet(1, pdacustrec0, rcnum)
        End If
        If typ = 3 Then
            FileGet(1, Syncfile0, rcnum)
        End If
        If typ = 4 Then
            ' User and header records go into the array slot whose number matches the record, so
            ' User0 and HEAD0 must already be sized past rcnum.
            FileGet(1, User0(rcnum), rcnum)
        End If
        If typ = 5 Then
            FileGet(1, HEAD0(rcnum), rcnum)
        End If
        If typ = 6 Then
            FileGet(1, AllSetup0, rcnum)
        End If
        If typ = 7 Then
            FileGet(1, CompSetup0, rcnum)
        End If
        If typ = 9 Then
            FileGet(1, CHECKcust0, rcnum)
        End If
        If typ = 10 Then
            FileGet(1, custrec0, rcnum)
        End If
        If typ = 11 Then
            ' Record 1 is never read from the memo file; it yields a two-space memo instead. The
            ' notes below follow the same rule.
            If rcnum = 1 Then
                memo0.TextMemo0 = "  "
            Else
                FileGet(1, memo0, rcnum)
            End If
        End If
        If typ = 12 Then
            If rcnum = 1 Then
                notes0.TextNotes0 = "  "
            Else
                FileGet(1, notes0, rcnum)
            End If
        End If
        If typ = 14 Then
            FileGet(1, custbank0, rcnum)
        End If
        If typ = 20 Then
            FileGet(1, IvTopRec0, rcnum)
        End If
        If typ = 21 Then
            ' For the line arrays, ArrayIsDynamic False means no array descriptor is read, so the
            ' number of lines read is the size line0 already has. loadInvoice works with 20 lines
            ' here and 60 for the second page.
            FileGet(1, IvBot10.line0, rcnum, False, False)
        End If
        If typ = 22 Then
            FileGet(1, IvBot20.line0, rcnum, False, False)
        End If
        If typ = 23 Then
            FileGet(1, linkpartrec0, rcnum)
        End If
        If typ = 24 Then
            ' The sales record is read the same way, into salesmonth0 at its current size.
            FileGet(1, salefileRec0.salesmonth0, rcnum, False, False)
        End If
        If typ = 25 Then
            FileGet(1, Buildrec0, rcnum)
        End If
        If typ = 26 Then
            FileGet(1, pinSetup0, rcnum)
        End If
        ' A typ without a branch, such as 8 or 15, still returns the count.
        FileClose(1)
        Exit Sub
loaderror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        ' After a failure the target global may be untouched; callers see endi 0.
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be loaded " & Str(Err.Number) & " - " & Err.Description + " loadone")
    End Sub

    ''' <summary>
    ''' Writes the global chosen by typ to record rcnum of NetPath+openname. endi is the record
    ''' count before the write. A record that could not be saved sets saveFailed to 1.
    ''' </summary>
    Public Sub saveone(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim counter As Integer


        On Error GoTo saveerror

        ' A random-mode open creates the file if it is missing, so a first save starts at record
        ' rcnum of a new file.
        FileOpen(1, NetPath + openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        ' endi is the count before this write, and the append types below use it.
        endi = Format(LOF(1) / ln, "0")
        If typ = 0 Then

            ' False means the string is stored with its length prefix.
            FilePut(1, reci0, rcnum, False)
        End If
        If typ = 1 Then
            FilePut(1, partrec0, rcnum)
        End If
        If typ = 3 Then
            FilePut(1, Syncfile0, rcnum)
        End If
        If typ = 4 Then
            ' User, header, bank and hotkey writes take the array element whose index matches the
            ' record number.
            FilePut(1, User0(rcnum), rcnum)
        End If
        If typ = 5 Then
            FilePut(1, HEAD0(rcnum), rcnum)
        End If
        If typ = 6 Then
            FilePut(1, AllSetup0, rcnum)
        End If
        If typ = 7 Then
            FilePut(1, CompSetup0, rcnum)
        End If
        If typ = 8 Then
            FilePut(1, bank0(rcnum), rcnum)
        End If
        If typ = 10 Then
            FilePut(1, custrec0, rcnum)
        End If
        If typ = 11 Then
            FilePut(1, memo0, rcnum)
        End If

        If typ = 12 Then
            FilePut(1, notes0, rcnum)
        End If
        If typ = 14 Then
            FilePut(1, custbank0, rcnum)
        End If

        If typ = 15 Then
            ' Ledger records are appended after the last record. rcnum is ignored and left
            ' unchanged; with 40 records on file, the new one becomes 41.
            FilePut(1, LEDrec0, endi + 1)
        End If
        If typ = 20 Then
            FilePut(1, IvTopRec0, rcnum)
        End If
        If typ = 21 Then
            FilePut(1, IvBot10.line0, rcnum, False, False)
        End If
        If typ = 22 Then
            FilePut(1, IvBot20.line0, rcnum, False, False)
        End If
        If typ = 23 Then
            ' Appends a second-page line set after the last record and passes its number back
            ' through rcnum, which saveInvoice stores in the top record. With 4 records on file,
            ' the lines go to 5 and rcnum becomes 5.
            FilePut(1, IvBot20.line0, endi + 1, False, False)
            rcnum = endi + 1
        End If
        If typ = 24 Then
            FilePut(1, salefileRec0.salesmonth0, rcnum, False, False)
        End If
        If typ = 25 Then
            ' The type codes do not match loadone one-to-one: here 25 writes hotkey0(rcnum), and
            ' 23 appends invoice lines.
            FilePut(1, hotkey0(rcnum), rcnum)
        End If
        If typ = 26 Then
            FilePut(1, pinSetup0, rcnum)
        End If

        FileClose(1)
        Exit Sub
saveerror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(NetPath & openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        FileClose(1)
        endi = 0
        ' This routine only sets saveFailed; it never clears it.
        saveFailed = 1
        MsgBox(openname & " Record could not be saved (saveone) " & Str(Err.Number) & " - " & Err.Description & " saveone")
    End Sub

    ''' <summary>
    ''' Applies one invoice line to its part's sales totals and stock. AddTo 0 adds the sale; any
    ''' other value takes it back out. The line's recordNum0 is the record number in both the part's
    ''' sales file for the tax year and its part file, so both files must keep the same record
    ''' order.
    ''' </summary>
    Public Sub AdjustStockAndSales(ByVal musthaveCk As Integer, ByVal invLinedata0 As InvLine, ByVal stat As String, ByVal monthin As Integer, ByVal yearin As Integer, ByVal AddTo As Integer)
        Dim currec0 As Partrec, counter As Integer
        Dim qut As Decimal, SellEx As Decimal, tax As Decimal, temp As Decimal
        Dim SalesToFile As String

        ' Lines with no part file, or whose record is filled with null characters, change nothing.
        If Trim(invLinedata0.FileName0) = "" Or Mid(invLinedata0.FileName0, 1, 1) = Chr(0) Then Exit Sub
        ' InStr returns 1 when stat is empty, so an empty status also returns without recording
        ' anything.
        If InStr("QE", stat) > 0 Then Exit Sub   ' Get out of here Quotes are not recorded in sales
        qut = 0
        ' A linked part counts linkQty0 per unit sold, so linkQty0 6 and Qty0 2 give qut 12. With
        ' no link, qut is the plain quantity.
        If Not (Val(invLinedata0.linkQty0) = 0) Then
            qut = (Val(invLinedata0.linkQty0) * Val(invLinedata0.Qty0))
        Else
            qut = (Val(invLinedata0.Qty0))
        End If
        SellEx = Val(invLinedata0.Sell0)
        tax = GetTaxF(Val(invLinedata0.cost0), SellEx, Val(invLinedata0.tax0), Val(invLinedata0.TaxBeforMarkup0))
        ' The ex-tax amount uses Qty0 rather than qut, so the link multiplier does not apply to
        ' it. Selling at 11 with tax 1 for 3 units gives 30, kept to two to four decimals.
        temp = Val(Format(((SellEx - tax) * CDec(Val(invLinedata0.Qty0))), "0.00##"))
        Dim taxyear As Integer = taxYearF(monthin, yearin)

        ' Sales files are split by tax year, so part file STK in tax year 7 gives STK7.Pbs.
        SalesToFile = Trim(invLinedata0.FileName0) & taxyear.ToString & ".Pbs"
        On Error GoTo OpenSalesError

        FileOpen(1, NetPath & SalesToFile, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, saleLn)
        ' Entry 0 is the year total, and entries 1 to 12 are indexed by monthin. The array must be
        ' sized before FileGet, because ArrayIsDynamic False reads exactly as many elements as it
        ' already has.
        ReDim salefileRec0.salesmonth0(12)
        ' Reads the part's sales record from the file.
        FileGet(1, salefileRec0.salesmonth0, Val(invLinedata0.recordNum0), False, False)
        ' Every figure goes into both the year total and the month entry, so the two stay in step.
        If AddTo = 0 Then
            ' Adds the amount sold to the totals in the sales file.
            salefileRec0.salesmonth0(0).partsoldQut0 = Val(salefileRec0.salesmonth0(0).partsoldQut0) + qut
            salefileRec0.salesmonth0(monthin).partsoldQut0 = Val(salefileRec0.salesmonth0(monthin).partsoldQut0) + qut
            salefileRec0.salesmonth0(0).partcost0 = Val(salefileRec0.salesmonth0(0).partcost0) + (Val(invLinedata0.cost0) * qut)
            salefileRec0.salesmonth0(monthin).partcost0 = Val(salefileRec0.salesmonth0(monthin).partcost0) + (Val(invLinedata0.cost0) * qut)
            salefileRec0.salesmonth0(0).partsold0 = Val(salefileRec0.salesmonth0(0).partsold0) + (SellEx * qut)
            salefileRec0.salesmonth0(monthin).partsold0 = Val(salefileRec0.salesmonth0(monthin).partsold0) + (SellEx * qut)
            salefileRec0.salesmonth0(0).partSoldEx0 = Val(salefileRec0.salesmonth0(0).partSoldEx0) + temp
            salefileRec0.salesmonth0(monthin).partSoldEx0 = Val(salefileRec0.salesmonth0(monthin).partSoldEx0) + temp
        Else
            ' The reversal subtracts exactly what the add path added, given the same line, status
            ' and month.
            salefileRec0.salesmonth0(0).partsoldQut0 = Val(salefileRec0.salesmonth0(0).partsoldQut0) - qut
            salefileRec0.salesmonth0(monthin).partsoldQut0 = Val(salefileRec0.salesmonth0(monthin).partsoldQut0) - qut
            salefileRec0.salesmonth0(0).partcost0 = Val(salefileRec0.salesmonth0(0).partcost0) - (Val(invLinedata0.cost0) * qut)
            salefileRec0.salesmonth0(monthin).partcost0 = Val(salefileRec0.salesmonth0(monthin).partcost0) - (Val(invLinedata0.cost0) * qut)
            salefileRec0.salesmonth0(0).partsold0 = Val(salefileRec0.salesmonth0(0).partsold0) - (SellEx * qut)
            salefileRec0.salesmonth0(monthin).partsold0 = Val(salefileRec0.salesmonth0(monthin).partsold0) - (SellEx * qut)
            salefileRec0.salesmonth0(0).partSoldEx0 = Val(salefileRec0.salesmonth0(0).partSoldEx0) - temp
            salefileRec0.salesmonth0(monthin).partSoldEx0 = Val(salefileRec0.salesmonth0(monthin).partSoldEx0) - temp
        End If
        ' Saves the sales data to the sales file
        FilePut(1, salefileRec0.salesmonth0, Val(invLinedata0.recordNum0), False, False)
        FileClose(1)

        SalesToFile = Trim(invLinedata0.FileName0) & ".pbf"
        ' The part file record length is fixed at partln here.
        FileOpen(1, NetPath & SalesToFile, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, partln)
        FileGet(1, currec0, Val(invLinedata0.recordNum0))
        If AddTo = 0 Then
            ' Only statuses P, N, J, L and H move stock, and B moves the back-order count instead.
            ' For any other status the part record is written back unchanged.
            If InStr("PNJLH", stat) > 0 Then
                ' The must-have check only warns; the stock is still reduced and can go below
                ' zero.
                If Val(currec0.Musthave0) = 1 And musthaveCk = 1 Then
                    If Val(currec0.Stock0) < qut Then
                        MsgBox("The Must have Stock option was Ticked and this item does not have enough stock!" & Chr(13) & currec0.partnum0 & currec0.partname0 & Chr(13) & "In stock -> " & currec0.Stock0 & "Needed -> " & qut.ToString, MsgBoxStyle.Exclamation, "Invoice " + Pre + InvNumber.ToString)
                    End If
                End If
                currec0.Stock0 = (Val(currec0.Stock0) - qut).ToString
            End If
            If stat = "B" Then
                currec0.backord0 = (Val(currec0.backord0) + qut).ToString
            End If
        Else
            If InStr("PNJLH", stat) > 0 Then
                currec0.Stock0 = (Val(currec0.Stock0) + qut).ToString
            End If
            If stat = "B" Then
                currec0.backord0 = (Val(currec0.backord0) - qut).ToString
            End If
        End If
        ' saves the stuck information to the part file.
        FilePut(1, currec0, CInt(Val(invLinedata0.recordNum0)))
        FileClose(1)
        Exit Sub
' One handler covers both files. A failure after the sales write leaves the sales totals changed
' and the part record unchanged, and the message is the same in either case.
OpenSalesError:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(SalesToFile & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        FileClose(1)
        MsgBox(SalesToFile & " Record could not be saved in AdjustStockAndSales" & Str(Err.Number) & " - " & Err.Description)
    End Sub

    ''' <summary>
    ''' Loads invoice rcnum of the book named by Prefix into the shared invoice globals: the top
    ''' record, 20 first-page lines into ivlist0(1..20), up to 60 second-page lines into
    ''' ivlist0(21..80), and the invoice's customer record.
    ''' </summary>
    Public Sub loadInvoice(ByVal Prefix As String, ByVal rcnum As Integer)
        Dim result As Integer, tred As Integer
        ' The line sets are cleared first because loadone leaves a global unchanged when a file is
        ' missing; without this, the previous invoice's lines would remain.
        For I = 0 To 19
            cleanInvline(IvBot10.line0(I))
        Next
        For I = 0 To 59
            cleanInvline(IvBot20.line0(I))
        Next

        Dim name As String = Prefix & "invtop.iv4"
        result = 0
        loadone(name, result, rcnum, 20, IvTopLn)
        name = Prefix & "invbot.iv4"
        result = 0
        ' The first-page lines share the top record's number.
        loadone(name, result, rcnum, 21, IvbotLn)

        For I = 0 To 19
            ivlist0(I + 1) = IvBot10.line0(I)
        Next

        ' The second page is read only when the page length is over 20 and the top record points
        ' to a second-page record; otherwise slots 21 to 80 are blanked.
        If Val(IvTopRec0.PageLen0) > 20 And Val(IvTopRec0.Page2recnum0) > 0 Then
            name = Prefix & "invbot2.iv4"
            result = 0

            tred = Val(IvTopRec0.Page2recnum0)
            loadone(name, result, tred, 22, Ivbot2Ln)
            For I = 0 To 59
                ivlist0(I + 21) = IvBot20.line0(I)
            Next
        Else
            For I = 0 To 59
                cleanInvline(ivlist0(I + 21))
            Next
        End If

        ' The customer comes from the main customer file, at the account number on the top record,
        ' and goes into custrec0.
        name = "ANamedata.bw1"
        tred = Val(IvTopRec0.Actnum0)
        result = 0
        loadone(name, result, tred, 10, custln)

    End Sub

    ''' <summary>
    ''' Writes ivlist0 back as invoice rcnum under Prefix, mirroring loadInvoice: the lines are
    ''' written first and the top record last.
    ''' </summary>
    Public Sub saveInvoice(ByVal Prefix As String, ByVal rcnum As Integer)

        Dim result As Integer, temp As Integer
        For I = 0 To 19
            IvBot10.line0(I) = ivlist0(I + 1)
        Next

        Dim name As String = Prefix & "invbot.iv4"
        result = 0
        ' The first-page lines always go to the record with the invoice's own number.
        saveone(name, result, rcnum, 21, IvbotLn)
        ' With 20 or fewer lines, no second-page record is written, and the top record keeps any
        ' earlier Page2recnum0.
        If Val(IvTopRec0.PageLen0) > 20 Then
            For I = 0 To 59
                IvBot20.line0(I) = ivlist0(I + 21)
            Next
            If Val(IvTopRec0.Page2recnum0) > 0 Then
                name = Prefix & "invbot2.iv4"
                result = 0
                temp = Val(IvTopRec0.Page2recnum0)
                saveone(name, result, temp, 22, Ivbot2Ln)
            Else
                name = Prefix & "invbot2.iv4"
                temp = 0
                ' With no second-page record yet, typ 23 appends one and returns its number in the
                ' shared J, which is then stored in the top record. This is why the top record is
                ' saved last.
                saveone(name, temp, J, 23, Ivbot2Ln)
                IvTopRec0.Page2recnum0 = J.ToString
            End If
        End If

        ' The top record is written with its own number and prefix.
        IvTopRec0.recordnum0 = rcnum.ToString
        IvTopRec0.IPre0 = Prefix
        name = Prefix & "invtop.iv4"
        temp = 0
        saveone(name, temp, rcnum, 20, IvTopLn)
    End Sub

    ''' <summary>
    ''' Finds the first free ledger record in NetPath plus openname and returns its number in both
    ''' rcnum and endi.
    ''' </summary>
    Public Sub FindEmptyLedRec(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal ln As Integer)
        Dim counter As Integer
        Dim lenindex As Integer

        On Error GoTo loadError
        endi = 1
        ' A missing file gives record 1.
        Dim FileToRead As New IO.FileInfo(NetPath & openname)
        If Not FileToRead.Exists Then
            rcnum = 1
            Exit Sub
        End If

        ' ReadWrite sharing lets other users keep the file open while it is scanned.
        Dim BizzFile As New IO.FileStream(NetPath & openname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, ln)
        endi = Val(BizzFile.Length) / ln
        Dim BizzReader As New IO.StreamReader(BizzFile)
        Dim chars(ln) As Char
        For lenindex = 1 To endi
            BizzReader.ReadBlock(chars, 0, ln)
            ' A record is free when its characters 6 to 8 read as zero and characters 9 and 10
            ' equal the number at the start of openname. For example, a file whose name starts
            ' with 07 takes records tagged 07.
            If Val(Mid(New String(chars), 6, 3)) = 0 And Val(Mid(New String(chars), 9, 2)) = Val(Left(openname, 2)) Then
                rcnum = lenindex
                Exit For
            End If
        Next
        ' After Exit For, lenindex is the free record. After a full loop it is one past the last,
        ' so 12 records with none free give 13, the next record to append.
        rcnum = lenindex

        endi = rcnum
        BizzReader = Nothing
        BizzFile.Close()
        Exit Sub
loadError:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If

        BizzReader = Nothing
        If Not BizzFile Is Nothing Then BizzFile.Close()
        MsgBox(openname & Str(I) & " Record could not be loaded " & Err.Description + " FindEmptyLedRec")
        endi = 0
    End Sub

    ''' <summary>
    ''' Moves PDA invoices from oldact to act. Records whose chars 6-10 match are collected into
    ''' Due(1..cnt), then each one's top record in the sync folder's 0INVTOP.IV1 (203-character
    ''' records) is rewritten. endi is 0 when the file is missing or empty.
    ''' </summary>
    Public Sub checkActNumInv(ByVal openname As String, ByRef endi As Integer, ByVal act As Integer, ByVal oldact As Integer, ByVal ln As Integer)
        Dim lenindex As Integer, counter As Integer, cnt As Integer

        On Error GoTo loadError
        If Not File.Exists(openname) Then
            endi = 0
            Exit Sub
        End If
        ' The numbered open only measures the file; it is closed again before the stream opens.
        FileOpen(2, openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0")
        If endi = 0 Then
            FileClose(2)
            Exit Sub
        End If
        FileClose(2)
        endi = 1
        Dim BizzFile As New IO.FileStream(openname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, ln)
        endi = Val(BizzFile.Length) / ln
        ' Due can hold every record, so any number of matches fits; the matches fill Due(1) to
        ' Due(cnt).
        ReDim Due(endi)
        Dim BizzReader As New IO.StreamReader(BizzFile)
        Dim chars(ln) As Char
        For lenindex = 1 To endi
            ' Finds the invoices that still carry the old account number.
            BizzReader.ReadBlock(chars, 0, ln)
            ' Characters 6 to 10 hold the account number.
            If Val(Mid(New String(chars), 6, 5)) = oldact Then
                cnt = cnt + 1
                Due(cnt) = lenindex
            End If
        Next
        ' The reader is closed before any rewrite. When openname is the sync top file, as
        ' pdaLoadcust passes it, saveNoPath's read-write lock on the same file would otherwise
        ' fail.
        BizzReader = Nothing
        BizzFile.Close()
        For lenindex = 1 To cnt
            ' Sets the new account number on the invoices that need to be synced to the Pda.
            loadNoPath(Trim(Syncfile0.Syncpath0) & "0INVTOP.IV1", 0, Due(lenindex), 3, pdatopln)
            pdaTOPREC0.act0 = act.ToString
            saveNoPath(Trim(Syncfile0.Syncpath0) & "0INVTOP.IV1", 0, Due(lenindex), 3, pdatopln)
        Next
        Exit Sub
loadError:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        BizzReader = Nothing
        If Not BizzFile Is Nothing Then BizzFile.Close()
        FileClose(2)

        MsgBox(openname & Str(I) & " Record could not be loaded " & Err.Description + " LOADInvDueTotals")
        endi = 0
    End Sub

    ' loads the file "openname" and places all the lines that have a tick in the sold field
    Public Sub findInvToSync(ByVal openname As String, ByRef endi As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim lenindex As Integer, counter As Integer
        On Error GoTo loadError
        ' Fills taglist(1..tagListTop) with the numbers of the records chosen by typ. A missing or
        ' empty file returns endi 0 and leaves taglist and tagListTop as they were.
        If Not File.Exists(openname) Then
            endi = 0
            Exit Sub
        End If
        FileOpen(2, openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0")
        If endi = 0 Then
            FileClose(2)
            Exit Sub
        End If
        FileClose(2)
        endi = 1
        Dim BizzFile As New IO.FileStream(openname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, ln)
        endi = Val(BizzFile.Length) / ln
        Dim BizzReader As New IO.StreamReader(BizzFile)
        Dim chars(ln) As Char
        ' taglist is sized to the record count, and tagListTop restarts at 0.
        ReDim taglist(endi)
        tagListTop = 0
        For lenindex = 1 To endi
            BizzReader.ReadBlock(chars, 0, ln)
            If typ = 1 Then
                ' typ 1 picks records whose character 197 is 1.
                If Val(Mid(New String(chars), 197, 1)) = "1" Then
                    tagListTop = tagListTop + 1
                    taglist(tagListTop) = lenindex
                End If
            End If
            If typ = 2 Then
                ' typ 2 picks records marked Sync at characters 500 to 504 whose characters 505
                ' and 506 match the current user. A Sync record whose character 7 is P is refused
                ' with a message showing the text at 26 to 65 and the invoice number, and it is
                ' not tagged.
                If Trim(Mid(New String(chars), 500, 5)) = "Sync" And Trim(Mid(New String(chars), 7, 1)) = "P" Then
                    MsgBox("Sorry Paid Invoices can not be up-loaded to the PDA." & Chr(13) & Mid(New String(chars), 26, 40) + " " + Pre + lenindex.ToString)
                Else
                    If Trim(Mid(New String(chars), 500, 5)) = "Sync" And Val(Mid(New String(chars), 505, 2)) = usernum Then
                        tagListTop = tagListTop + 1
                        taglist(tagListTop) = lenindex
                    End If
                End If

            End If
        Next
        BizzReader = Nothing
        BizzFile.Close()
        Exit Sub
loadError:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        BizzReader = Nothing
        If Not BizzFile Is Nothing Then BizzFile.Close()
        FileClose(2)

        MsgBox(openname & Str(I) & " Record could not be loaded " & Err.Description + " LOADInvDueTotals")
        endi = 0
    End Sub
    ''' <summary>
    ''' Chooses and reserves the record for a new invoice in NetPath plus openname, returning it in
    ''' rcnum, or 0 when the book is full. To reserve the record, it writes the current IvTopRec0
    ''' there with the record number and locktag 1.
    ''' </summary>
    Public Sub FindEmptyInvoice(ByVal openname As String, ByVal endi As Integer, ByRef rcnum As Integer, ByVal ln As Integer)
        Dim cnt As Integer
        Dim itopfile As InvTop

        On Error GoTo loaderror

        ' endi is passed ByVal, so the count found here never reaches the caller.
        FileOpen(1, NetPath + openname, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        ' An empty file has record 1 written at once.
        If endi = 0 Then
            ' There is no invoice file.
            rcnum = 1
            IvTopRec0.recordnum0 = "00001"
            IvTopRec0.locktag0 = "1"
            FilePut(1, IvTopRec0, rcnum)
            FileClose(1)
            Exit Sub

        End If
        If endi - 20 < 1 Then J = 1 Else J = endi - 20
        For I = J To endi
            ' Looks at the last 20 invoice files to see if there are any vacant
            FileGet(1, itopfile, I)
            ' A record can be reused only when its name reads * DELETED * in any letter case and
            ' its locktag is 0.
            If UCase(Trim(itopfile.name0)) = "* DELETED *" And itopfile.locktag0 = "0" Then
                rcnum = I
                ' The message shows the first letter of openname followed by the record number,
                ' such as A12 for record 12 of a file whose name starts with A.
                MsgBox("A Deleted Invoice was found in the last 20 Invoices!" & Chr(13) & "The new Invoice will be saved to " & Mid(openname, 1, 1) & rcnum.ToString, MsgBoxStyle.Information, "Save New Invoice")
                IvTopRec0.recordnum0 = Format(rcnum, "00000")
                IvTopRec0.locktag0 = "1"
                FilePut(1, IvTopRec0, rcnum)
                FileClose(1)
                Exit Sub
            End If
        Next
        ' When the count has reached InvPerBook0, nothing is written, and rcnum 0 signals a full
        ' book.
        If endi >= Val(AllSetup0.InvPerBook0) Then
            rcnum = 0
            FileClose(1)
            Exit Sub
        End If
        ' Otherwise the invoice is appended after the last record.
        rcnum = endi + 1
        IvTopRec0.recordnum0 = Format(rcnum, "00000")
        IvTopRec0.locktag0 = "1"
        FilePut(1, IvTopRec0, rcnum)
        FileClose(1)
        Exit Sub
loaderror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            cnt = cnt + 1
            If cnt = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be loaded " & Str(Err.Number) & " - " & Err.Description + " FindEmptyInvoice")
    End Sub

    ''' <summary>
    ''' Loads every part record of NetPath plus openname into part0(1..n) and returns n in endi;
    ''' index 0 is not used.
    ''' </summary>
    Public Sub LOADpartFile(ByVal openname As String, ByRef endi As Integer, ByVal ln As Integer)
        Dim ln2 As Integer, counter As Integer, lenindex As Integer
        On Error GoTo loaderror
        If Not File.Exists(NetPath + openname) Then
            endi = 0
            ' With no file, part0 and parttemp0 get indexes 0 to 500 and endi is 0.
            ReDim part0(500)
            ReDim parttemp0(500)
            Exit Sub
        End If
        FileOpen(2, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0")
        If endi = 0 Then
            FileClose(2)
            ReDim part0(500)
            ReDim parttemp0(500)
            Exit Sub
        End If
        FileClose(2)
        endi = 1
        Dim BizzFile As New IO.FileStream(NetPath + openname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, ln)
        ln2 = BizzFile.Length / ln
        ' Both arrays get 500 slots beyond the records read, which leaves room for additions.
        ReDim part0(ln2 + 500)
        ReDim parttemp0(ln2 + 500)
        Dim BizzReader As New IO.StreamReader(BizzFile)
        Dim chars(ln) As Char
        For lenindex = 1 To ln2
            BizzReader.ReadBlock(chars, 0, ln)
            Dim readChar As String = New String(chars)
            ' The first five characters of each record are skipped; the record number comes from
            ' its position instead.
            part0(lenindex).recordNum0 = Trim(Format(lenindex, "####0"))
            part0(lenindex).groupNam0 = Mid(readChar, 6, 15)
            part0(lenindex).partnum0 = Mid(readChar, 21, 15)
            part0(lenindex).partname0 = Mid(readChar, 36, 45)
            part0(lenindex).catalogNum0 = Mid(readChar, 81, 20)
            part0(lenindex).LinkPartNum0 = Mid(readChar, 101, 15)
            part0(lenindex).LinkPartQut0 = Mid(readChar, 116, 6)
            part0(lenindex).LinkPartrecnum0 = Mid(readChar, 122, 5)
            part0(lenindex).minstk0 = Mid(readChar, 127, 1)
            part0(lenindex).Points0 = Mid(readChar, 128, 1)
            part0(lenindex).Musthave0 = Mid(readChar, 129, 1)
            part0(lenindex).Build0 = Mid(readChar, 130, 1)
            part0(lenindex).AskQut0 = Mid(readChar, 131, 1)
            part0(lenindex).AskPrice0 = Mid(readChar, 132, 1)
            part0(lenindex).AskDiscount0 = Mid(readChar, 133, 1)
            part0(lenindex).AskCostAt0 = Mid(readChar, 134, 1)
            part0(lenindex).buy0 = Mid(readChar, 135, 10)
            part0(lenindex).cost0 = Mid(readChar, 145, 10)
            part0(lenindex).tax0 = Mid(readChar, 155, 4)
            part0(lenindex).wholeSale0 = Mid(readChar, 159, 10)
            part0(lenindex).Bulk0 = Mid(readChar, 169, 10)
            part0(lenindex).Trade0 = Mid(readChar, 179, 10)
            ' Retail is normalised to five whole digits and two to four decimals, so 12.5 becomes
            ' 00012.50.
            part0(lenindex).Retail0 = Format(Val(Mid(readChar, 189, 10)), "00000.00##")
            part0(lenindex).RollBackCode0 = Mid(readChar, 199, 3)
            part0(lenindex).RBPoints0 = Mid(readChar, 202, 1)
            part0(lenindex).buy20 = Mid(readChar, 203, 10)
            part0(lenindex).cost20 = Mid(readChar, 213, 10)
            part0(lenindex).wholeSale20 = Mid(readChar, 223, 10)
            part0(lenindex).bulk20 = Mid(readChar, 233, 10)
            part0(lenindex).Trade20 = Mid(readChar, 243, 10)
            part0(lenindex).Retail20 = Mid(readChar, 253, 10)
            part0(lenindex).PerPack0 = Mid(readChar, 263, 6)
            part0(lenindex).NormHeld0 = Mid(readChar, 269, 6)
            part0(lenindex).ReOrderAt0 = Mid(readChar, 275, 6)
            part0(lenindex).Stock0 = Mid(readChar, 281, 8)
            part0(lenindex).OnOrder0 = Mid(readChar, 289, 6)
            part0(lenindex).PartDate0 = Mid(readChar, 295, 5)
            part0(lenindex).SuppAct0 = Mid(readChar, 300, 5)
            part0(lenindex).AddValInStock0 = Mid(readChar, 305, 1)
            part0(lenindex).TaxBeforMarkup0 = Mid(readChar, 306, 1)
            part0(lenindex).categoryNum0 = Mid(readChar, 307, 3)
            part0(lenindex).TempTag0 = Mid(readChar, 310, 1)
            part0(lenindex).NoPrint0 = Mid(readChar, 311, 1)
            part0(lenindex).Documents0 = Mid(readChar, 312, 1)
            part0(lenindex).partpict0 = Mid(readChar, 313, 35)
            part0(lenindex).bin0 = Mid(readChar, 348, 6)
            part0(lenindex).Hire0 = Mid(readChar, 354, 1)
            part0(lenindex).backord0 = Mid(readChar, 355, 6)
            part0(lenindex).oldStock0 = Mid(readChar, 361, 6)
            part0(lenindex).partnote0 = Mid(readChar, 367, 50)
        Next
        BizzReader = Nothing
        BizzFile.Close()
        ' endi becomes the record count only after every record has been parsed.
        endi = ln2
        Exit Sub
loaderror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        BizzReader = Nothing
        If Not BizzFile Is Nothing Then BizzFile.Close()
        FileClose(2)
        MsgBox("A Stock book has not been Selected " & openname & Str(lenindex) & "OR a Record could not be loaded " & Err.Description)
        endi = 0
    End Sub

    ' Loads the file listed in openname into the category, user, deposit or bank array.
    Public Sub LOADFile(ByVal openname As String, ByRef endi As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim counter As Integer
        On Error GoTo loaderror
        endi = 1
        FileOpen(1, NetPath & openname, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        ' Adds Blank records if the file is empty
        If typ = 2 And endi < 150 Then
            ' Any count under 150, not only zero, rewrites records 1 to 150 with default
            ' categories and returns without reading. Existing records in that range are
            ' overwritten, and endi keeps the count found before.
            For I = 1 To 150
                ' Str puts a leading space before the number, which Trim removes before padding,
                ' so 7 becomes 007.
                cat0(I).catrec0 = Right("000" & Trim(Str(I)), 3)
                cat0(I).catnam0 = "XXX" & Space(22)
                cat0(I).catgroup0 = "2"
                cat0(I).catper0 = "  0"
                cat0(I).Field10 = "   "
                cat0(I).Field20 = "   "
                cat0(I).Field30 = "   "
                cat0(I).Field40 = "   "
                cat0(I).tag0 = "0"
                FilePut(1, cat0(I), I)
            Next
            FileClose(1)
            Exit Sub
        End If
        ' The same rule applies to banks, with 20 records.
        If typ = 8 And endi < 20 Then
            For I = 1 To 20
                bank0(I).bankname0 = "Bank"
                bank0(I).banklastchq0 = "0 "
                bank0(I).bankactnum0 = "0"
                bank0(I).reconlock0 = "0"
                bank0(I).bankspare0 = " "
                bank0(I).Expiry0 = " "
                bank0(I).cardname0 = " "
                FilePut(1, bank0(I), I)
            Next
            FileClose(1)
            Exit Sub
        End If
        If typ = 4 Then
            ' An empty user file gets 50 blank users numbered 01 to 50. endi stays 0, so the loop
            ' below reads nothing and User0 keeps the written values. A non-empty file is always
            ' read as 50 users, whatever its length.
            If endi = 0 Then
                For I = 1 To 50
                    User0(I).userNum0 = Format(I, "00")
                    User0(I).username0 = Space(14)
                    User0(I).userEmail0 = Space(50)
                    User0(I).userpin0 = Space(4)
                    FilePut(1, User0(I), I)
                Next
            Else
                endi = 50

            End If
        End If
        For I = 1 To endi
            If typ = 2 Then
                FileGet(1, cat0(I), I)
            End If
            If typ = 4 Then
                FileGet(1, User0(I), I)
            End If
            If typ = 7 Then
                FileGet(1, deposit0(I), I)
            End If
            If typ = 8 Then
                FileGet(1, bank0(I), I)
            End If
        Next
        FileClose(1)
        Exit Sub
loaderror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        FileClose(1)
        MsgBox(openname & Str(I) & " Record could not be loaded " & Str(Err.Number) & Err.Description + " loadfiles")
        endi = 0
    End Sub

    ''' <summary>
    ''' Stores custrec0 as a new customer in NetPath plus openname, returning its record number in
    ''' rcnum and updating custaray0.
    ''' </summary>
    Public Sub Savenewcust(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal ln As Integer)
        Dim counter As Integer
        On Error GoTo saveerror

        FileOpen(1, NetPath + openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        rcnum = 0

        ' Record 1 is never reused. A slot counts as free only when it is blank both in custaray0
        ' and on disk, which catches a record filled by another user since the array was loaded.
        For I = 2 To endi
            If Trim(custaray0(I).name0) = "" Then
                FileGet(1, CHECKcust0, I)
                If Trim(CHECKcust0.name0) = "" Then
                    rcnum = I
                    Exit For
                End If
            End If
        Next

        If rcnum = 0 Then
            ' An empty file counts as one record, so the first new customer goes to record 2. With
            ' 10 records and none free, rcnum and endi both become 11.
            If endi = 0 Then endi = 1
            rcnum = endi + 1
            endi = endi + 1
            ' The limit is checked after the increment, so the file holds at most 20000 records.
            ' On the next add, endi returns 0, the signal that pdaLoadcust tests.
            If endi > 20000 Then
                MsgBox("Customer & Suppliers File is FULL 20000 only")
                FileClose(1)
                endi = 0
                Exit Sub
            End If
        End If


        ' The customer number is the zero-padded record number, such as 00011.
        custrec0.custnum0 = Trim(Format(rcnum, "00000"))

        ' custaray0 must have room for rcnum; Loadcust leaves 50 spare slots.
        custaray0(rcnum) = custrec0
        FilePut(1, custrec0, rcnum)
        FileClose(1)
        Exit Sub
saveerror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Save New Cust Record could not be saved " & Str(Err.Number) & " - " & Err.Description)
    End Sub
    ''' <summary>
    ''' Loads every customer in NetPath plus openname into custaray0(1..n), returning n in endi. On
    ''' success, slot 1 is replaced with a cash customer built in code.
    ''' </summary>
    Public Sub Loadcust(ByVal openname As String, ByRef endi As Integer, ByVal ln As Integer)
        Dim counter As Integer
        On Error GoTo loaderror
        FileOpen(2, NetPath + openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0")
        ' With fewer than two records, the file is neither read nor written; only the cash
        ' customer is built in memory, and endi is 1.
        If endi < 2 Then
            FileClose(2)
            ReDim custaray0(endi + 50)
            ClearcustRecord()
            custrec0.custnum0 = "1"
            custrec0.name0 = "Cash Customer"
            custrec0.rate0 = "R"
            custrec0.term0 = "5"
            custrec0.md0 = "D"
            custaray0(1) = custrec0
            MsgBox("Starting a new customer file", MsgBoxStyle.Information + MsgBoxStyle.SystemModal, "Invoicing")
            endi = 1

            Exit Sub
        End If

        FileClose(2)
        endi = 1
        Dim BizzFile As New IO.FileStream(NetPath & openname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, ln)
        endi = Val(BizzFile.Length) / ln
        Dim BizzReader As New IO.StreamReader(BizzFile)
        ' Fifty spare slots follow the loaded customers for Savenewcust to fill.
        ReDim custaray0(endi + 50)
        Dim chars(ln) As Char
        For I = 1 To endi
            BizzReader.ReadBlock(chars, 0, ln)
            Dim readChar As String = New String(chars)
            ' The first five characters of each record are skipped; the customer number comes from
            ' the position.
            custaray0(I).custnum0 = Trim(Format(I, "00000"))
            custaray0(I).name0 = Mid(readChar, 6, 40)
            custaray0(I).first0 = Mid(readChar, 46, 15)
            custaray0(I).contact0 = Mid(readChar, 61, 30)
            custaray0(I).add0 = Mid(readChar, 91, 40)
            custaray0(I).city0 = Mid(readChar, 131, 30)
            custaray0(I).post0 = Mid(readChar, 161, 8)
            custaray0(I).ph0 = Mid(readChar, 169, 14)
            custaray0(I).fax0 = Mid(readChar, 183, 14)
            custaray0(I).MOB0 = Mid(readChar, 197, 14)
            custaray0(I).term0 = Mid(readChar, 211, 2)
            custaray0(I).spare10 = Mid(readChar, 213, 16)
            custaray0(I).code0 = Mid(readChar, 229, 16)
            custaray0(I).pointYN0 = Mid(readChar, 245, 1)
            custaray0(I).pointBAL0 = Mid(readChar, 246, 14)
            custaray0(I).lastinv0 = Mid(readChar, 260, 6)
            custaray0(I).lastdate0 = Mid(readChar, 266, 10)
            custaray0(I).rate0 = Mid(readChar, 276, 1)
            custaray0(I).md0 = Mid(readChar, 277, 1)
            custaray0(I).credact0 = Mid(readChar, 278, 15)
            custaray0(I).taxnum0 = Mid(readChar, 293, 14)
            custaray0(I).serday0 = Mid(readChar, 307, 3)
            custaray0(I).email0 = Mid(readChar, 310, 48)
            custaray0(I).LINK0 = Mid(readChar, 358, 5)
            custaray0(I).add2Tag0 = Mid(readChar, 363, 1)
            custaray0(I).Dadd0 = Mid(readChar, 364, 40)
            custaray0(I).Dcity0 = Mid(readChar, 404, 30)
            custaray0(I).Dpost0 = Mid(readChar, 434, 8)
            custaray0(I).locktag0 = Mid(readChar, 442, 1)
            custaray0(I).doc0 = Mid(readChar, 443, 1)
            custaray0(I).ccat0 = Mid(readChar, 444, 3)
            custaray0(I).ActToPay0 = Mid(readChar, 447, 1)
            custaray0(I).ActType0 = Mid(readChar, 448, 1)
            custaray0(I).spare0 = Mid(readChar, 449, 15)

        Next
        'Gets and fills the cash customer record.
        ClearcustRecord()
        ' This replaces whatever record 1 held on disk, and custrec0 still holds the cash customer
        ' after the call.
        custrec0.name0 = "*** Cash Customer ***"
        custrec0.rate0 = "R"
        custrec0.term0 = "5"
        custrec0.md0 = "D"
        custrec0.custnum0 = Trim(Format(1, "00000"))
        custaray0(1) = custrec0
        BizzReader = Nothing
        BizzFile.Close()
        Exit Sub
loaderror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        BizzReader = Nothing
        If Not BizzFile Is Nothing Then BizzFile.Close()
        FileClose(2)
        MsgBox(openname & Str(I) & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub

    ' Loads the file listed in openname into the cust array.
    Public Sub pdaLoadcust(ByVal openname As String, ByRef endi As Integer, ByVal ln As Integer)
        Dim recContents As String, lenindex As Integer, counter As Integer, savedEndi As Integer
        On Error GoTo loaderror
        ' openname is the full path of the PDA customer file, whose layout, written by
        ' CustRecToString, differs from the main file's.
        FileOpen(2, openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0")
        ' With fewer than two PDA records, only slot 1 is reset to the cash customer; custaray0 is
        ' not resized.
        If endi < 2 Then
            FileClose(2)
            ClearcustRecord()
            custrec0.custnum0 = "1"
            custrec0.name0 = "Cash Customer"
            custrec0.rate0 = "R"
            custrec0.term0 = "5"
            custrec0.md0 = "D"
            custaray0(1) = custrec0
            MsgBox("No PDA customer file Found", MsgBoxStyle.Information + MsgBoxStyle.SystemModal, "Invoicing")
            endi = 1
            Exit Sub
        End If
        FileClose(2)
        endi = 1
        Dim BizzFile As New IO.FileStream(openname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, ln)
        endi = Val(BizzFile.Length) / ln
        Dim BizzReader As New IO.StreamReader(BizzFile)
        Dim chars(ln) As Char
        For lenindex = 1 To endi
            BizzReader.ReadBlock(chars, 0, ln)
            recContents = New String(chars)
            ' Character 416 is the change flag. 0 means the customer is untouched on the PDA and
            ' the record is skipped, 2 means an edited customer, and any other positive value
            ' means a new one.
            If Val(Mid(recContents, 416, 1)) > 0 Then
                ClearcustRecord()
                custrec0.custnum0 = Trim(Format(lenindex, "00000"))
                custrec0.name0 = Mid(recContents, 6, 40)
                custrec0.first0 = Mid(recContents, 46, 15)
                custrec0.contact0 = Mid(recContents, 61, 30)
                custrec0.add0 = Mid(recContents, 91, 40)
                custrec0.city0 = Mid(recContents, 131, 30)
                custrec0.post0 = Mid(recContents, 161, 8)
                custrec0.ph0 = Mid(recContents, 169, 14)
                custrec0.fax0 = Mid(recContents, 183, 14)
                custrec0.MOB0 = Mid(recContents, 197, 14)
                custrec0.term0 = Mid(recContents, 211, 2)
                custrec0.spare10 = Mid(recContents, 213, 16)
                custrec0.code0 = Mid(recContents, 229, 16)
                custrec0.lastinv0 = Mid(recContents, 245, 5)
                custrec0.lastdate0 = Mid(recContents, 250, 10)
                custrec0.rate0 = Mid(recContents, 260, 1)
                custrec0.md0 = Mid(recContents, 261, 2)
                custrec0.taxnum0 = Mid(recContents, 263, 12)
                custrec0.serday0 = Mid(recContents, 275, 3)
                custrec0.email0 = Mid(recContents, 278, 48)
                custrec0.LINK0 = Mid(recContents, 326, 5)
                custrec0.add2Tag0 = Mid(recContents, 331, 1)
                custrec0.Dadd0 = Mid(recContents, 332, 40)
                custrec0.Dcity0 = Mid(recContents, 372, 30)
                custrec0.Dpost0 = Mid(recContents, 402, 8)
                ' An edit replaces the main record only when the user answers Yes. Fields the PDA
                ' record lacks (points, credit account, lock, documents, category and account
                ' type) are copied from the current custaray0 entry before it is saved at the same
                ' number.
                If Val(Mid(recContents, 416, 1)) = 2 Then
                    If MsgBox(custrec0.name0 + Chr(13) + custrec0.add0 + Chr(13) + custrec0.city0 + Chr(13) + "THE ABOVE CONTACT HAS CHANGED" + Chr(13) + "Press Yes to Keep Changers", MsgBoxStyle.Question + MsgBoxStyle.YesNo, custaray0(lenindex).name0) = MsgBoxResult.Yes Then
                        custrec0.pointYN0 = custaray0(lenindex).pointYN0
                        custrec0.pointBAL0 = custaray0(lenindex).pointBAL0
                        custrec0.credact0 = custaray0(lenindex).credact0
                        custrec0.locktag0 = custaray0(lenindex).locktag0
                        custrec0.doc0 = custaray0(lenindex).doc0
                        custrec0.ccat0 = custaray0(lenindex).ccat0
                        custrec0.ActToPay0 = custaray0(lenindex).ActToPay0
                        custrec0.ActType0 = custaray0(lenindex).ActType0
                        custaray0(lenindex) = custrec0
                        saveone("ANamedata.bw1", custendi, lenindex, 10, custln)
                    End If
                Else
                    ' A copy of custendi is passed so that a full file does not zero custendi.
                    savedEndi = custendi
                    Savenewcust("ANamedata.bw1", savedEndi, custrecnum, custln)
                    If savedEndi = 0 Then
                        MsgBox("file full 20000 records")
                        BizzFile.Close()
                        Exit Sub
                    End If
                    custendi = savedEndi
                    ' A new customer also gets a blank 256-character memo and a blank
                    ' 2000-character note at its new number.
                    memo0.TextMemo0 = Space(256)
                    saveone("ANameMemo.bw1", 0, custrecnum, 11, 256)

                    notes0.TextNotes0 = Space(2000)
                    saveone("ANameNote.bw1", 0, custrecnum, 12, 2000)
                    ' If the main file placed the customer at a different number from the PDA's,
                    ' the PDA invoices are moved over. For example, PDA customer 120 stored at
                    ' free slot 97 has its invoices changed from 120 to 97.
                    If custrecnum <> lenindex Then
                        checkActNumInv(Trim(Syncfile0.Syncpath0) & "0INVTOP.IV1", 0, custrecnum, lenindex, pdatopln)
                    End If
                End If
            End If

        Next
        'Gets and fills the cash customer record.
        ClearcustRecord()
        custrec0.name0 = "*** Cash Customer ***"
        custrec0.rate0 = "R"
        custrec0.term0 = "5"
        custrec0.md0 = "D"
        custrec0.custnum0 = Trim(Format(1, "00000"))
        custaray0(1) = custrec0
        BizzReader = Nothing
        BizzFile.Close()
        Exit Sub
loaderror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If

        End If
        BizzReader = Nothing
        If Not BizzFile Is Nothing Then BizzFile.Close()
        FileClose(2)
        MsgBox(openname & Str(lenindex) & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub

    ''' <summary>
    ''' Rewrites the PDA customer file from custaray0(1..custendi), one CustRecToString record per
    ''' customer with no separators. The endi argument is not the count used.
    ''' </summary>
    Public Sub pdasavecust(ByVal openname As String, ByRef endi As Integer, ByVal ln As Integer)
        Dim lenindex As Integer, counter As Integer
        On Error Resume Next
        ' The old file is deleted first with errors ignored, so a missing file causes no failure,
        ' and the new file starts empty.
        Kill(openname)
        On Error GoTo loaderror
        endi = 1
        Dim BizzFile As New IO.FileStream(openname, IO.FileMode.OpenOrCreate, IO.FileAccess.Write, IO.FileShare.Read, ln)
        Using BizzWriter As New IO.StreamWriter(BizzFile)
            For lenindex = 1 To custendi
                ' Seeking zero from the current position leaves the stream where it is.
                BizzFile.Seek(0, IO.SeekOrigin.Current)
                ' custrec0 is overwritten and ends up holding the last customer.
                custrec0 = custaray0(lenindex)
                CustRecToString()
                BizzWriter.Write(savestruct0.pdacust0)
            Next
            BizzWriter.Close()
            BizzFile.Close()
        End Using
        Exit Sub
loaderror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If
        End If

        If Not BizzFile Is Nothing Then BizzFile.Close()
        MsgBox(openname & Str(I) & " Record could not be loaded " & Err.Description)
        endi = 0

    End Sub
    ''' <summary>
    ''' Writes part0(1..endi) to two parallel PDA files under pathto: the Part1RecToString string
    ''' goes to openname and the Part2RecToString string to openname2, so record n in both files is
    ''' part n.
    ''' </summary>
    Public Sub pdasaveparts(ByVal pathto As String, ByVal openname As String, ByVal openname2 As String, ByRef endi As Integer, ByVal ln As Integer, ByVal ln2 As Integer)
        Dim lenindex As Integer, counter As Integer

        ' A zero count returns before deleting, so the existing PDA files are kept.
        If endi = 0 Then Exit Sub
        On Error Resume Next
        Kill(pathto + openname)
        Kill(pathto + openname2)
        On Error GoTo loaderror
        Dim BizzFile As New IO.FileStream(pathto + openname, IO.FileMode.OpenOrCreate, IO.FileAccess.Write, IO.FileShare.Read, ln)
        Dim BizzFile2 As New IO.FileStream(pathto + openname2, IO.FileMode.OpenOrCreate, IO.FileAccess.Write, IO.FileShare.Read, ln2)
        Using BizzWriter1 As New IO.StreamWriter(BizzFile)
            Using BizzWriter2 As New IO.StreamWriter(BizzFile2)
                For lenindex = 1 To endi
                    BizzFile.Seek(0, IO.SeekOrigin.Current)
                    BizzFile2.Seek(0, IO.SeekOrigin.Current)
                    ' partrec0 is overwritten and ends up holding the last part.
                    partrec0 = part0(lenindex)
                    Part1RecToString()
                    BizzWriter1.Write(savestruct0.part10)
                    Part2RecToString()
                    BizzWriter2.Write(savestruct0.part20)
                Next
                BizzWriter1.Close()
                BizzWriter2.Close()
                BizzFile.Close()
                BizzFile2.Close()
            End Using
        End Using
        Exit Sub
loaderror:
        If Err.Number = 70 Or Err.Number = 75 Then
            Threading.Thread.Sleep(1000)
            counter = counter + 1
            If counter = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.RetryCancel + MsgBoxStyle.SystemModal, "File Locked") = MsgBoxResult.Retry Then
                    Resume
                End If
            Else
                Resume
            End If
        End If
        If Not BizzFile Is Nothing Then BizzFile.Close()
        If Not BizzFile2 Is Nothing Then BizzFile2.Close()
        MsgBox(openname & Str(I) & " Record could not be loaded " & Err.Description)
        endi = 0

    End Sub
    ''' <summary>
    ''' Builds savestruct0.pdacust0 from custrec0 as one 416-character fixed-width record in the
    ''' layout that pdaLoadcust reads.
    ''' </summary>
    Public Sub CustRecToString()
        With savestruct0
            ' Each field is padded with spaces and then cut to its width, so a name of Smith fills
            ' 40 characters and a 50-character email keeps its first 48. Six spaces fill positions
            ' 410 to 415, and the closing 0 sits at 416, the change flag that pdaLoadcust tests,
            ' so an exported customer reads back as unchanged.
            .pdacust0 = Mid(custrec0.custnum0 & Space(5), 1, 5) & Mid(custrec0.name0 & Space(40), 1, 40) & Mid(custrec0.first0 & Space(15), 1, 15) & _
                Mid(custrec0.contact0 & Space(30), 1, 30) & Mid(custrec0.add0 & Space(40), 1, 40) & Mid(custrec0.city0 & Space(30), 1, 30) & _
                Mid(custrec0.post0 & Space(8), 1, 8) & Mid(custrec0.ph0 & Space(14), 1, 14) & Mid(custrec0.fax0 & Space(14), 1, 14) & _
                Mid(custrec0.MOB0 & Space(14), 1, 14) & Mid(custrec0.term0 & Space(2), 1, 2) & Mid(custrec0.spare10 & Space(16), 1, 16) & _
                Mid(custrec0.code0 & Space(16), 1, 16) & Mid(custrec0.lastinv0 & Space(5), 1, 5) & Mid(custrec0.lastdate0 & Space(10), 1, 10) & _
                Mid(custrec0.rate0 & Space(1), 1, 1) & Mid(custrec0.md0 & Space(2), 1, 2) & Mid(custrec0.taxnum0 & Space(12), 1, 12) & _
                Mid(custrec0.serday0 & Space(3), 1, 3) & Mid(custrec0.email0 & Space(48), 1, 48) & Mid(custrec0.LINK0 & Space(5), 1, 5) & _
                Mid(custrec0.add2Tag0 & Space(1), 1, 1) & Mid(custrec0.Dadd0 & Space(40), 1, 40) & _
                Mid(custrec0.Dcity0 & Space(30), 1, 30) & Mid(custrec0.Dpost0 & Space(8), 1, 8) & Space(6) & "0"
        End With
    End Sub
    ''' <summary>
    ''' Sets NetPath to pathnew when that folder holds catnames.fil; otherwise it asks the user and
    ''' either falls back to the current directory or ends the program.
    ''' </summary>
    Public Sub LoadNetPath(ByVal pathnew As String)
        On Error GoTo pathError
        pathnew = Trim(pathnew)
        ' A trailing backslash is added so file names can be joined directly, turning X:\shared
        ' into X:\shared\.
        If Right(pathnew, 1) <> "\" Then pathnew = pathnew + "\"
        Dim fileToRead As New IO.FileInfo(pathnew + "catnames.fil")
        ' With no catnames.fil, NetPath is cleared and control runs on into the handler below, the
        ' same prompt that a runtime error reaches.
        If Not fileToRead.Exists Then
            NetPath = ""
        Else
            NetPath = pathnew
            If Trim(NetPath) = "" Then
                NetPath = CurDir() + "\"

            End If
            Exit Sub
        End If
pathError:
        ' Reset closes every file opened with FileOpen.
        Reset()
        ' Answering No ends the program at once.
        If MsgBox(NetPath & Chr(13) & "Files were not found or Network not found. " & Chr(13) & "Press YES to fix or change" + Chr(13) + "Press NO to exit", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "Invalid Path or Network Path") <> MsgBoxResult.Yes Then
            End
        End If
        MsgBox("Network path has been set but not saved to the GarroNex Folder " & Chr(13) & CurDir() & Chr(13) + "PLEASE Check Company Setups.", MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
        ' Answering Yes continues with the current directory as NetPath.
        NetPath = CurDir() + "\"
    End Sub

    ''' <summary>
    ''' Loads PDA invoice recnum from the sync folder: the top record, the bottom record at the same
    ''' number, and either the second page the bottom record points to or a cleared second page.
    ''' </summary>
    Public Sub pdaloadInvoice(ByVal recnum As Integer)
        Dim name As String = Trim(Syncfile0.Syncpath0) & "0INVTOP.IV1"
        Dim result As Integer = 0
        pdaLoadOne(name, result, recnum, 3, pdatopln)
        ' jobnum is the last three characters of the trimmed job field, and jobpre is the
        ' character before them, so job XB042 gives 042 and B.
        jobnum = Right(Trim(pdaTOPREC0.job0), 3)
        jobpre = Mid(Right(Trim(pdaTOPREC0.job0), 4), 1, 1)
        name = Trim(Syncfile0.Syncpath0) & "0INVBOT.IV1"
        result = 0
        pdaLoadOne(name, result, recnum, 4, pdabotln)

        ' A second page is read only when the bottom record points to one.
        If Val(pdaINVBOT0.page20) > 0 Then
            name = Trim(Syncfile0.Syncpath0) & "0INVBOT2.IV1"
            result = 0
            pdaLoadOne(name, result, Val(pdaINVBOT0.page20), 5, pdabot2ln)
        Else
            pdaInvBot2Clear()
        End If
    End Sub

    ''' <summary>
    ''' Writes PDA invoice recnum back to the sync folder. The second page is settled first, so the
    ''' bottom record, saved last, carries the right page20.
    ''' </summary>
    Public Sub pdaSaveInvoice(ByVal recnum As Integer)
        Dim result As Integer = 0, temp As Integer
        Dim name As String
        ' A zero page length is stored as 1.
        If Val(pdaINVBOT0.pagelen0) = 0 Then
            pdaINVBOT0.pagelen0 = "1"
        End If
        ' The invoice has shrunk to one page. The old second-page record is cleared, marked with
        ' ######## in its first line and written back, then released by setting page20 to 0.
        ' GetSaveLoc with typ 2 treats a record whose third character is # as free.
        If Val(pdaINVBOT0.page20) > 0 And Val(pdaINVBOT0.pagelen0) < 21 Then
            pdaInvBot2Clear()
            result = Val(pdaINVBOT0.page20)
            pdainvbot20.page2List0(0).ipartfile0 = "########"
            name = Trim(Syncfile0.Syncpath0) & "0INVBOT2.IV1"
            temp = 0
            saveNoPath(name, temp, result, 5, pdabot2ln)
            pdaINVBOT0.page20 = "0"
        Else
            ' A new second page takes the record GetSaveLoc returns, either a free one or the next
            ' one, and that number is stored in page20 before the write.
            If Val(pdaINVBOT0.pagelen0) > 20 And Val(pdaINVBOT0.page20) = 0 Then
                GetSaveLoc(Trim(Syncfile0.Syncpath0) & "0INVBOT2.IV1", result, 2, pdabot2ln)
                pdaINVBOT0.page20 = Trim(Str(result))
                name = Trim(Syncfile0.Syncpath0) & "0INVBOT2.IV1"
                temp = 0
                saveNoPath(name, temp, result, 5, pdabot2ln)
            Else
                ' An existing second page is overwritten in place.
                If Val(pdaINVBOT0.pagelen0) > 20 And Val(pdaINVBOT0.page20) > 0 Then
                    result = Val(pdaINVBOT0.page20)
                    name = Trim(Syncfile0.Syncpath0) & "0INVBOT2.IV1"
                    temp = 0
                    saveNoPath(name, temp, result, 5, pdabot2ln)
                End If
            End If
        End If

        ' A missing name only warns; the invoice is still saved.
        If pdaTOPREC0.name0 Is Nothing Or pdaTOPREC0.name0 = "" Then MsgBox("no name!")
        name = Trim(Syncfile0.Syncpath0) & "0INVTOP.IV1"
        temp = 0
        saveNoPath(name, temp, recnum, 3, pdatopln)
        name = Trim(Syncfile0.Syncpath0) & "0INVBOT.IV1"
        temp = 0
        saveNoPath(name, temp, recnum, 4, pdabotln)
    End Sub

    ''' <summary>
    ''' Scans openname, a full path, for the first free record and returns its number in saveloc. A
    ''' missing file gives 1, and a file with no free record gives one past the last.
    ''' </summary>
    Public Sub GetSaveLoc(ByVal openname As String, ByRef saveloc As Integer, ByVal typ As Integer, ByVal ln As Integer)
        'Returns the next empty section or file number to save to
        Dim counter As Integer, endi As Integer
        On Error GoTo saveerror
        endi = 1
        saveloc = 0

        Dim FileToRead As New IO.FileInfo(openname)
        If Not FileToRead.Exists Then
            saveloc = 1
            Exit Sub
        End If

        Dim BizzFile As New IO.FileStream(openname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, ln)
        endi = BizzFile.Length / ln

        Dim BizzReader As New IO.StreamReader(BizzFile)
        Dim chars(ln) As Char

        For I = 1 To endi
            BizzReader.ReadBlock(chars, 0, ln)
            If typ = 1 Then
                Dim readChar As String = New String(chars)
                ' For typ 1, a record is free when characters 6 to 10 read as zero.
                If Val(Mid(readChar, 6, 5)) = 0 Then
                    saveloc = I
                    BizzReader.Close()
                    BizzFile.Close()
                    Exit Sub
                End If
            Else
                ' For any other typ, a record is free when its third character is #, since chars
                ' is indexed from 0.
                If chars(2) = "#" Then
                    saveloc = I
                    BizzReader.Close()
                    BizzFile.Close()
                    Exit Sub
                End If
            End If
        Next

        ' For typ 1, the user is warned once the next new record would be past 95, that is, from
        ' 95 records up.
        If typ = 1 And endi + 1 > 95 Then MsgBox("Your Invoice book is getting full!!  Download your completed jobs to the main GarroNex program", MsgBoxStyle.Critical)
        saveloc = endi + 1
        If saveloc < 1 Then saveloc = 1
        BizzReader.Close()
        BizzFile.Close()
        Exit Sub
saveerror:
        ' Only this error number is retried, by a busy loop and without limit.
        If Err.Number = 70 Then
            For counter = 1 To 1000000
            Next
            Resume
        End If

        BizzReader = Nothing
        If Not BizzFile Is Nothing Then BizzFile.Close()
        MsgBox(openname & Str(I) & " Record could not be loaded " & Err.Description)
        endi = 0

    End Sub
End Module
