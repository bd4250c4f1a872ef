' Defines the fixed-width record layouts the program stores and exchanges, the shared global state
' built on them, and helpers that clear, split, join and price those records. String fields carry
' VBFixedString widths, and many of the length constants equal a layout's summed widths, such as
' 512 for InvTop and 119 for iLIST. Every ToString override reads the shared SortIndex, so that
' one value decides the sort key of each list. loaddate must run before cleanInvTop, and AllSetup0
' must hold its settings before cleanInvline, the pda clear routines and TaxYearSet read it.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

''' <summary>
''' As a Module, every Public member below can be used program-wide without qualification, so these
''' fields act as a single shared state for all forms and routines.
''' </summary>
Module invModule


    ''' <summary>
    ''' VBFixedString widths only take effect in the Visual Basic file routines such as FilePut and
    ''' FileGet, which handle each field at exactly its width. Assigning a longer string in memory
    ''' does not shorten it, which is why the joining helpers below pad and then cut every value
    ''' with Mid$. The six fields here add up to 165 characters.
    ''' </summary>
    Public Structure syncfil
        <VBFixedString(150)> Dim Syncpath0 As String
        <VBFixedString(3)> Dim catnum0 As String
        <VBFixedString(2)> Dim Banknum0 As String
        <VBFixedString(1)> Dim invPre0 As String                'STARTS AT 1
        <VBFixedString(1)> Dim QuotePre0 As String              'STARTS AT 1
        <VBFixedString(8)> Dim StockFile0 As String
    End Structure
    ''' <summary>
    ''' The five Bname/Bpath pairs each repeat a 25-character name and a 100-character path, so the
    ''' layout totals 20 + 5 × 125 = 645 characters.
    ''' </summary>
    Public Structure Utilfil
        <VBFixedString(1)> Dim EmgNum0 As String
        <VBFixedString(15)> Dim serialNum0 As String
        <VBFixedString(2)> Dim ComputerNum0 As String
        <VBFixedString(1)> Dim CompanyNum0 As String
        <VBFixedString(1)> Dim windowsXP0 As String
        <VBFixedString(25)> Dim Bname10 As String
        <VBFixedString(100)> Dim Bpath10 As String
        <VBFixedString(25)> Dim Bname20 As String
        <VBFixedString(100)> Dim Bpath20 As String
        <VBFixedString(25)> Dim Bname30 As String
        <VBFixedString(100)> Dim Bpath30 As String
        <VBFixedString(25)> Dim Bname40 As String
        <VBFixedString(100)> Dim Bpath40 As String
        <VBFixedString(25)> Dim Bname50 As String
        <VBFixedString(100)> Dim Bpath50 As String
    End Structure

    ''' <summary>
    ''' The field widths sum to exactly 1024 characters, the value held in SUln. Taking the width of
    ''' any new field out of spare0 keeps that total unchanged.
    ''' </summary>
    Public Structure AllSetup
        <VBFixedString(6)> Dim notUSED0 As String
        <VBFixedString(12)> Dim spare10 As String
        <VBFixedString(4)> Dim taxdefault0 As String
        ''' <summary>
        ''' cleanInvline, pdaBotClear and pdaInvBot2Clear read this through Val. A blank or
        ''' non-numeric value therefore becomes 0 on every new line.
        ''' </summary>
        <VBFixedString(1)> Dim TaxBeforMarkup0 As String
        <VBFixedString(1)> Dim gstaccrual0 As String
        ''' <summary>
        ''' TaxYearSet reads this with Val. Anything outside 1 to 12, a blank included, falls back
        ''' to month 7.
        ''' </summary>
        <VBFixedString(2)> Dim startmonth0 As String
        <VBFixedString(1)> Dim DeposCashCk0 As String
        <VBFixedString(1)> Dim DeposChqCk0 As String
        <VBFixedString(1)> Dim DeposOtherCk0 As String
        <VBFixedString(3)> Dim remitNumber0 As String
        <VBFixedString(15)> Dim noNum0 As String
        <VBFixedString(15)> Dim InvCodeName0 As String
        <VBFixedString(15)> Dim InvSpareName0 As String
        <VBFixedString(15)> Dim InvOrderName0 As String
        <VBFixedString(15)> Dim InvjobName0 As String
        <VBFixedString(4)> Dim InvPerBook0 As String
        ''' <summary>
        ''' cleanInvline copies this, trimmed, into the Points0 of each cleared line, so this single
        ''' character is the default for new lines.
        ''' </summary>
        <VBFixedString(1)> Dim PointsPerDoll0 As String
        <VBFixedString(15)> Dim OrdCodeName0 As String
        <VBFixedString(15)> Dim OrdSpareName0 As String
        <VBFixedString(4)> Dim OrdPerBook0 As String
        <VBFixedString(14)> Dim MySTaxNum0 As String
        <VBFixedString(3)> Dim deletedays0 As String
        <VBFixedString(2)> Dim interval0 As String
        <VBFixedString(1)> Dim soundAlarm0 As String
        <VBFixedString(8)> Dim card1name0 As String
        <VBFixedString(8)> Dim card2name0 As String
        <VBFixedString(8)> Dim card3name0 As String
        <VBFixedString(8)> Dim card4name0 As String
        <VBFixedString(8)> Dim card5name0 As String
        <VBFixedString(3)> Dim card1cat0 As String
        <VBFixedString(3)> Dim card2cat0 As String
        <VBFixedString(3)> Dim card3cat0 As String
        <VBFixedString(3)> Dim card4cat0 As String
        <VBFixedString(3)> Dim card5cat0 As String
        <VBFixedString(3)> Dim chequecat0 As String
        <VBFixedString(3)> Dim eftposcat0 As String
        <VBFixedString(3)> Dim cashcat0 As String
        <VBFixedString(2)> Dim card1bank0 As String
        <VBFixedString(2)> Dim card2bank0 As String
        <VBFixedString(2)> Dim card3bank0 As String
        <VBFixedString(2)> Dim card4bank0 As String
        <VBFixedString(2)> Dim card5bank0 As String
        <VBFixedString(2)> Dim chequebank0 As String
        <VBFixedString(2)> Dim eftposbank0 As String
        <VBFixedString(2)> Dim cashbank0 As String
        <VBFixedString(5)> Dim custCardPre0 As String
        <VBFixedString(1)> Dim notheldList0 As String
        <VBFixedString(1)> Dim nonStockList0 As String
        <VBFixedString(1)> Dim checkA4Page0 As String
        <VBFixedString(1)> Dim payday0 As String
        <VBFixedString(10)> Dim PayRunDate0 As String
        <VBFixedString(5)> Dim SuperCon0 As String
        <VBFixedString(5)> Dim TaxCredAct0 As String
        <VBFixedString(3)> Dim TaxCatNum0 As String
        <VBFixedString(2)> Dim TaxBankNum0 As String
        <VBFixedString(18)> Dim TaxPayRef0 As String
        <VBFixedString(12)> Dim leaveAccrual0 As String
        <VBFixedString(76)> Dim BizName0 As String
        <VBFixedString(76)> Dim BizAdd0 As String
        <VBFixedString(26)> Dim Bizcity0 As String
        <VBFixedString(3)> Dim BizState0 As String
        <VBFixedString(4)> Dim BizPcode0 As String
        <VBFixedString(23)> Dim Bizcontact0 As String
        <VBFixedString(12)> Dim BizPh0 As String
        <VBFixedString(11)> Dim abnWage0 As String
        <VBFixedString(3)> Dim abnWageBranch0 As String
        <VBFixedString(6)> Dim FBTGrossup0 As String
        <VBFixedString(6)> Dim FBTfreeMin0 As String
        <VBFixedString(200)> Dim bankdate0 As String
        <VBFixedString(5)> Dim LeaveLoadingThreshold0 As String
        <VBFixedString(263)> Dim spare0 As String
    End Structure


    ''' <summary>
    ''' The widths add up to 250, matching pinsetupln.
    ''' </summary>
    Public Structure pinSetup
        <VBFixedString(4)> Dim pinMaster0 As String
        <VBFixedString(4)> Dim pinBackup0 As String
        <VBFixedString(4)> Dim pinUNins0 As String
        <VBFixedString(4)> Dim pinPhone0 As String
        <VBFixedString(4)> Dim pinDiary0 As String
        <VBFixedString(4)> Dim pinPrice0 As String
        <VBFixedString(4)> Dim pinOrder0 As String
        <VBFixedString(4)> Dim pinCredit0 As String
        <VBFixedString(4)> Dim pinPoint0 As String
        <VBFixedString(4)> Dim pinLedger0 As String
        <VBFixedString(4)> Dim pinInvoice0 As String
        <VBFixedString(4)> Dim pinChange0 As String
        <VBFixedString(4)> Dim pinRemote0 As String
        <VBFixedString(28)> Dim SPARE10 As String
        <VBFixedString(12)> Dim smtpPassword0 As String
        <VBFixedString(40)> Dim EmailAdd0 As String
        <VBFixedString(1)> Dim useOutlook0 As String
        <VBFixedString(2)> Dim user0 As String
        <VBFixedString(1)> Dim catsort0 As String
        <VBFixedString(4)> Dim PhComPort0 As String
        <VBFixedString(6)> Dim PhBaudRate0 As String
        <VBFixedString(30)> Dim smtpUser0 As String
        <VBFixedString(1)> Dim GetContacts0 As String
        <VBFixedString(60)> Dim EmailSMTP0 As String
        <VBFixedString(1)> Dim AcctCk0 As String
        <VBFixedString(1)> Dim NameCk0 As String
        <VBFixedString(1)> Dim InvoiceCk0 As String
        <VBFixedString(1)> Dim chekCk0 As String
        <VBFixedString(1)> Dim DesCk0 As String
        <VBFixedString(1)> Dim OrderCk0 As String
        <VBFixedString(1)> Dim RemitCk0 As String
        <VBFixedString(1)> Dim DepositCk0 As String
        <VBFixedString(1)> Dim bknamCk0 As String
        <VBFixedString(1)> Dim AccNamCk0 As String
        <VBFixedString(1)> Dim BranchCk0 As String
        <VBFixedString(2)> Dim spare20 As String
    End Structure

    ''' <summary>
    ''' The total width is 96 characters, the same as buildln.
    ''' </summary>
    Public Structure PartBuild
        <VBFixedString(5)> Dim recBnum0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(20)> Dim catalogNum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(6)> Dim PartQty0 As String
        <VBFixedString(5)> Dim Partfilenum0 As String
    End Structure
    ''' <summary>
    ''' The widths sum to 416, matching partln. Part1RecToString and Part2RecToString copy slices of
    ''' partrec0 into the shorter Part1 and Part2 text layouts.
    ''' </summary>
    Public Structure Partrec
        <VBFixedString(5)> Dim recordNum0 As String
        <VBFixedString(15)> Dim groupNam0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(20)> Dim catalogNum0 As String
        <VBFixedString(15)> Dim LinkPartNum0 As String
        <VBFixedString(6)> Dim LinkPartQut0 As String
        <VBFixedString(5)> Dim LinkPartrecnum0 As String
        <VBFixedString(1)> Dim minstk0 As String
        <VBFixedString(1)> Dim Points0 As String
        <VBFixedString(1)> Dim Musthave0 As String
        <VBFixedString(1)> Dim Build0 As String
        <VBFixedString(1)> Dim AskQut0 As String
        <VBFixedString(1)> Dim AskPrice0 As String
        <VBFixedString(1)> Dim AskDiscount0 As String
        <VBFixedString(1)> Dim AskCostAt0 As String
        <VBFixedString(10)> Dim buy0 As String
        <VBFixedString(10)> Dim cost0 As String
        <VBFixedString(4)> Dim tax0 As String
        <VBFixedString(10)> Dim wholeSale0 As String
        <VBFixedString(10)> Dim Bulk0 As String
        <VBFixedString(10)> Dim Trade0 As String
        <VBFixedString(10)> Dim Retail0 As String
        <VBFixedString(3)> Dim RollBackCode0 As String
        <VBFixedString(1)> Dim RBPoints0 As String
        <VBFixedString(10)> Dim buy20 As String
        <VBFixedString(10)> Dim cost20 As String
        <VBFixedString(10)> Dim wholeSale20 As String
        <VBFixedString(10)> Dim bulk20 As String
        <VBFixedString(10)> Dim Trade20 As String
        <VBFixedString(10)> Dim Retail20 As String
        <VBFixedString(6)> Dim PerPack0 As String
        <VBFixedString(6)> Dim NormHeld0 As String
        <VBFixedString(6)> Dim ReOrderAt0 As String
        <VBFixedString(8)> Dim Stock0 As String
        <VBFixedString(6)> Dim OnOrder0 As String
        <VBFixedString(5)> Dim PartDate0 As String
        <VBFixedString(5)> Dim SuppAct0 As String
        <VBFixedString(1)> Dim AddValInStock0 As String
        <VBFixedString(1)> Dim TaxBeforMarkup0 As String
        <VBFixedString(3)> Dim categoryNum0 As String
        <VBFixedString(1)> Dim TempTag0 As String
        <VBFixedString(1)> Dim NoPrint0 As String
        <VBFixedString(1)> Dim Documents0 As String
        <VBFixedString(35)> Dim partpict0 As String
        <VBFixedString(6)> Dim bin0 As String
        <VBFixedString(1)> Dim Hire0 As String
        <VBFixedString(6)> Dim backord0 As String
        <VBFixedString(6)> Dim oldStock0 As String
        <VBFixedString(50)> Dim partnote0 As String
    End Structure
    ''' <summary>
    ''' Its 100 characters line up field for field with the string Part1RecToString builds:
    ''' partclass0 receives groupNam0 and partfilenum0 receives recordNum0.
    ''' </summary>
    Public Structure Part1
        <VBFixedString(15)> Dim partclass0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(20)> Dim partcatalog0 As String
        <VBFixedString(5)> Dim partfilenum0 As String

        ''' <summary>
        ''' SortIndex 1 and 2 return the trimmed number or name, so the trailing blanks of the fixed
        ''' fields do not affect ordering. Any other value returns partnum0 untrimmed.
        ''' </summary>
        Public Overrides Function ToString() As String
            If SortIndex >= 1 And SortIndex <= 2 Then
                If SortIndex = 1 Then Return Trim$(partnum0)
                If SortIndex = 2 Then Return Trim$(partname0)
            End If
            Return partnum0
        End Function
    End Structure
    ''' <summary>
    ''' 102 characters, in the same order StringToPart2 slices them.
    ''' </summary>
    Public Structure Part2
        <VBFixedString(10)> Dim buyprice0 As String
        <VBFixedString(4)> Dim parttax0 As String
        <VBFixedString(10)> Dim wholesale0 As String
        <VBFixedString(10)> Dim bulk0 As String
        <VBFixedString(10)> Dim trade0 As String
        <VBFixedString(10)> Dim retail0 As String
        <VBFixedString(6)> Dim partstock0 As String
        <VBFixedString(5)> Dim partdate0 As String
        <VBFixedString(1)> Dim parttaxbefore0 As String
        <VBFixedString(1)> Dim points0 As String
        <VBFixedString(35)> Dim partpict0 As String
    End Structure
    ''' <summary>
    ''' 624 equals saleLn and is thirteen salerec entries of 48 characters each.
    ''' </summary>
    Public Structure salefile
        <VBFixedString(624)> Dim salesmonth0() As salerec
    End Structure
    ''' <summary>
    ''' Four 12-character fields, 48 characters in all.
    ''' </summary>
    Public Structure salerec
        <VBFixedString(12)> Dim partcost0 As String
        <VBFixedString(12)> Dim partSoldEx0 As String
        <VBFixedString(12)> Dim partsold0 As String
        <VBFixedString(12)> Dim partsoldQut0 As String
    End Structure
    ''' <summary>
    ''' 96 characters in total, the width held in bkln.
    ''' </summary>
    Public Structure bank
        <VBFixedString(20)> Dim bankname0 As String    'BANK NAME
        <VBFixedString(10)> Dim banklastchq0 As String   'BANK lastchq
        <VBFixedString(20)> Dim bankactnum0 As String    'BANK num
        <VBFixedString(1)> Dim reconlock0 As String
        <VBFixedString(5)> Dim Expiry0 As String
        <VBFixedString(27)> Dim cardname0 As String
        <VBFixedString(13)> Dim bankspare0 As String

    End Structure
    ''' <summary>
    ''' Five fields making 128 characters.
    ''' </summary>
    Public Structure cbank
        <VBFixedString(25)> Dim CustBankName0 As String
        <VBFixedString(28)> Dim CustBankBranch0 As String
        <VBFixedString(28)> Dim CustBankActName0 As String
        <VBFixedString(30)> Dim description0 As String
        <VBFixedString(17)> Dim BsbCard0 As String
    End Structure

    ''' <summary>
    ''' 32 characters, the same as depln. deposit0 holds 501 of these, at indices 0 to 500.
    ''' </summary>
    Public Structure depositnumfile
        <VBFixedString(8)> Dim deposnum0 As String
        <VBFixedString(10)> Dim deposdate0 As String
        <VBFixedString(12)> Dim totaldep0 As String
        <VBFixedString(2)> Dim sparedep0 As String
    End Structure

    ''' <summary>
    ''' Full customer record. Its ToString key follows SortIndex, and ClearcustRecord resets the
    ''' shared custrec0 copy of it.
    ''' </summary>
    Public Structure cust
        <VBFixedString(5)> Dim custnum0 As String
        <VBFixedString(40)> Dim name0 As String
        <VBFixedString(15)> Dim first0 As String
        <VBFixedString(30)> Dim contact0 As String
        <VBFixedString(40)> Dim add0 As String
        <VBFixedString(30)> Dim city0 As String
        <VBFixedString(8)> Dim post0 As String
        <VBFixedString(14)> Dim ph0 As String
        <VBFixedString(14)> Dim fax0 As String
        <VBFixedString(14)> Dim MOB0 As String
        <VBFixedString(2)> Dim term0 As String
        <VBFixedString(16)> Dim spare10 As String
        <VBFixedString(16)> Dim code0 As String
        <VBFixedString(1)> Dim pointYN0 As String
        <VBFixedString(14)> Dim pointBAL0 As String
        <VBFixedString(6)> Dim lastinv0 As String
        <VBFixedString(10)> Dim lastdate0 As String
        <VBFixedString(1)> Dim rate0 As String
        <VBFixedString(1)> Dim md0 As String
        <VBFixedString(15)> Dim credact0 As String
        <VBFixedString(14)> Dim taxnum0 As String
        <VBFixedString(3)> Dim serday0 As String
        <VBFixedString(48)> Dim email0 As String
        <VBFixedString(5)> Dim LINK0 As String
        <VBFixedString(1)> Dim add2Tag0 As String
        <VBFixedString(40)> Dim Dadd0 As String
        <VBFixedString(30)> Dim Dcity0 As String
        <VBFixedString(8)> Dim Dpost0 As String
        <VBFixedString(1)> Dim locktag0 As String
        <VBFixedString(1)> Dim doc0 As String
        <VBFixedString(3)> Dim ccat0 As String
        <VBFixedString(1)> Dim ActToPay0 As String
        <VBFixedString(1)> Dim ActType0 As String    'DEBTOR =A; CRETOR =B
        <VBFixedString(15)> Dim spare0 As String

        ''' <summary>
        ''' Returns the text to sort on for the current SortIndex. Text keys are plain fields.
        ''' Numbers are zero-padded so that text order equals numeric order, and date parts are
        ''' reordered so that text order equals date order. Values with no branch, such as 8, 9,
        ''' anything above 19 or anything below 0, fall back to custnum0.
        ''' </summary>
        Public Overrides Function ToString() As String
            If SortIndex = 0 Then
                Return custnum0
            ElseIf SortIndex = 1 Then
                Return name0 & first0
            ElseIf SortIndex = 2 Then
                Return contact0 & name0
            ElseIf SortIndex = 3 Then
                Return add0 & name0
            ElseIf SortIndex = 4 Then
                Return Dadd0 & name0
            ElseIf SortIndex = 5 Then
                Return email0
            ElseIf SortIndex = 6 Then
                ' Thirteen-digit zero padding makes text order follow the balance. For example,
                ' 250 becomes 0000000000250 and sorts before 0000000001000.
                Return Format$(Val(pointBAL0), "0000000000000")
            ElseIf SortIndex = 7 Then
                Return custnum0
            ElseIf SortIndex = 10 Then
                ' Subtracting from 20000 reverses the order. A spare0 of 150 gives 19850 and 300
                ' gives 19700, so larger values sort first. A blank spare0 gives 20000 and sorts
                ' last.
                Return Format$(20000 - Val(spare0), "00000")
            ElseIf SortIndex = 11 Then
                Return serday0
            ElseIf SortIndex = 12 Then
                Return custnum0
            ElseIf SortIndex = 13 Then
                Return name0 & first0
            ElseIf SortIndex = 14 Then
                Return ph0
            ElseIf SortIndex = 15 Then
                Return MOB0
            ElseIf SortIndex = 16 Then
                ' Takes characters 7 to 10, 4 to 5 and 1 to 2 of a dd?mm?yyyy value to produce
                ' yyyymmdd, so that text order follows date order. A blank field yields blank
                ' text, which sorts ahead of any real date.
                Return Mid$(lastdate0, 7, 4) & Mid$(lastdate0, 4, 2) & Mid$(lastdate0, 1, 2)
            ElseIf SortIndex = 17 Then
                ' Applies the same rearrangement to credact0, so this key only orders correctly
                ' when credact0 holds a value in that day-month-year shape.
                Return Mid$(credact0, 7, 4) & Mid$(credact0, 4, 2) & Mid$(credact0, 1, 2)
            ElseIf SortIndex = 18 Then
                Return contact0
            ElseIf SortIndex = 19 Then
                Return add0
            Else
                Return custnum0
            End If
        End Function

    End Structure

    ''' <summary>
    ''' 416 characters, equal to pdacustln and to the pdacust0 slot of SAVESTRUCT. Several widths
    ''' differ from cust: lastinv0 is 5 here against 6, md0 is 2 against 1, and taxnum0 is 12
    ''' against 14. This layout also adds arrayindex0 and NEWTAG0.
    ''' </summary>
    Public Structure CUSTREC
        <VBFixedString(5)> Dim custnum0 As String
        <VBFixedString(40)> Dim name0 As String
        <VBFixedString(15)> Dim first0 As String
        <VBFixedString(30)> Dim contact0 As String
        <VBFixedString(40)> Dim add0 As String
        <VBFixedString(30)> Dim city0 As String
        <VBFixedString(8)> Dim post0 As String
        <VBFixedString(14)> Dim ph0 As String
        <VBFixedString(14)> Dim fax0 As String
        <VBFixedString(14)> Dim mob0 As String
        <VBFixedString(2)> Dim term0 As String
        <VBFixedString(16)> Dim spare10 As String
        <VBFixedString(16)> Dim code0 As String
        <VBFixedString(5)> Dim lastinv0 As String
        <VBFixedString(10)> Dim lastdate0 As String
        <VBFixedString(1)> Dim rate0 As String
        <VBFixedString(2)> Dim md0 As String
        <VBFixedString(12)> Dim taxnum0 As String
        <VBFixedString(3)> Dim serday0 As String
        <VBFixedString(48)> Dim email0 As String
        <VBFixedString(5)> Dim LINK0 As String
        <VBFixedString(1)> Dim mailadd0 As String
        <VBFixedString(40)> Dim dadd0 As String
        <VBFixedString(30)> Dim dcity0 As String
        <VBFixedString(8)> Dim dpost0 As String
        <VBFixedString(6)> Dim arrayindex0 As String
        <VBFixedString(1)> Dim NEWTAG0 As String
    End Structure
    ''' <summary>
    ''' Almost every setting is a single character. The ten note fields in the middle are 60
    ''' characters each, 600 in all.
    ''' </summary>
    Public Structure CompSetup
        <VBFixedString(3)> Dim TOPaline0 As String
        <VBFixedString(3)> Dim LEFTaline0 As String
        <VBFixedString(1)> Dim findName0 As String
        <VBFixedString(1)> Dim findFirstName0 As String
        <VBFixedString(1)> Dim findAddress0 As String
        <VBFixedString(1)> Dim findCity0 As String
        <VBFixedString(1)> Dim findPostCode0 As String
        <VBFixedString(1)> Dim findPhone0 As String
        <VBFixedString(1)> Dim findContact0 As String
        <VBFixedString(1)> Dim findSpare0 As String
        <VBFixedString(1)> Dim findCode0 As String
        <VBFixedString(1)> Dim findmob0 As String
        <VBFixedString(1)> Dim findemail0 As String

        <VBFixedString(1)> Dim ivprefix0 As String
        <VBFixedString(26)> Dim ivprelist0 As String
        <VBFixedString(1)> Dim lastcontact0 As String
        <VBFixedString(1)> Dim lastservice0 As String
        <VBFixedString(1)> Dim ShowDueTotals0 As String
        <VBFixedString(1)> Dim GST0 As String
        <VBFixedString(1)> Dim autotax0 As String
        <VBFixedString(1)> Dim round0 As String
        <VBFixedString(1)> Dim Calc4Dec0 As String
        <VBFixedString(1)> Dim ShowPrintedOnly0 As String
        <VBFixedString(1)> Dim showpaid0 As String
        <VBFixedString(2)> Dim PaidOnStateDays0 As String
        <VBFixedString(1)> Dim PrintSpare0 As String
        <VBFixedString(1)> Dim PrintCode0 As String

        '************************************
        <VBFixedString(60)> Dim invnote10 As String
        <VBFixedString(60)> Dim invnote20 As String
        <VBFixedString(60)> Dim notPaidNote0 As String
        <VBFixedString(60)> Dim LaybuyNote0 As String
        <VBFixedString(60)> Dim HireNote0 As String
        <VBFixedString(60)> Dim paidNote0 As String
        <VBFixedString(60)> Dim overDueNote0 As String
        <VBFixedString(60)> Dim StateNote0 As String
        <VBFixedString(60)> Dim QuoteNote0 As String
        <VBFixedString(60)> Dim EstNote0 As String
        <VBFixedString(3)> Dim incat0 As String
        <VBFixedString(2)> Dim inbank0 As String

        '************************************
        <VBFixedString(1)> Dim printLhead0 As String
        <VBFixedString(1)> Dim printBox0 As String
        <VBFixedString(1)> Dim blueBox0 As String
        <VBFixedString(1)> Dim ItemizeState0 As String
        <VBFixedString(1)> Dim Printretail0 As String
        <VBFixedString(1)> Dim printExTax0 As String
        <VBFixedString(1)> Dim printNoPart0 As String
        <VBFixedString(1)> Dim ColumnPart0 As String
        <VBFixedString(1)> Dim AskAmounts0 As String
        <VBFixedString(1)> Dim InvStatement0 As String
        <VBFixedString(1)> Dim HideLines0 As String
        <VBFixedString(1)> Dim InvLayout0 As String
        <VBFixedString(1)> Dim JobLayout0 As String
        <VBFixedString(1)> Dim QutLayout0 As String
        <VBFixedString(1)> Dim stateLayout0 As String
        <VBFixedString(1)> Dim DelLayout0 As String
        <VBFixedString(1)> Dim IxTwo0 As String
        <VBFixedString(1)> Dim JxTwo0 As String
        <VBFixedString(1)> Dim QxTwo0 As String
        <VBFixedString(1)> Dim SxTwo0 As String
        <VBFixedString(1)> Dim DxTwo0 As String
        <VBFixedString(8)> Dim PartFileName0 As String
        <VBFixedString(1)> Dim Isoundoff0 As String
        <VBFixedString(1)> Dim IAskQut0 As String
        <VBFixedString(1)> Dim IAskPrice0 As String
        <VBFixedString(1)> Dim IAskDis0 As String
        <VBFixedString(1)> Dim findpartnum0 As String
        <VBFixedString(1)> Dim findpartdes0 As String
        <VBFixedString(1)> Dim findpartcatalog0 As String
        <VBFixedString(1)> Dim findpartgroup0 As String
        <VBFixedString(1)> Dim findpartnote0 As String
        <VBFixedString(1)> Dim printSlip0 As String
        <VBFixedString(1)> Dim ServContDate0 As String

        <VBFixedString(1)> Dim wordRAP0 As String
        <VBFixedString(1)> Dim depositYN0 As String
        '*****************************
        <VBFixedString(6)> Dim LastEditIvNum0 As String
        <VBFixedString(30)> Dim condition0 As String
        <VBFixedString(1)> Dim condPrn0 As String
        '*************************
        <VBFixedString(1)> Dim PrintTaxPrice0 As String
        <VBFixedString(1)> Dim labouramt0 As String
        <VBFixedString(1)> Dim IstockListFull0 As String
        <VBFixedString(1)> Dim Ihotkeyshow0 As String
        <VBFixedString(1)> Dim ReselectScan0 As String
        <VBFixedString(1)> Dim AskPdaSend0 As String
        <VBFixedString(1)> Dim IDockPrint0 As String
        <VBFixedString(1)> Dim IDocketBrand0 As String
        <VBFixedString(4)> Dim IDocketPort0 As String
        <VBFixedString(6)> Dim IDocketBaud0 As String
        <VBFixedString(1)> Dim IDCuter0 As String
        <VBFixedString(1)> Dim IDrawPrint0 As String
        <VBFixedString(4)> Dim IDrawPort0 As String
        <VBFixedString(6)> Dim IDrawBaud0 As String
        <VBFixedString(1)> Dim IusePrinterOpt0 As String
        <VBFixedString(2)> Dim docLines0 As String
        <VBFixedString(40)> Dim docketName0 As String
        <VBFixedString(4)> Dim IDPictSize0 As String
        <VBFixedString(1)> Dim ExportShow0 As String
        <VBFixedString(1)> Dim ExportView0 As String
        <VBFixedString(1)> Dim DontCollate0 As String
        <VBFixedString(2)> Dim DocketWD0 As String
        <VBFixedString(1)> Dim listbooktype0 As String
        <VBFixedString(1)> Dim PayOptOnQuote0 As String
        <VBFixedString(1)> Dim noPrintQty0 As String
        <VBFixedString(1)> Dim StatementTaxInv0 As String
        <VBFixedString(516)> Dim spare0 As String
    End Structure

    ''' <summary>
    ''' 272 characters in total, the same as RCln.
    ''' </summary>
    Public Structure LedReccord
        <VBFixedString(5)> Dim recnum0 As String
        <VBFixedString(3)> Dim cat0 As String
        <VBFixedString(2)> Dim mon0 As String
        <VBFixedString(4)> Dim year0 As String
        <VBFixedString(2)> Dim day0 As String
        <VBFixedString(30)> Dim nam0 As String
        <VBFixedString(30)> Dim dis0 As String
        <VBFixedString(12)> Dim inv0 As String
        <VBFixedString(10)> Dim chk0 As String
        <VBFixedString(2)> Dim BANK0 As String
        <VBFixedString(1)> Dim bkrec0 As String
        <VBFixedString(12)> Dim RecTot0 As String
        <VBFixedString(12)> Dim RecPer0 As String
        <VBFixedString(12)> Dim order0 As String
        <VBFixedString(8)> Dim remit0 As String  ' START AT 0
        <VBFixedString(8)> Dim deposit0 As String
        <VBFixedString(10)> Dim tax0 As String
        <VBFixedString(6)> Dim crdate0 As String
        <VBFixedString(25)> Dim bankname0 As String
        <VBFixedString(28)> Dim branchdep0 As String
        <VBFixedString(28)> Dim accountdep0 As String
        <VBFixedString(1)> Dim locktag0 As String
        <VBFixedString(5)> Dim araynum0 As String
        <VBFixedString(10)> Dim reconDate0 As String
        <VBFixedString(5)> Dim AcctSuppNum0 As String
        <VBFixedString(1)> Dim spare0 As String

    End Structure

    ''' <summary>
    ''' 64 characters, the width in catln. cat0 holds 156 of these, at indices 0 to 155.
    ''' </summary>
    Public Structure catarray
        <VBFixedString(3)> Dim catrec0 As String
        <VBFixedString(25)> Dim catnam0 As String
        <VBFixedString(3)> Dim catper0 As String
        <VBFixedString(1)> Dim catgroup0 As String
        <VBFixedString(4)> Dim Field10 As String
        <VBFixedString(4)> Dim Field20 As String
        <VBFixedString(4)> Dim Field30 As String
        <VBFixedString(4)> Dim Field40 As String
        <VBFixedString(1)> Dim tag0 As String
        <VBFixedString(15)> Dim sparecat0 As String

        ''' <summary>
        ''' SortIndex 0 sorts by number: the trimmed catrec0 is left-padded with zeros to three
        ''' digits, so 7 becomes 007 and sorts before 012, and a blank becomes 000. Every other
        ''' SortIndex sorts by catnam0.
        ''' </summary>
        Public Overrides Function ToString() As String
            If SortIndex = 0 Then
                Return Right("000" & Trim$(catrec0), 3)
            Else
                Return catnam0
            End If
        End Function
    End Structure

    ''' <summary>
    ''' Unlike the other layouts, six Decimal fields sit beside the fixed strings. ToString turns
    ''' them into padded keys.
    ''' </summary>
    Public Structure agearray
        <VBFixedString(40)> Dim actnam0 As String
        <VBFixedString(5)> Dim actrecnum0 As String
        <VBFixedString(14)> Dim phone0 As String
        <VBFixedString(14)> Dim mob0 As String
        <VBFixedString(1)> Dim md0 As String
        <VBFixedString(1)> Dim email0 As String
        Dim currAge As Decimal
        Dim dueAge As Decimal
        Dim OdueAge As Decimal
        Dim totAge As Decimal
        Dim daysAge As Decimal
        Dim terms As Decimal

        ''' <summary>
        ''' SortIndex 1 to 10 each pick a key, while 0, negatives and anything from 11 up sort by
        ''' actnam0. Money keys use ten integer digits and two decimals so that text order matches
        ''' value order. For example, 1234.5 becomes 0000001234.50.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = Nothing
            If SortIndex > 0 And SortIndex < 11 Then
                If SortIndex = 1 Then
                    result = Format$(daysAge, "00000")
                ElseIf SortIndex = 2 Then
                    result = Format$(currAge, "0000000000.00")
                ElseIf SortIndex = 3 Then
                    result = Format$(dueAge, "0000000000.00")
                ElseIf SortIndex = 4 Then
                    result = Format$(OdueAge, "0000000000.00")
                ElseIf SortIndex = 5 Then
                    result = Format$(totAge, "0000000000.00")
                ElseIf SortIndex = 6 Then
                    ' The terms are padded to five digits with md0 appended, so accounts sort by
                    ' terms first and by md0 second.
                    result = Format$(terms, "00000") & md0
                ElseIf SortIndex = 7 Then
                    result = phone0
                ElseIf SortIndex = 8 Then
                    result = mob0
                ElseIf SortIndex = 9 Then
                    result = email0
                ElseIf SortIndex = 10 Then
                    ' Val then padding turns a record number such as 7 into 00007, so numeric
                    ' order holds as text.
                    result = Format$(Val(actrecnum0), "00000")
                End If
            Else
                result = actnam0
            End If
            Return result
        End Function
    End Structure


    ''' <summary>
    ''' The widths sum to 203, the value of pdatopln. StringToIvtop reads each field at the running
    ''' offset of this order, from Record0 at position 1 to sentEmail0 at 203.
    ''' </summary>
    Public Structure pdaINVTOP
        <VBFixedString(4)> Dim Record0 As String
        <VBFixedString(1)> Dim stat0 As String
        <VBFixedString(5)> Dim act0 As String
        <VBFixedString(40)> Dim name0 As String
        <VBFixedString(2)> Dim iday0 As String
        <VBFixedString(2)> Dim imonth0 As String
        <VBFixedString(4)> Dim iyear0 As String
        <VBFixedString(1)> Dim ipre0 As String
        <VBFixedString(2)> Dim term0 As String
        <VBFixedString(1)> Dim prnstat0 As String
        <VBFixedString(14)> Dim ph0 As String
        <VBFixedString(10)> Dim partpay0 As String
        <VBFixedString(11)> Dim total0 As String
        <VBFixedString(16)> Dim order0 As String
        <VBFixedString(1)> Dim md0 As String
        <VBFixedString(16)> Dim job0 As String
        <VBFixedString(16)> Dim code0 As String
        <VBFixedString(16)> Dim spare10 As String
        <VBFixedString(5)> Dim SUBACT0 As String
        <VBFixedString(1)> Dim invadd0 As String          'sub address tag
        <VBFixedString(8)> Dim cdate0 As String   'date created, yyyymmdd
        <VBFixedString(10)> Dim tottax0 As String ' GST total
        <VBFixedString(10)> Dim paytype0 As String  'payment method
        <VBFixedString(1)> Dim ripexport0 As String
        <VBFixedString(1)> Dim exportPre0 As String
        <VBFixedString(4)> Dim exportNum0 As String
        <VBFixedString(1)> Dim sentEmail0 As String

    End Structure
    ''' <summary>
    ''' 184 characters of header fields, then 20 iLIST entries of 119 characters (2380), then 80
    ''' characters of tail fields. That makes 2644 in all, the value of pdabotln.
    ''' </summary>
    Public Structure pdaINVBOT
        <VBFixedString(15)> Dim first0 As String
        <VBFixedString(30)> Dim contact0 As String
        <VBFixedString(40)> Dim add0 As String
        <VBFixedString(30)> Dim city0 As String
        <VBFixedString(8)> Dim post0 As String
        <VBFixedString(12)> Dim stax0 As String
        <VBFixedString(14)> Dim mob0 As String
        <VBFixedString(10)> Dim pointbal0 As String
        <VBFixedString(10)> Dim totlab0 As String
        <VBFixedString(10)> Dim totmark0 As String
        <VBFixedString(1)> Dim rate0 As String
        <VBFixedString(4)> Dim page20 As String

        ''' <summary>
        ''' This array must hold at least 20 entries before ToString runs. pdaBotClear and
        ''' StringToIvBot both ReDim it to exactly that size.
        ''' </summary>
        <VBFixedString(2380)> Dim page1List0() As iLIST '20 x 119  = 2380
        <VBFixedString(2)> Dim pagelen0 As String
        <VBFixedString(40)> Dim dadd0 As String
        <VBFixedString(30)> Dim dcity0 As String
        <VBFixedString(8)> Dim dpost0 As String

        ''' <summary>
        ''' Joins every field into one 2644-character string in the order StringToIvBot reads it
        ''' back. Each value is padded with spaces and then cut with Mid$ to its width, so a short
        ''' or over-long value still lands at its fixed position. If page1List0 is Nothing or has
        ''' fewer than 20 entries, indexing it raises an error.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String
            result = Mid$(first0.PadRight(15), 1, 15) _
                & Mid$(contact0.PadRight(30), 1, 30) _
                & Mid$(add0.PadRight(40), 1, 40) _
                & Mid$(city0.PadRight(30), 1, 30) _
                & Mid$(post0.PadRight(8), 1, 8) _
                & Mid$(stax0.PadRight(12), 1, 12) _
                & Mid$(mob0.PadRight(14), 1, 14) _
                & Mid$(pointbal0.PadRight(10), 1, 10) _
                & Mid$(totlab0.PadRight(10), 1, 10) _
                & Mid$(totmark0.PadRight(10), 1, 10) _
                & Mid$(rate0.PadRight(1), 1, 1) _
                & Mid$(page20.PadRight(4), 1, 4)
            For I = 0 To 19
                result = result _
                    & Mid$(page1List0(I).ipartfile0.PadRight(8), 1, 8) _
                    & Mid$(page1List0(I).irecord0.PadRight(5), 1, 5) _
                    & Mid$(page1List0(I).ipart0.PadRight(15), 1, 15) _
                    & Mid$(page1List0(I).ipartdis0.PadRight(45), 1, 45) _
                    & Mid$(page1List0(I).ibuy0.PadRight(9), 1, 9) _
                    & Mid$(page1List0(I).points0.PadRight(1), 1, 1) _
                    & Mid$(page1List0(I).iqut0.PadRight(6), 1, 6) _
                    & Mid$(page1List0(I).itax0.PadRight(4), 1, 4) _
                    & Mid$(page1List0(I).sell0.PadRight(10), 1, 10) _
                    & Mid$(page1List0(I).linkQty0.PadRight(6), 1, 6) _
                    & Mid$(page1List0(I).itaxba0.PadRight(1), 1, 1) _
                    & Mid$(page1List0(I).iRRP0.PadRight(9), 1, 9)
            Next
            ' The tail begins at position 2565, because 184 + 20 × 119 = 2564 characters come
            ' before it.
            result = result _
                & Mid$(pagelen0.PadRight(2), 1, 2) _
                & Mid$(dadd0.PadRight(40), 1, 40) _
                & Mid$(dcity0.PadRight(30), 1, 30) _
                & Mid$(dpost0.PadRight(8), 1, 8)
            Return result
        End Function

    End Structure
    ''' <summary>
    ''' 60 × 119 = 7140 characters, equal to pdabot2ln and to the pdainvbot20 slot of SAVESTRUCT.
    ''' </summary>
    Public Structure INVBOT2
        <VBFixedString(7140)> Dim page2List0() As iLIST ' 60 lines, the first one is not printed

        ''' <summary>
        ''' Builds the 7140-character text that StringToIvBot2 splits again entry by entry, in steps
        ''' of 119. page2List0 needs all 60 entries, and pdaInvBot2Clear and StringToIvBot2 both
        ''' create them. Like the pdaINVBOT version, the loop uses the module-level I.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = ""
            For I = 0 To 59
                result = result _
                    & Mid$(page2List0(I).ipartfile0.PadRight(8), 1, 8) _
                    & Mid$(page2List0(I).irecord0.PadRight(5), 1, 5) _
                    & Mid$(page2List0(I).ipart0.PadRight(15), 1, 15) _
                    & Mid$(page2List0(I).ipartdis0.PadRight(45), 1, 45) _
                    & Mid$(page2List0(I).ibuy0.PadRight(9), 1, 9) _
                    & Mid$(page2List0(I).points0.PadRight(1), 1, 1) _
                    & Mid$(page2List0(I).iqut0.PadRight(6), 1, 6) _
                    & Mid$(page2List0(I).itax0.PadRight(4), 1, 4) _
                    & Mid$(page2List0(I).sell0.PadRight(10), 1, 10) _
                    & Mid$(page2List0(I).linkQty0.PadRight(6), 1, 6) _
                    & Mid$(page2List0(I).itaxba0.PadRight(1), 1, 1) _
                    & Mid$(page2List0(I).iRRP0.PadRight(9), 1, 9)
            Next
            Return result
        End Function
    End Structure
    ''' <summary>
    ''' 2560 = 20 × 128, where 128 is the width of an InvLine, and it equals IvbotLn.
    ''' </summary>
    Public Structure ivbot1
        <VBFixedString(2560)> Dim line0() As InvLine
    End Structure
    ''' <summary>
    ''' 7680 = 60 × 128, equal to Ivbot2Ln.
    ''' </summary>
    Public Structure ivbot2
        <VBFixedString(7680)> Dim line0() As InvLine
    End Structure
    Public Structure fileNote
        <VBFixedString(40)> Dim Note0 As String
    End Structure
    Public Structure memo
        <VBFixedString(256)> Dim TextMemo0 As String
    End Structure
    Public Structure notes
        <VBFixedString(2000)> Dim TextNotes0 As String
    End Structure

    'INVOICE STATEMENT DEFINITION
    Public Structure invStatementAray
        <VBFixedString(1)> Dim SPre0 As String
        <VBFixedString(5)> Dim SIvNum0 As String
        <VBFixedString(1)> Dim SIvAge0 As String
    End Structure
    ''' <summary>
    ''' The widths add up to 512, the value in IvTopLn. cleanInvTop resets every field here except
    ''' recordnum0.
    ''' </summary>
    Public Structure InvTop
        <VBFixedString(5)> Dim recordnum0 As String
        <VBFixedString(1)> Dim IPre0 As String
        <VBFixedString(1)> Dim Stat0 As String
        <VBFixedString(1)> Dim printStat0 As String
        <VBFixedString(2)> Dim PageLen0 As String
        <VBFixedString(5)> Dim Page2recnum0 As String
        <VBFixedString(5)> Dim Actnum0 As String
        <VBFixedString(5)> Dim LinkedActnum0 As String
        <VBFixedString(40)> Dim name0 As String
        <VBFixedString(15)> Dim first0 As String
        <VBFixedString(30)> Dim contact0 As String
        <VBFixedString(40)> Dim add0 As String
        <VBFixedString(30)> Dim city0 As String
        <VBFixedString(8)> Dim post0 As String
        <VBFixedString(40)> Dim Dadd0 As String
        <VBFixedString(30)> Dim Dcity0 As String
        <VBFixedString(8)> Dim Dpost0 As String
        <VBFixedString(1)> Dim add2tag0 As String
        <VBFixedString(1)> Dim sentEmail0 As String
        <VBFixedString(14)> Dim ph0 As String
        <VBFixedString(14)> Dim fax0 As String
        <VBFixedString(14)> Dim MOB0 As String
        <VBFixedString(2)> Dim term0 As String
        <VBFixedString(1)> Dim rate0 As String
        <VBFixedString(1)> Dim md0 As String
        <VBFixedString(2)> Dim IDay0 As String
        <VBFixedString(2)> Dim IMonth0 As String
        <VBFixedString(4)> Dim IYear0 As String
        <VBFixedString(16)> Dim order0 As String
        <VBFixedString(16)> Dim spare10 As String
        <VBFixedString(16)> Dim code0 As String
        <VBFixedString(16)> Dim job0 As String
        <VBFixedString(14)> Dim taxnum0 As String
        <VBFixedString(8)> Dim crdate0 As String
        <VBFixedString(11)> Dim invTotal0 As String

        <VBFixedString(10)> Dim PartPaid0 As String
        <VBFixedString(10)> Dim LabourTot0 As String
        <VBFixedString(10)> Dim invtaxtot0 As String   'gst
        <VBFixedString(10)> Dim ProfitXTaxTot0 As String  'markup
        <VBFixedString(14)> Dim pointBAL0 As String

        <VBFixedString(3)> Dim Staff0 As String

        <VBFixedString(10)> Dim PaymentType0 As String
        <VBFixedString(1)> Dim locktag0 As String
        <VBFixedString(1)> Dim doctag0 As String
        <VBFixedString(1)> Dim hiretag0 As String
        <VBFixedString(5)> Dim ArayRecNum0 As String
        <VBFixedString(5)> Dim time0 As String        'updated time
        <VBFixedString(5)> Dim pda0 As String
        <VBFixedString(2)> Dim ServiceMan0 As String
        <VBFixedString(1)> Dim JobStat0 As String
        <VBFixedString(1)> Dim Jobclass0 As String
        <VBFixedString(4)> Dim JobHours0 As String

        ''' <summary>
        ''' Returns the sort key chosen by SortIndex 1 to 13; any other value sorts by ArayRecNum0
        ''' alone. Most keys end with IPre0 and ArayRecNum0, so records whose leading fields are
        ''' equal still fall into prefix and number order.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = Nothing
            If SortIndex > 0 And SortIndex < 14 Then
                If SortIndex = 1 Then
                    result = IPre0 & ArayRecNum0
                ElseIf SortIndex = 2 Then
                    result = Actnum0 & IPre0 & ArayRecNum0
                ElseIf SortIndex = 3 Then
                    result = name0 & IPre0 & ArayRecNum0
                ElseIf SortIndex = 4 Then
                    result = Stat0 & IPre0 & ArayRecNum0
                ElseIf SortIndex = 5 Then
                    ' Year, month, day order makes text order follow the invoice date. md0 and
                    ' term0 then order invoices that share a date.
                    result = IYear0 & IMonth0 & IDay0 & md0 & term0
                ElseIf SortIndex = 6 Then
                    result = crdate0 & time0 & IPre0 & ArayRecNum0
                ElseIf SortIndex = 7 Then
                    result = IYear0 & IMonth0 & IDay0 & ArayRecNum0
                ElseIf SortIndex = 8 Then
                    ' Adds the two numeric flags. With each flag at 0 or 1, an invoice both
                    ' printed and emailed gives 2, one with a single flag set gives 1, and neither
                    ' gives 0; ArayRecNum0 follows the digit.
                    result = (Val(printStat0) + Val(sentEmail0)).ToString & ArayRecNum0
                ElseIf SortIndex = 9 Then
                    result = invTotal0
                ElseIf SortIndex = 10 Then
                    result = job0
                ElseIf SortIndex = 11 Then
                    result = order0
                ElseIf SortIndex = 12 Then
                    result = contact0
                ElseIf SortIndex = 13 Then
                    result = PaymentType0
                End If
            Else
                result = ArayRecNum0
            End If
            Return result
        End Function
    End Structure

    ''' <summary>
    ''' Fourteen fields totalling 128 characters. Twenty of these fill ivbot1 and sixty fill ivbot2.
    ''' </summary>
    Public Structure InvLine
        <VBFixedString(5)> Dim recordNum0 As String
        <VBFixedString(8)> Dim FileName0 As String
        <VBFixedString(6)> Dim Qty0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(1)> Dim Points0 As String
        <VBFixedString(10)> Dim cost0 As String
        <VBFixedString(4)> Dim tax0 As String
        <VBFixedString(10)> Dim Sell0 As String
        <VBFixedString(10)> Dim Retail0 As String
        <VBFixedString(1)> Dim TaxBeforMarkup0 As String
        <VBFixedString(6)> Dim bin0 As String
        <VBFixedString(6)> Dim linkQty0 As String

        <VBFixedString(1)> Dim spare0 As String

        ''' <summary>
        ''' Sell and quantity keys go through Val and zero padding so that text order is numeric
        ''' order. For example, Sell0 of 12.5 gives 0000012.50, and with Qty0 of 4 the line-total
        ''' key is 0000050.00. SortIndex 6, 0, negatives and values from 8 up all give spare0,
        ''' linkQty0 and bin0 joined.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = Nothing
            If SortIndex > 0 And SortIndex < 8 Then
                If SortIndex = 1 Then
                    result = partnum0
                ElseIf SortIndex = 2 Then
                    result = partname0
                ElseIf SortIndex = 3 Then
                    result = Format$(Val(Sell0), "0000000.00")
                ElseIf SortIndex = 4 Then
                    result = Format$(Val(Qty0), "00000.00")
                ElseIf SortIndex = 5 Then
                    result = Format$(Val(Sell0) * Val(Qty0), "0000000.00")
                ElseIf SortIndex = 6 Then
                    result = spare0 & linkQty0 & bin0
                ElseIf SortIndex = 7 Then
                    ' Retail0 is trimmed before bin0 is appended, so its padding does not push
                    ' bin0 further along the key.
                    result = Trim$(Retail0) & bin0
                End If
            Else
                result = spare0 & linkQty0 & bin0
            End If
            Return result
        End Function
    End Structure
    ''' <summary>
    ''' The field offsets inside the 119 characters are 0, 8, 13, 28, 73, 82, 83, 89, 93, 103, 109
    ''' and 110. These are the steps StringToIvBot and StringToIvBot2 add to the start of each
    ''' entry.
    ''' </summary>
    Public Structure iLIST               '119 long
        <VBFixedString(8)> Dim ipartfile0 As String
        <VBFixedString(5)> Dim irecord0 As String
        <VBFixedString(15)> Dim ipart0 As String
        <VBFixedString(45)> Dim ipartdis0 As String
        <VBFixedString(9)> Dim ibuy0 As String
        <VBFixedString(1)> Dim points0 As String
        <VBFixedString(6)> Dim iqut0 As String
        <VBFixedString(4)> Dim itax0 As String
        <VBFixedString(10)> Dim sell0 As String
        <VBFixedString(6)> Dim linkQty0 As String
        <VBFixedString(1)> Dim itaxba0 As String
        <VBFixedString(9)> Dim iRRP0 As String

        ''' <summary>
        ''' Pads each field but never cuts it, so a value longer than its width makes the result
        ''' longer than 119 characters. The ToString methods of pdaINVBOT and INVBOT2 cut each field
        ''' with Mid$ instead.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ipartfile0.PadRight(8) _
                & irecord0.PadRight(5) _
                & ipart0.PadRight(15) _
                & ipartdis0.PadRight(45) _
                & ibuy0.PadRight(9) _
                & points0.PadRight(1) _
                & iqut0.PadRight(6) _
                & itax0.PadRight(4) _
                & sell0.PadRight(10) _
                & linkQty0.PadRight(6) _
                & itaxba0.PadRight(1) _
                & iRRP0.PadRight(9)
        End Function

    End Structure

    ''' <summary>
    ''' 80 characters in all, matching hotln.
    ''' </summary>
    Public Structure hotkey
        <VBFixedString(1)> Dim AskQut0 As String
        <VBFixedString(1)> Dim AskPrice0 As String
        <VBFixedString(1)> Dim AskDis0 As String
        <VBFixedString(1)> Dim findpartnum0 As String
        <VBFixedString(1)> Dim findpartdes0 As String
        <VBFixedString(1)> Dim findpartcatalog0 As String
        <VBFixedString(1)> Dim findpartgroup0 As String
        <VBFixedString(1)> Dim findpartnote0 As String
        <VBFixedString(30)> Dim finddata0 As String
        <VBFixedString(30)> Dim caption0 As String
        <VBFixedString(1)> Dim color0 As String
        <VBFixedString(1)> Dim hotmode0 As String
        <VBFixedString(1)> Dim fullList0 As String
        <VBFixedString(1)> Dim exstend0 As String
        <VBFixedString(1)> Dim Precode0 As String
        <VBFixedString(7)> Dim hSpare0 As String
    End Structure


    ''' <summary>
    ''' 192 characters, the record width LOADHEAD passes when reading lhead1.fil. GetFontFromRecordf
    ''' reads fontname0 and the three style flags, and LOADHEAD uses textdata0.
    ''' </summary>
    Public Structure head
        <VBFixedString(100)> Dim textdata0 As String
        <VBFixedString(40)> Dim fontname0 As String
        <VBFixedString(20)> Dim colorname0 As String
        <VBFixedString(2)> Dim sizenum0 As String
        <VBFixedString(1)> Dim boldtype0 As String
        <VBFixedString(1)> Dim ittype0 As String
        <VBFixedString(1)> Dim underline0 As String
        <VBFixedString(6)> Dim toppos0 As String
        <VBFixedString(6)> Dim leftpos0 As String
        <VBFixedString(3)> Dim width0 As String
        <VBFixedString(3)> Dim height0 As String
        <VBFixedString(9)> Dim spare0 As String
    End Structure

    ''' <summary>
    ''' Each slot width equals a constant: pdacustln 416, part1ln 100, part2ln 102, pdatopln 203,
    ''' pdabot2ln 7140 and pdabotln 2644. Part1RecToString and Part2RecToString fill the two part
    ''' slots.
    ''' </summary>
    Public Structure SAVESTRUCT
        <VBFixedString(416)> Dim pdacust0 As String
        <VBFixedString(100)> Dim part10 As String
        <VBFixedString(102)> Dim part20 As String
        <VBFixedString(203)> Dim pdainvtop0 As String
        <VBFixedString(7140)> Dim pdainvbot20 As String
        <VBFixedString(2644)> Dim pdainvbot0 As String
    End Structure
    ''' <summary>
    ''' 70 characters, equal to Userln. User0 has room for 51 entries, at indices 0 to 50.
    ''' </summary>
    Public Structure User
        <VBFixedString(2)> Dim userNum0 As String
        <VBFixedString(14)> Dim username0 As String
        <VBFixedString(50)> Dim userEmail0 As String
        <VBFixedString(4)> Dim userpin0 As String
    End Structure

    Public checkstop As Integer = 0
    Public pageNum As Integer = 1

    ''' <summary>
    ''' Formats zero as currency and keeps the text before the first 0, so a format such as $0.00
    ''' gives $. When the symbol follows the number, IndexOf returns 0 and CY is empty.
    ''' </summary>
    Public CY As String = Left$(Format$(0, "c"),
                         Format$(0, "c").IndexOf("0"))
    Public CF As String = "0.00"

    Public taxL As String = "GST"
    Public newpage As Integer = 0
    Public Syncln As Integer = 704
    Public utln As Integer = 704
    Public SUln As Integer = 1024
    ''' <summary>
    ''' Several of these record lengths equal summed field widths: IvTopLn 512 for InvTop, IvbotLn
    ''' 2560 for ivbot1, Ivbot2Ln 7680 for ivbot2, and SUln 1024 for AllSetup.
    ''' </summary>
    Public IvTopLn As Integer = 512
    Public IvbotLn As Integer = 2560
    Public Ivbot2Ln As Integer = 7680
    ''' <summary>
    ''' An array declared with (80) has 81 elements, at indices 0 to 80.
    ''' </summary>
    Public ivlist0(80) As InvLine
    Public IvListOrig0(80) As InvLine
    Public ilist0(80) As iLIST
    Public custln As Integer = 464
    Public csort As Integer = 1
    Public saleLn As Integer = 624
    Public group0(5) As String
    ''' <summary>
    ''' The width lengths continue: RCln 272 for LedReccord, depln 32 for depositnumfile, and below
    ''' them bkln 96, Userln 70 and catln 64 for bank, User and catarray.
    ''' </summary>
    Public RCln As Integer = 272
    Public depln As Integer = 32
    Public deposit0(500) As depositnumfile

    Public bkln As Integer = 96
    Public bank0(20) As bank
    Public User0(50) As User
    Public Userln As Integer = 70
    Public cat0(155) As catarray
    Public catln As Integer = 64

    Public compsetupln As Integer = 2048

    Public pinsetupln As Integer = 250
    Public buildln As Integer = 96
    Public hotln As Integer = 80
    ''' <summary>
    ''' 19 entries. LOADHEAD fills indices 1 to 18 and reads 1 and 13 to 17, so it never loads index
    ''' 0.
    ''' </summary>
    Public HEAD0(18) As head
    ''' <summary>
    ''' LOADHEAD creates each of these as a new Bitmap, either from the file named in HEAD0 or from
    ''' the white resource.
    ''' </summary>
    Public LogoImage, payImage1, payImage2, payImage3, payImage4 As Bitmap

    ''' <summary>
    ''' Resets an InvTop passed by reference to blank or default values so that a new invoice starts
    ''' empty; recordnum0 keeps whatever it held. The date fields come from dateday0, datemonth0 and
    ''' dateyear0, so loaddate must have run first to set them.
    ''' </summary>
    Public Sub cleanInvTop(ByRef invtopclean0 As invModule.InvTop)
        invtopclean0.IPre0 = Space$(1)
        invtopclean0.Stat0 = Space$(1)
        invtopclean0.printStat0 = "0"
        ' Two characters, a space and 0, so Val reads it as 0 while the field still fills its full
        ' width.
        invtopclean0.PageLen0 = " 0"
        invtopclean0.Page2recnum0 = Space$(5)
        invtopclean0.Actnum0 = Space$(5)
        invtopclean0.LinkedActnum0 = Space$(5)
        invtopclean0.name0 = Space$(40)
        invtopclean0.first0 = Space$(15)
        invtopclean0.contact0 = Space$(30)
        invtopclean0.add0 = Space$(40)
        invtopclean0.city0 = Space$(30)
        invtopclean0.post0 = Space$(8)
        invtopclean0.Dadd0 = Space$(40)
        invtopclean0.Dcity0 = Space$(30)
        invtopclean0.Dpost0 = Space$(8)
        invtopclean0.add2tag0 = "0"
        invtopclean0.sentEmail0 = "0"
        invtopclean0.ph0 = Space$(14)
        invtopclean0.fax0 = Space$(14)
        invtopclean0.MOB0 = Space$(14)
        ' Two digits here, whereas pdaTopClear and ClearcustRecord store a single 7.
        invtopclean0.term0 = "07"
        invtopclean0.rate0 = "R"
        invtopclean0.md0 = "D"
        invtopclean0.IDay0 = dateday0
        invtopclean0.IMonth0 = datemonth0
        invtopclean0.IYear0 = dateyear0
        invtopclean0.order0 = Space$(16)
        invtopclean0.spare10 = Space$(16)
        invtopclean0.code0 = Space$(16)
        invtopclean0.job0 = Space$(16)
        invtopclean0.taxnum0 = Space$(14)
        ' Stored as yyyymmdd so that the creation date sorts as text, which InvTop.ToString relies
        ' on for SortIndex 6.
        invtopclean0.crdate0 = dateyear0 & datemonth0 & dateday0
        invtopclean0.invTotal0 = Space$(11)
        invtopclean0.PartPaid0 = Space$(10)
        invtopclean0.LabourTot0 = Space$(10)
        invtopclean0.invtaxtot0 = Space$(10)
        invtopclean0.ProfitXTaxTot0 = Space$(10)
        invtopclean0.pointBAL0 = Space$(14)
        invtopclean0.Staff0 = Space$(3)
        invtopclean0.PaymentType0 = Space$(10)
        invtopclean0.locktag0 = "0"
        invtopclean0.doctag0 = "0"
        invtopclean0.hiretag0 = "0"
        invtopclean0.ArayRecNum0 = Space$(5)
        invtopclean0.time0 = Space$(5)
        invtopclean0.pda0 = Space$(5)
        invtopclean0.ServiceMan0 = "00"
        invtopclean0.JobStat0 = "0"
        invtopclean0.Jobclass0 = Space$(1)
        invtopclean0.JobHours0 = Space$(4)
    End Sub

    ''' <summary>
    ''' Blanks an InvLine in place. Points0 and TaxBeforMarkup0 take their defaults from AllSetup0,
    ''' so AllSetup0 must be loaded first.
    ''' </summary>
    Public Sub cleanInvline(ByRef invLineClean0 As invModule.InvLine)
        invLineClean0.recordNum0 = Space$(5)
        invLineClean0.FileName0 = Space$(8)
        invLineClean0.Qty0 = Space$(6)
        invLineClean0.partnum0 = Space$(15)
        invLineClean0.partname0 = Space$(45)
        invLineClean0.Points0 = Trim$(AllSetup0.PointsPerDoll0)
        invLineClean0.cost0 = Space$(10)
        invLineClean0.tax0 = Space$(4)
        invLineClean0.Sell0 = Space$(10)
        invLineClean0.Retail0 = "0" & Space$(9)
        ' Val turns the setting into a number and back, so a blank or non-numeric setting becomes
        ' 0 and a 1 stays 1.
        invLineClean0.TaxBeforMarkup0 = Val(AllSetup0.TaxBeforMarkup0).ToString
        invLineClean0.bin0 = Space$(6)
        invLineClean0.linkQty0 = Space$(6)
        invLineClean0.spare0 = " "

    End Sub
    ''' <summary>
    ''' Resets the shared pdaTOPREC0 to an empty invoice header dated today. The date comes from the
    ''' system clock, not the loaddate globals. Record0 is not touched.
    ''' </summary>
    Public Sub pdaTopClear()

        pdaTOPREC0.stat0 = "N".PadRight(1)
        pdaTOPREC0.act0 = "".PadRight(5)
        pdaTOPREC0.name0 = "".PadRight(40)
        pdaTOPREC0.iday0 = Format$(Date.Now.Day, "00")
        pdaTOPREC0.imonth0 = Format$(Date.Now.Month, "00")
        pdaTOPREC0.iyear0 = Format$(Date.Now.Year, "0000")
        pdaTOPREC0.ipre0 = " "
        pdaTOPREC0.term0 = "7"
        pdaTOPREC0.prnstat0 = "N"
        pdaTOPREC0.ph0 = "".PadRight(14)
        pdaTOPREC0.partpay0 = "".PadRight(10)
        pdaTOPREC0.total0 = "".PadRight(11)
        pdaTOPREC0.order0 = "".PadRight(16)
        pdaTOPREC0.md0 = "M"
        pdaTOPREC0.job0 = "".PadRight(16)
        pdaTOPREC0.code0 = "".PadRight(16)
        pdaTOPREC0.spare10 = "".PadRight(16)
        pdaTOPREC0.SUBACT0 = "".PadRight(5)
        pdaTOPREC0.invadd0 = "0"

        ' Eight characters in yyyymmdd order, the full width of cdate0.
        pdaTOPREC0.cdate0 = Format$(Date.Now.Year, "0000") & Format$(Date.Now.Month, "00") & Format$(Date.Now.Day, "00")
        pdaTOPREC0.tottax0 = "".PadRight(10)
        pdaTOPREC0.paytype0 = "".PadRight(10)

        pdaTOPREC0.ripexport0 = "0"
        pdaTOPREC0.exportPre0 = "0"
        pdaTOPREC0.exportNum0 = "0".PadRight(4)
        pdaTOPREC0.sentEmail0 = "0"

    End Sub
    ''' <summary>
    ''' Empties the shared pdaINVBOT0 and recreates page1List0 with exactly 20 blank entries, the
    ''' count pdaINVBOT.ToString needs. The itaxba0 of each entry takes the tax-before-markup
    ''' setting from AllSetup0.
    ''' </summary>
    Public Sub pdaBotClear()

        pdaINVBOT0.first0 = "".PadRight(15)
        pdaINVBOT0.contact0 = "".PadRight(30)
        pdaINVBOT0.add0 = "".PadRight(40)
        pdaINVBOT0.city0 = "".PadRight(30)
        pdaINVBOT0.post0 = "".PadRight(8)
        pdaINVBOT0.stax0 = "".PadRight(12)
        pdaINVBOT0.mob0 = "".PadRight(14)
        pdaINVBOT0.pointbal0 = "".PadRight(10)
        pdaINVBOT0.totlab0 = "".PadRight(10)
        pdaINVBOT0.totmark0 = "".PadRight(10)
        pdaINVBOT0.rate0 = "R"
        pdaINVBOT0.page20 = "".PadRight(4)

        ' ReDim without Preserve discards any previous entries before they are blanked.
        ReDim pdaINVBOT0.page1List0(19)
        For I = 0 To 19
            pdaINVBOT0.page1List0(I).ipartfile0 = "".PadRight(8)
            pdaINVBOT0.page1List0(I).irecord0 = "".PadRight(5)
            pdaINVBOT0.page1List0(I).ipart0 = "".PadRight(15)
            pdaINVBOT0.page1List0(I).ipartdis0 = "".PadRight(45)
            pdaINVBOT0.page1List0(I).ibuy0 = "".PadRight(9)
            pdaINVBOT0.page1List0(I).points0 = "".PadRight(1)
            pdaINVBOT0.page1List0(I).iqut0 = "".PadRight(6)
            pdaINVBOT0.page1List0(I).itax0 = "".PadRight(4)
            pdaINVBOT0.page1List0(I).sell0 = "".PadRight(10)
            pdaINVBOT0.page1List0(I).linkQty0 = "".PadRight(6)
            ' Str$ puts a leading space before a positive number and Trim$ removes it, so 1 stays
            ' 1 and a blank setting becomes 0.
            pdaINVBOT0.page1List0(I).itaxba0 = Trim$(Str$(Val(AllSetup0.TaxBeforMarkup0)))
            pdaINVBOT0.page1List0(I).iRRP0 = "".PadRight(9)
        Next
        pdaINVBOT0.pagelen0 = "".PadRight(2)
        pdaINVBOT0.dadd0 = "".PadRight(40)
        pdaINVBOT0.dcity0 = "".PadRight(30)
        pdaINVBOT0.dpost0 = "".PadRight(8)

    End Sub
    ''' <summary>
    ''' Does for the 60 entries of pdainvbot20 what pdaBotClear does for page1List0, creating the
    ''' full count INVBOT2.ToString needs.
    ''' </summary>
    Public Sub pdaInvBot2Clear()

        ReDim pdainvbot20.page2List0(59)
        For I = 0 To 59
            pdainvbot20.page2List0(I).ipartfile0 = "".PadRight(8)
            ' Runs after the blanking line within the same pass, so only entry 0 ends up with
            ' eight # characters in its file slot.
            If I = 0 Then pdainvbot20.page2List0(0).ipartfile0 = "########"
            pdainvbot20.page2List0(I).irecord0 = "".PadRight(5)
            pdainvbot20.page2List0(I).ipart0 = "".PadRight(15)
            pdainvbot20.page2List0(I).ipartdis0 = "".PadRight(45)
            pdainvbot20.page2List0(I).ibuy0 = "".PadRight(9)
            pdainvbot20.page2List0(I).points0 = "".PadRight(1)
            pdainvbot20.page2List0(I).iqut0 = "".PadRight(6)
            pdainvbot20.page2List0(I).itax0 = "".PadRight(4)
            pdainvbot20.page2List0(I).sell0 = "".PadRight(10)
            pdainvbot20.page2List0(I).linkQty0 = "".PadRight(6)
            pdainvbot20.page2List0(I).itaxba0 = Val(AllSetup0.TaxBeforMarkup0).ToString
            pdainvbot20.page2List0(I).iRRP0 = "".PadRight(9)
        Next

    End Sub
    ''' <summary>
    ''' Splits a 203-character header string into the shared pdaTOPREC0, reading each field at its
    ''' fixed 1-based Mid$ position. For a shorter string, Mid$ returns empty text for each field
    ''' that starts past the end, so a truncated record leaves the later fields empty without any
    ''' error.
    ''' </summary>
    Public Sub StringToIvtop(ByVal tempstr As String)

        pdaTOPREC0.Record0 = Mid$(tempstr, 1, 4)
        pdaTOPREC0.stat0 = Mid$(tempstr, 5, 1)                 '4
        pdaTOPREC0.act0 = Mid$(tempstr, 6, 5)                  '5
        pdaTOPREC0.name0 = Mid$(tempstr, 11, 40)

        pdaTOPREC0.iday0 = Mid$(tempstr, 51, 2)
        pdaTOPREC0.imonth0 = Mid$(tempstr, 53, 2)
        pdaTOPREC0.iyear0 = Mid$(tempstr, 55, 4)

        pdaTOPREC0.ipre0 = Mid$(tempstr, 59, 1)
        pdaTOPREC0.term0 = Mid$(tempstr, 60, 2)
        pdaTOPREC0.prnstat0 = Mid$(tempstr, 62, 1)

        pdaTOPREC0.ph0 = Mid$(tempstr, 63, 14)

        pdaTOPREC0.partpay0 = Mid$(tempstr, 77, 10)

        pdaTOPREC0.total0 = Mid$(tempstr, 87, 11)
        pdaTOPREC0.order0 = Mid$(tempstr, 98, 16)
        pdaTOPREC0.md0 = Mid$(tempstr, 114, 1)
        pdaTOPREC0.job0 = Mid$(tempstr, 115, 16)
        pdaTOPREC0.code0 = Mid$(tempstr, 131, 16)
        pdaTOPREC0.spare10 = Mid$(tempstr, 147, 16) '16
        pdaTOPREC0.SUBACT0 = Mid$(tempstr, 163, 5)    '5
        pdaTOPREC0.invadd0 = Mid$(tempstr, 168, 1)    '1
        ' Positions continue the running sum of widths: invadd0 at 168 plus its 1 character puts
        ' this 8-character date at 169, and tottax0 follows at 177.
        pdaTOPREC0.cdate0 = Mid$(tempstr, 169, 8) '8
        pdaTOPREC0.tottax0 = Mid$(tempstr, 177, 10)    '10
        pdaTOPREC0.paytype0 = Mid$(tempstr, 187, 10)    '10
        pdaTOPREC0.ripexport0 = Mid$(tempstr, 197, 1) '1
        pdaTOPREC0.exportPre0 = Mid$(tempstr, 198, 1) '1
        pdaTOPREC0.exportNum0 = Mid$(tempstr, 199, 4) '4
        pdaTOPREC0.sentEmail0 = Mid$(tempstr, 203, 1)

    End Sub
    ''' <summary>
    ''' Reverses pdaINVBOT.ToString by splitting a 2644-character string into pdaINVBOT0: header
    ''' fields first, then 20 list entries, then the tail.
    ''' </summary>
    Public Sub StringToIvBot(ByVal tempstr As String)

        pdaINVBOT0.first0 = Mid$(tempstr, 1, 15)
        pdaINVBOT0.contact0 = Mid$(tempstr, 16, 30)
        pdaINVBOT0.add0 = Mid$(tempstr, 46, 40)
        pdaINVBOT0.city0 = Mid$(tempstr, 86, 30)
        pdaINVBOT0.post0 = Mid$(tempstr, 116, 8)

        pdaINVBOT0.stax0 = Mid$(tempstr, 124, 12)
        pdaINVBOT0.mob0 = Mid$(tempstr, 136, 14)
        pdaINVBOT0.pointbal0 = Mid$(tempstr, 150, 10)
        pdaINVBOT0.totlab0 = Mid$(tempstr, 160, 10)
        pdaINVBOT0.totmark0 = Mid$(tempstr, 170, 10)
        pdaINVBOT0.rate0 = Mid$(tempstr, 180, 1)
        pdaINVBOT0.page20 = Mid$(tempstr, 181, 4)

        Dim hstart As Integer = 185
        ReDim pdaINVBOT0.page1List0(19)
        For I = 0 To 19
            pdaINVBOT0.page1List0(I).ipartfile0 = Mid$(tempstr, hstart, 8)
            ' The added offsets 8, 13, 28 and onward are the running widths inside iLIST.
            pdaINVBOT0.page1List0(I).irecord0 = Mid$(tempstr, hstart + 8, 5)
            pdaINVBOT0.page1List0(I).ipart0 = Mid$(tempstr, hstart + 13, 15)
            pdaINVBOT0.page1List0(I).ipartdis0 = Mid$(tempstr, hstart + 28, 45)
            pdaINVBOT0.page1List0(I).ibuy0 = Mid$(tempstr, hstart + 73, 9)
            pdaINVBOT0.page1List0(I).points0 = Mid$(tempstr, hstart + 82, 1)
            pdaINVBOT0.page1List0(I).iqut0 = Mid$(tempstr, hstart + 83, 6)
            pdaINVBOT0.page1List0(I).itax0 = Mid$(tempstr, hstart + 89, 4)
            pdaINVBOT0.page1List0(I).sell0 = Mid$(tempstr, hstart + 93, 10)
            pdaINVBOT0.page1List0(I).linkQty0 = Mid$(tempstr, hstart + 103, 6)
            pdaINVBOT0.page1List0(I).itaxba0 = Mid$(tempstr, hstart + 109, 1)
            pdaINVBOT0.page1List0(I).iRRP0 = Mid$(tempstr, hstart + 110, 9)

            hstart = hstart + ilistln

        Next
        ' Fixed positions follow the last entry: pagelen0 at 2565, then 40, 30 and 8 characters,
        ' ending at 2644.
        pdaINVBOT0.pagelen0 = Mid$(tempstr, 2565, 2)
        pdaINVBOT0.dadd0 = Mid$(tempstr, 2567, 40)
        pdaINVBOT0.dcity0 = Mid$(tempstr, 2607, 30)
        pdaINVBOT0.dpost0 = Mid$(tempstr, 2637, 8)

    End Sub
    ''' <summary>
    ''' Splits the 7140-character text from INVBOT2.ToString into the 60 entries of pdainvbot20. It
    ''' starts at 1 and steps by ilistln, so entry 59 begins at 7022. A shorter string leaves the
    ''' later entries empty.
    ''' </summary>
    Public Sub StringToIvBot2(ByVal tempstr As String)

        Dim hstart As Integer = 1
        ReDim pdainvbot20.page2List0(59)

        For I = 0 To 59
            pdainvbot20.page2List0(I).ipartfile0 = Mid$(tempstr, hstart, 8)
            pdainvbot20.page2List0(I).irecord0 = Mid$(tempstr, hstart + 8, 5)
            pdainvbot20.page2List0(I).ipart0 = Mid$(tempstr, hstart + 13, 15)
            pdainvbot20.page2List0(I).ipartdis0 = Mid$(tempstr, hstart + 28, 45)
            pdainvbot20.page2List0(I).ibuy0 = Mid$(tempstr, hstart + 73, 9)
            pdainvbot20.page2List0(I).points0 = Mid$(tempstr, hstart + 82, 1)
            pdainvbot20.page2List0(I).iqut0 = Mid$(tempstr, hstart + 83, 6)
            pdainvbot20.page2List0(I).itax0 = Mid$(tempstr, hstart + 89, 4)
            pdainvbot20.page2List0(I).sell0 = Mid$(tempstr, hstart + 93, 10)
            pdainvbot20.page2List0(I).linkQty0 = Mid$(tempstr, hstart + 103, 6)
            pdainvbot20.page2List0(I).itaxba0 = Mid$(tempstr, hstart + 109, 1)
            pdainvbot20.page2List0(I).iRRP0 = Mid$(tempstr, hstart + 110, 9)

            hstart = hstart + ilistln
        Next

    End Sub
    ''' <summary>
    ''' Blanks the shared custrec0 for a new customer, using single spaces rather than full widths.
    ''' It sets term 7, rate R and md D as defaults, and leaves custnum0 as it was.
    ''' </summary>
    Public Sub ClearcustRecord()
        custrec0.name0 = " "
        custrec0.first0 = " "
        custrec0.contact0 = " "
        custrec0.add0 = "  "
        custrec0.city0 = " "
        custrec0.post0 = " "
        custrec0.ph0 = " "
        custrec0.fax0 = " "
        custrec0.MOB0 = " "
        custrec0.term0 = "7"
        custrec0.spare10 = " "
        custrec0.code0 = " "
        custrec0.pointYN0 = "0"
        custrec0.pointBAL0 = "0"
        custrec0.lastinv0 = " "
        custrec0.lastdate0 = " "
        custrec0.rate0 = "R"
        custrec0.md0 = "D"
        custrec0.credact0 = " "
        custrec0.taxnum0 = " "
        custrec0.serday0 = " "
        custrec0.email0 = " "
        custrec0.LINK0 = " "
        custrec0.add2Tag0 = "0"
        custrec0.Dadd0 = " "
        custrec0.Dcity0 = " "
        custrec0.Dpost0 = " "
        custrec0.locktag0 = "0"
        custrec0.doc0 = "0"
        custrec0.ccat0 = "0"
        custrec0.ActToPay0 = "0"
        custrec0.ActType0 = "0"
        ' Only spare0 gets its full width of spaces. cust.ToString reads it through Val for
        ' SortIndex 10, where a blank gives 0.
        custrec0.spare0 = Space$(15)
    End Sub
    ''' <summary>
    ''' Fills part2rec0 from the 102-character text Part2RecToString builds. The slices follow the
    ''' same order, from the buy price at 1 to 10 through the picture name at 68 to 102.
    ''' </summary>
    Public Sub StringToPart2(ByVal tempstr As String)

        part2rec0.buyprice0 = Mid$(tempstr, 1, 10)
        part2rec0.parttax0 = Mid$(tempstr, 11, 4)
        part2rec0.wholesale0 = Mid$(tempstr, 15, 10)
        part2rec0.bulk0 = Mid$(tempstr, 25, 10)
        part2rec0.trade0 = Mid$(tempstr, 35, 10)
        part2rec0.retail0 = Mid$(tempstr, 45, 10)
        part2rec0.partstock0 = Mid$(tempstr, 55, 6)
        part2rec0.partdate0 = Mid$(tempstr, 61, 5)
        part2rec0.parttaxbefore0 = Mid$(tempstr, 66, 1)
        part2rec0.points0 = Mid$(tempstr, 67, 1)
        part2rec0.partpict0 = Mid$(tempstr, 68, 35)

    End Sub
    ''' <summary>
    ''' Packs selected partrec0 fields into the 100-character part10 slot of savestruct0, in the
    ''' order of Part1. Each value is padded and then cut with Mid$: group name at 1 to 15, number
    ''' at 16 to 30, name at 31 to 75, catalog at 76 to 95 and record number at 96 to 100.
    ''' </summary>
    Public Sub Part1RecToString()

        savestruct0.part10 = Mid$(partrec0.groupNam0.PadRight(15), 1, 15) _
                & Mid$(partrec0.partnum0.PadRight(15), 1, 15) _
                & Mid$(partrec0.partname0.PadRight(45), 1, 45) _
                 & Mid$(partrec0.catalogNum0.PadRight(20), 1, 20) _
                  & Mid$(partrec0.recordNum0.PadRight(5), 1, 5)

    End Sub
    ''' <summary>
    ''' Packs the pricing and stock fields of partrec0 into savestruct0.part20, for StringToPart2 to
    ''' read back slice by slice.
    ''' </summary>
    Public Sub Part2RecToString()

        ' 10+4+10+10+10+10+6+5+1+1+35 = 102, matching part2ln. cost0 is not part of this block;
        ' buy0 goes in the buy price slot. Stock0 is 8 wide in Partrec but only 6 in Part2, so only
        ' its first 6 characters are sent.
        savestruct0.part20 = Mid$(partrec0.buy0.PadRight(10), 1, 10) _
               & Mid$(partrec0.tax0.PadRight(4), 1, 4) _
               & Mid$(partrec0.wholeSale0.PadRight(10), 1, 10) _
               & Mid$(partrec0.Bulk0.PadRight(10), 1, 10) _
               & Mid$(partrec0.Trade0.PadRight(10), 1, 10) _
               & Mid$(partrec0.Retail0.PadRight(10), 1, 10) _
               & Mid$(partrec0.Stock0.PadRight(6), 1, 6) _
               & Mid$(partrec0.PartDate0.PadRight(5), 1, 5) _
               & Mid$(partrec0.TaxBeforMarkup0.PadRight(1), 1, 1) _
               & Mid$(partrec0.Points0.PadRight(1), 1, 1) _
               & Mid$(partrec0.partpict0.PadRight(35), 1, 35)

    End Sub
    ''' <summary>
    ''' Builds a 14-point font from HEAD0 record rcnum; sizenum0 is not read. A blank font name is
    ''' replaced in HEAD0 itself with Times New Roman, so later readers of that record see the new
    ''' name. Each style flag equal to 1 adds Bold, Italic or Underline by creating a new Font from
    ''' the previous one with that style ORed in.
    ''' </summary>
    Private Function GetFontFromRecordf(ByVal rcnum As Integer) As Font

        If Trim$(HEAD0(rcnum).fontname0).Equals("") Then
            HEAD0(rcnum).fontname0 = "Times New Roman"
        End If
        Dim font1 = New Font(Trim$(HEAD0(rcnum).fontname0), 14, FontStyle.Regular)
        If HEAD0(rcnum).boldtype0.Equals("1") Then
            font1 = New Font(font1, font1.Style Or FontStyle.Bold)
        End If
        If HEAD0(rcnum).ittype0.Equals("1") Then
            font1 = New Font(font1, font1.Style Or FontStyle.Italic)
        End If
        If HEAD0(rcnum).underline0.Equals("1") Then
            font1 = New Font(font1, font1.Style Or FontStyle.Underline)
        End If
        Return font1

    End Function
    ''' <summary>
    ''' Reads records 1 to 18 of lhead1.fil with loadone. It then applies record 1 to the business
    ''' name label and creates the logo from record 17 and four pay images from records 13 to 16.
    ''' For each image, a missing file clears that record's text and uses the white resource
    ''' instead. On Error Resume Next covers only the statements after the loop, so a failing
    ''' statement is skipped and the rest still run.
    ''' </summary>
    Public Sub LOADHEAD()

        For I = 1 To 18
            ' The loop counter is the module-level I, and 192 is the total width of the head
            ' layout.
            loadone("lhead1.fil", 18, I, 5, 192)
        Next
        On Error Resume Next
        mainForm.biznamelabel.Font = GetFontFromRecordf(1)
        mainForm.biznamelabel.Text = Trim$(HEAD0(1).textdata0)
        ' With a blank name the path is NetPath alone. File.Exists returns False for a directory,
        ' so a blank record also gets the white image.
        If Not File.Exists(NetPath & Trim$(HEAD0(17).textdata0)) Then
            HEAD0(17).textdata0 = ""
            LogoImage = New Bitmap(My.Resources.white)
        Else
            LogoImage = New Bitmap(NetPath & Trim$(HEAD0(17).textdata0))
        End If
        If Not File.Exists(NetPath & Trim$(HEAD0(13).textdata0)) Then
            HEAD0(13).textdata0 = ""
            payImage1 = New Bitmap(My.Resources.white)
        Else
            payImage1 = New Bitmap(NetPath & Trim$(HEAD0(13).textdata0))
        End If
        If Not File.Exists(NetPath & Trim$(HEAD0(14).textdata0)) Then
            HEAD0(14).textdata0 = ""
            payImage2 = New Bitmap(My.Resources.white)
        Else
            payImage2 = New Bitmap(NetPath & Trim$(HEAD0(14).textdata0))
        End If
        If Not File.Exists(NetPath & Trim$(HEAD0(15).textdata0)) Then
            HEAD0(15).textdata0 = ""
            payImage3 = New Bitmap(My.Resources.white)
        Else
            payImage3 = New Bitmap(NetPath & Trim$(HEAD0(15).textdata0))
        End If
        If Not File.Exists(NetPath & Trim$(HEAD0(16).textdata0)) Then
            HEAD0(16).textdata0 = ""
            payImage4 = New Bitmap(My.Resources.white)
        Else
            payImage4 = New Bitmap(NetPath & Trim$(HEAD0(16).textdata0))
        End If

    End Sub
    ''' <summary>
    ''' Sets the shared date strings from the clock: a two-digit day and month, a four-digit year,
    ''' and todayDate0 as mm-yyyy. It then sets the day number and the tax year. Str puts a leading
    ''' space before a positive number, so Mid(Str(Year), 2, 4) drops it. LTrim with a leading 0
    ''' then cut to two characters turns 5 into 05.
    ''' </summary>
    Public Sub loaddate()
        todayDate0 = Right("0" & LTrim(Str(Month(Now))), 2) & "-" & Mid(Str(Year(Now)), 2, 4)
        dateday0 = Right("0" & LTrim(Str(DateAndTime.Day(Now))), 2)
        datemonth0 = Right("0" & LTrim(Str(Month(Now))), 2)
        datedash0 = "-"
        dateyear0 = Mid(Str(Year(Now)), 2, 4)
        Dim tempday As Integer = Val(dateday0)
        ' Days above 30 count as 30, so each month spans 30 steps. The 30th of one month and the
        ' 1st of the next differ by 1, and the 31st counts the same as the 30th.
        If tempday > 30 Then tempday = 30
        ' With a 360-day year, day 30 of month 12 in year Y gives Y × 360 + 390 and day 1 of month
        ' 1 in Y + 1 gives Y × 360 + 391, so the count keeps rising across the change of year.
        todaynumber = Val(dateyear0) * 360 + Val(datemonth0) * 30 + tempday
        ' TaxYearSet runs last because it reads datemonth0 and dateyear0, which are set just
        ' above.
        TaxYearSet()
    End Sub
    ''' <summary>
    ''' Derives firstmonth, lastmonth and the string taxyear from AllSetup0.startmonth0 and the
    ''' loaddate globals. A month after lastmonth belongs to the tax year that ends in the next
    ''' calendar year. With firstmonth 7, lastmonth is 6, so month 8 of year Y gives taxyear Y + 1
    ''' and month 3 gives Y. With firstmonth 1, lastmonth is 12 and taxyear is always the calendar
    ''' year.
    ''' </summary>
    Public Sub TaxYearSet()
        firstmonth = Val(AllSetup0.startmonth0)
        If firstmonth < 1 Or firstmonth > 12 Then
            firstmonth = 7          'july 1 default
        End If
        lastmonth = firstmonth - 1
        If lastmonth = 0 Then            'if firstmonth is 1
            lastmonth = 12
        End If
        If Val(datemonth0) > lastmonth Then
            taxyear = Trim$(Str$(Val(dateyear0) + 1))
        Else
            taxyear = Trim$(dateyear0)
        End If

    End Sub
    ''' <summary>
    ''' Scales a part price by the ratio of a full price to its tax amount. FullPrice 110 with a tax
    ''' of 10 gives a ratio of 11, so a subPrice of 55 returns 5. Both divisions are rounded to four
    ''' decimals through Format$ and Val. The ratio is stored in the module field tax, replacing
    ''' whatever it held.
    ''' </summary>
    Public Function GettaxonsubF(ByVal subPrice As Decimal, _
                       ByVal FullPrice As Decimal, _
                         ByVal fullTaxamt As Decimal) As Decimal
        ' Returning 0 here also avoids dividing by a zero tax amount below.
        If subPrice = 0 Or fullTaxamt = 0 Then
            Return (0)
        End If

        tax = Val(Format$(FullPrice / fullTaxamt, "0.0000"))
        Return (Val(Format$(subPrice / tax, "0.0000")))

    End Function

    ''' <summary>
    ''' Returns the tax part of a price. With nogst 0, the tax is taken out of a tax-inclusive
    ''' FullPrice and costPrice is ignored: 110 at 10 percent gives 110 / 110 × 10 = 10. Any other
    ''' nogst adds tax on costPrice: 50 at 10 percent gives 5.
    ''' </summary>
    Public Function GetTaxF(ByVal costPrice As Decimal, _
           ByVal FullPrice As Decimal, _
           ByVal TaxPer As Decimal, _
           ByVal nogst As Decimal) As Decimal

        ' Exit Function returns the Decimal default, which is 0.
        If costPrice = 0 And nogst = 1 Then
            Exit Function
        End If
        If nogst = 0 Then
            Return FullPrice / (100 + TaxPer) * TaxPer

        Else
            Return costPrice * (TaxPer / 100)

        End If

    End Function
    ''' <summary>
    ''' Returns the markup as a fraction of cost after tax is removed. With nogst 0, FullPrice 110,
    ''' TaxPer 10 and cost 50, the tax is 10 and the result is (110 − 10 − 50) / 50 = 1. GetSellF
    ''' expects the markup as a percentage, so multiply this result by 100 before passing it there.
    ''' A cost of 0 returns 0 instead of dividing by zero.
    ''' </summary>
    Public Function GetMarkupF(ByVal costPrice As Decimal, _
           ByVal FullPrice As Decimal, _
           ByVal Taxper As Decimal, _
                    ByVal nogst As Decimal) As Decimal
        If costPrice = 0 Then
            Exit Function
        End If
        Dim temptax As Decimal
        If nogst = 0 Then
            temptax = FullPrice / (100 + Taxper) * Taxper
            Return ((FullPrice - temptax - costPrice) / costPrice)

        Else
            ' Here the tax is charged on cost. Cost 50, FullPrice 110 and TaxPer 10 give a tax of
            ' 5 and a result of (110 − 5 − 50) / 50 = 1.1.
            temptax = costPrice * (Taxper / 100)
            Return ((FullPrice - temptax - costPrice) / costPrice)
        End If

    End Function
    ''' <summary>
    ''' Builds a selling price from cost, a percentage markup and a tax percentage. With nogst 0,
    ''' the tax applies to the marked-up price: cost 50 with markup 100 gives 100, plus 10 percent
    ''' gives 110. Otherwise, tax and markup are both taken on cost: 50 + 5 + 50 = 105. The function
    ''' name serves as the result variable.
    ''' </summary>
    Public Function GetSellF(ByVal costPrice As Decimal, _
                ByVal markup As Decimal, _
                        ByVal Taxper As Decimal, _
                        ByVal nogst As Decimal) As Decimal

        If nogst = 0 Then   'with GST

            GetSellF = costPrice + (costPrice * (markup / 100))
            GetSellF = GetSellF + (GetSellF * Taxper / 100)
            Exit Function
        End If
        GetSellF = costPrice + (costPrice * (Taxper / 100)) + (costPrice * (markup / 100))

    End Function
    ''' <summary>
    ''' Maps a calendar month and year to its tax year using the shared firstmonth, so TaxYearSet
    ''' must have run; it also rewrites lastmonth. With firstmonth 7, month 9 of year Y returns Y +
    ''' 1 and month 4 returns Y. While firstmonth is still 0, lastmonth becomes −1 and every month
    ''' returns yearin + 1.
    ''' </summary>
    Public Function taxYearF(ByVal monthin As Integer, _
                             ByVal yearin As Integer) As Integer

        'if firstmonth is 7 then lastmonth is 6
        lastmonth = firstmonth - 1
        If lastmonth = 0 Then           'if firstmonth is 1
            lastmonth = 12
        End If
        '****** YEARIN is LAST YEAR for months after lastmonth
        If monthin > lastmonth Then
            Return yearin + 1
        End If
        Return (yearin)
    End Function
    ''' <summary>
    ''' Reverses taxYearF. With firstmonth 7, month 9 in tax year T gives calendar year T − 1 and
    ''' month 4 gives T. A taxyearin of 0 means the current taxyear string set by TaxYearSet.
    ''' </summary>
    Public Function YearF(ByVal monthin As Integer, _
                           ByVal taxyearin As Integer) As Integer
        'OPPOSITE TO TAXYEAR (one below)

        'if firstmonth is 7 then lastmonth is 6
        lastmonth = firstmonth - 1
        If lastmonth = 0 Then           'if firstmonth is 1
            lastmonth = 12
        End If

        If taxyearin = 0 Then taxyearin = Val(taxyear)
        '****** YEARIN is THIS year for months after lastmonth
        If monthin > lastmonth Then
            Return taxyearin - 1
        End If
        Return (taxyearin)
    End Function
    ''' <summary>
    ''' Builds a Color from three components. CByte throws an OverflowException for any value
    ''' outside 0 to 255, so callers must keep each component in that range.
    ''' </summary>
    Public Function RGB(ByVal redn As Int32, _
                         ByVal greenn As Int32, _
                      ByVal bluen As Int32) As Color

        Return Color.FromArgb(CByte(redn), CByte(greenn), CByte(bluen))

    End Function
    Public Function CapsLock() As Boolean

        Return My.Computer.Keyboard.CapsLock

    End Function
    ''' <summary>
    ''' Capitalises the first character and each character that follows a space, period or comma,
    ''' leaving all others as they are. For example, john smith,jr becomes John Smith,Jr, and an
    ''' all-capital input stays all capital. Text whose trimmed length is below 2 is returned
    ''' unchanged, so a lone a stays lowercase. The Mid$ statement edits only the ByVal copy, so the
    ''' caller's string is not changed.
    ''' </summary>
    Public Function BCaseF(ByVal textdata As String) As String

        If Trim$(textdata).Length < 2 Then
            Return textdata
        End If

        Mid$(textdata, 1, 1) = UCase$(Mid$(textdata, 1, 1))
        For pos As Integer = 2 To Len(textdata)
            If Mid$(textdata, pos - 1, 1) = " " Or Mid$(textdata, pos - 1, 1) = "." Or Mid$(textdata, pos - 1, 1) = "," Then
                Mid$(textdata, pos, 1) = UCase$(Mid$(textdata, pos, 1))
            End If
        Next
        Return textdata
    End Function
    ''' <summary>
    ''' Draws a one-pixel border in the given colour around the sender's display area from a Paint
    ''' handler. sender is late-bound, so it must expose DisplayRectangle. The colour goes through
    ''' the RGB helper, so each component must be 0 to 255.
    ''' </summary>
    Public Sub panborder(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs _
       , ByVal redn As Integer, ByVal Greenn As Integer, ByVal Bluen As Integer)
        Dim borderPen As Pen = New Pen(RGB(redn, Greenn, Bluen))
        Dim clientScreenRectangle As Rectangle = sender.DisplayRectangle()
        ' Decrease the height and width by one so there is room for a drawing border.
        clientScreenRectangle.Height -= 1
        clientScreenRectangle.Width -= 1
        ' Draw a border in the user control.
        e.Graphics.DrawRectangle(borderPen, clientScreenRectangle)
        borderPen.Dispose()
    End Sub
    ''' <summary>
    ''' Dials a number through a modem on a serial port, waits while the user picks up via a message
    ''' box, then sends ATH to hang up. The inputs are checked first: a number whose Val is 0
    ''' (empty, or starting with a non-digit such as a bracket), a port name not starting with COM,
    ''' or a zero baud rate shows a message and returns before any port is created.
    ''' </summary>
    Public Sub DialComPort(ByVal Portnum As String, ByVal BaudRate As String, ByVal number As String)
        On Error GoTo L0

        Dim Port As IO.Ports.SerialPort

        If Val(number) = 0 Then
            MsgBox("No Phone Number was found", vbCritical)
            Exit Sub
        End If
        If Mid$(Portnum, 1, 3) <> "COM" Or Val(BaudRate) = 0 Then
            MsgBox("No Phone Dialing Setups found" & Chr(13) & "Check Setups in Phone Book", vbCritical)
            Exit Sub
        End If

        ' Eight data bits, no parity, one stop bit and XOn/XOff flow control are fixed. Only the
        ' port name and speed come from the caller.
        Port = New System.IO.Ports.SerialPort(Portnum, Val(BaudRate), IO.Ports.Parity.None, 8, IO.Ports.StopBits.One)
        Port.NewLine = Environment.NewLine
        Port.DiscardNull = False
        Port.Handshake = IO.Ports.Handshake.XOnXOff
        Port.Open()
        ' WriteLine appends Environment.NewLine after the explicit carriage return and line feed,
        ' so each command goes out with both endings.
        Port.WriteLine("AT&C1&D2Dt " & number & ";" & vbCr & vbLf)
        ' The message box blocks, so the call stays dialled until the user clicks OK, and only
        ' then is ATH sent.
        MsgBox("Dialing " & number & " Please Pick Up Hand set and click Ok" & Chr(13) & "OR Press OK to Hang Up", MsgBoxStyle.Information)
        Port.WriteLine("ATH" & vbCr & vbLf)
' Errors after the port is created jump here so the port is closed, and the user is told the dial
' failed. The early Exit Sub paths return before any port exists.
L0:
        ' On the normal path Err.Number is 0, so no error message appears and the port is simply
        ' closed.
        If Err.Number <> 0 Then MsgBox("Dialing " & number & " could not be done" & Chr(13) & Err.Description, vbCritical)
        Port.Close()
    End Sub
    ''' <summary>
    ''' Opens a file from the help folder under the current directory, not under the program's own
    ''' folder, in a maximised window. The path is kept in the shared Rub so the error message can
    ''' show it. Disposing the Process object frees only its handle; the started program keeps
    ''' running.
    ''' </summary>
    Public Sub loadhelp(ByVal helpfile As String)
        Rub = CurDir() + "\help\" + helpfile

        On Error GoTo L0
        Dim RubProcess As New System.Diagnostics.Process
        RubProcess.StartInfo.FileName = Rub
        RubProcess.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
        RubProcess.Start()
        RubProcess.Dispose()
        Exit Sub
L0:
        On Error Resume Next
        MsgBox("HELP FILES COULD NOT LOAD " + Rub)

    End Sub
    ''' <summary>
    ''' Works like loadhelp for a file directly in the current directory, opened in a normal window.
    ''' </summary>
    Public Sub loadprogram(ByVal program As String)

        Rub = CurDir() + "\" + program

        On Error GoTo L0
        Dim RubProcess As New System.Diagnostics.Process
        RubProcess.StartInfo.FileName = Rub
        RubProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        RubProcess.Start()
        RubProcess.Dispose()
        Exit Sub
L0:
        On Error Resume Next
        MsgBox("PROGRAM FILE COULD NOT LOAD " + Rub)

    End Sub


    Public tagCompany As Integer
    Public caseShowMsg As Integer            '0 dont show 1 show

    Public bizName As String
    Public A As String
    Public B As String
    Public C As String
    Public D As String
    Public Rub As String
    Public I, H, J, K, P, Q, CNT, copys, cat, nogst As Integer

    Public temprub, taxtot, taxxper, temptot, subtot, tot1, tot2 As Decimal
    ''' <summary>
    ''' GettaxonsubF overwrites tax with the price-to-tax ratio it computes.
    ''' </summary>
    Public tot, Gtot, cost, TaxPer, tax, sell, qty, totsell, subtax As Decimal

    Public totcost, totTax, totlabour, labourcost, totparts, Partscost, PointsTot, PartPaid, ProfitXTaxTot As Decimal
    Public usernum, Row, lastrow, partpay As Integer
    Public lastrecin As String
    Public catnum, catexit As Integer

    Public NetPath As String
    Public computer As String
    Public pin As String
    Public custlisttype As Integer
    Public password As Integer

    Public loadtest As Integer
    Public current(), Due(), overDue() As Decimal
    Public FILENAME As String
    Public DocManType As Integer
    Public pinUnlocked As Integer
    Public payoptPrn As Integer
    Public printToT As Integer
    Public emailType As Integer

    Public TaxTotal, PointsTotal As Decimal
    Public ivlin As Integer              'line number while printing invoice
    Public emailCleantag As Integer
    Public defPrinter As String
    Public exportboxs As Integer
    Public xmlCleantag As Integer
    Public jobnum As String
    Public jobpre As String
    Public taglist() As Integer
    Public tagListTop As Integer
    Public banknum As Integer
    Public banklistindex As Integer

    '***************************************
    Public firstmonth, lastmonth As Integer
    ''' <summary>
    ''' taxyear is text. TaxYearSet sets it, and YearF reads it back through Val when given 0.
    ''' </summary>
    Public taxyear As String
    ''' <summary>
    ''' Day count from loaddate: year × 360 + month × 30 + day, with the day capped at 30.
    ''' </summary>
    Public todaynumber As Double
    ''' <summary>
    ''' Declared without a type, so it is an Object. loaddate stores mm-yyyy text in it.
    ''' </summary>
    Public todayDate0
    ''' <summary>
    ''' Set by loaddate. cleanInvTop copies them into new invoice headers.
    ''' </summary>
    Public datemonth0, datedash0, dateyear0, dateday0 As String
    <VBFixedString(7)> Public filedate0 As String
    '**************************************
    '  list variables
    Public listtype As Decimal
    Public listreturn, invreturn As Integer
    Public finddata As String
    Public toptext As String
    Public listtot, sublisttot As Decimal
    Public listpaid, sublistpaid As Decimal
    Public listNPaid, sublistNPaid As Decimal
    Public listallnum, listallindex As Integer
    'General Invoicing Variables
    Public viewtype As Integer
    Public doctype As Integer
    Public nopt As Integer
    'SALES REPORT VARIABLES
    Public SlistTot As Decimal
    Public subSlistTot As Decimal
    Public SlistProf As Decimal
    Public subSlistProf As Decimal
    Public SlistGP As Decimal
    Public subSlistGP As Decimal
    Public Slistnum, Slistindex As Integer

    Public Syncfile0 As syncfil
    Public Utilfile0 As Utilfil
    Public AllSetup0 As AllSetup
    Public IvTopRec0 As InvTop
    Public IvAray0() As InvTop
    Public IvArayEndi As Integer
    Public IvArayRecNum As Integer
    Public ivpayaray0() As InvTop
    Public Paycount As Integer
    Public InvEndi As Integer
    Public InvNumber As Integer
    Public Pre As String

    Public newinvtag As Integer 'useage for viewing and adding new


    Public statName As String
    Public plist0() As InvLine
    Public saleslistendi As Integer
    Public temp0() As InvLine
    Public tempENDI As Integer
    Public IvBot10 As ivbot1
    Public IvBot20 As ivbot2
    Public invStatementAray0() As invStatementAray
    Public stateEndi As Integer

    ''' <summary>
    ''' Width constants for the pda text layouts, each equal to its structure's total: 203 for
    ''' pdaINVTOP, 119 for iLIST, 2644 for pdaINVBOT, 7140 for INVBOT2 and 416 for CUSTREC.
    ''' </summary>
    Public Const pdatopln As Integer = 203
    Public pdaTOPREC0 As pdaINVTOP
    Public pdainvendi As Integer
    ''' <summary>
    ''' The step between entries in StringToIvBot and StringToIvBot2.
    ''' </summary>
    Public Const ilistln As Integer = 119
    Public TempIlist0 As iLIST
    Public iListIndex As Integer
    Public iListtopindex As Integer
    Public iListline As Integer

    Public Const pdabotln As Integer = 2644
    ''' <summary>
    ''' Filled by pdaBotClear or StringToIvBot, both of which size page1List0 to 20 entries.
    ''' </summary>
    Public pdaINVBOT0 As pdaINVBOT
    Public pdainvbot20 As INVBOT2
    Public Const pdabot2ln As Integer = 7140
    Public Const pdacustln As Integer = 416
    Public pdacustrec0 As CUSTREC
    Public memo0 As memo
    Public custbank0 As cbank
    Public notes0 As notes
    ''' <summary>
    ''' The shared customer record that ClearcustRecord resets.
    ''' </summary>
    Public custrec0 As cust
    Public CHECKcust0 As cust
    Public custaray0() As cust
    Public custendi As Integer
    Public custrecnum As Integer
    Public partrec0 As Partrec
    Public linkpartrec0 As Partrec
    Public part0() As Partrec
    Public parttemp0() As Partrec
    Public Buildrec0 As Partrec
    Public partarayENDI As Integer
    Public temparayENDI As Integer
    ''' <summary>
    ''' Equal to the summed widths of Partrec.
    ''' </summary>
    Public Const partln As Integer = 416
    Public fileNote0 As fileNote
    Public salefileRec0 As salefile

    Public part1rec0 As Part1
    Public Const part1ln As Integer = 100
    Public PartArray0() As Part1
    Public PartsArrayIndex As Integer
    Public PartsArrayEndi As Integer
    Public part2rec0 As Part2
    Public Const part2ln As Integer = 102


    Public partfileendi As Integer
    Public newfiletag As Integer
    Public printbuffer As Integer
    Public temprec As Integer
    Public find As String
    Public FindMode As Integer
    Public findfrom As String
    Public Findtype As Integer
    Public dirname As String
    Public show As Integer
    ''' <summary>
    ''' Selects the key that every ToString override in this module returns. Set it before sorting
    ''' or filling a list, because the same records give different text under different values.
    ''' </summary>
    Public SortIndex As Integer

    Public LEDrec0 As LedReccord
    Public ledrecnum As Integer
    Public remitNum As String
    Public deposENDI As Integer
    Public deposrec As Integer
    Public age0() As agearray
    Public agetemp0() As agearray
    Public ageEndi As Integer
    Public agelistnum As Integer
    Public agelistindex As Integer
    Public asort As Integer
    Public agebooks As String
    Public CATREC0 As catarray
    Public CompSetup0 As CompSetup
    Public pinSetup0 As pinSetup

    Public PartBuild0() As PartBuild
    Public buildendi As Integer
    Public buildFileNum As Integer
    Public buildtag As Integer
    Public buildpart As String
    Public BUILDamt As Decimal
    Public bldfile As String


    Public hotkey0() As hotkey
    Public hotmenu As Integer

    ''' <summary>
    ''' The target of Part1RecToString and Part2RecToString. Its slot widths match the pda and part
    ''' length constants.
    ''' </summary>
    Public savestruct0 As SAVESTRUCT


End Module
