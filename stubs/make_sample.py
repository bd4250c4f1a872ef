#!/usr/bin/env python3
"""Sample data: a stand-in for the two host programs whose files pdaSync reads and writes.

Writes into the folder given (default: the current one):
  Util.fil      the invoicing program's start file, naming the company folder company/
  company/      a company data folder as the invoicing program leaves it
  card/PDA/     a handheld memory card folder as the handheld program leaves it
Every file is made of fixed-width records in the layouts of the structures in src/invModule.vb,
padded with spaces to the record lengths that pdaSync's callers pass. Paths inside use '/'. The card
folder is relative to the folder the program starts in. The company folder in Util.fil is written as
the absolute path of the copy being made: pdaSync joins a backslash onto it, and Mono finds such a
path only when it is absolute. So make each fresh copy with this script.
"""
import os, struct, sys, zlib

INVTOP = ("recordnum0:5 IPre0:1 Stat0:1 printStat0:1 PageLen0:2 Page2recnum0:5 Actnum0:5 LinkedActnum0:5 "
          "name0:40 first0:15 contact0:30 add0:40 city0:30 post0:8 Dadd0:40 Dcity0:30 Dpost0:8 add2tag0:1 "
          "sentEmail0:1 ph0:14 fax0:14 MOB0:14 term0:2 rate0:1 md0:1 IDay0:2 IMonth0:2 IYear0:4 order0:16 "
          "spare10:16 code0:16 job0:16 taxnum0:14 crdate0:8 invTotal0:11 PartPaid0:10 LabourTot0:10 "
          "invtaxtot0:10 ProfitXTaxTot0:10 pointBAL0:14 Staff0:3 PaymentType0:10 locktag0:1 doctag0:1 "
          "hiretag0:1 ArayRecNum0:5 time0:5 pda0:5 ServiceMan0:2 JobStat0:1 Jobclass0:1 JobHours0:4")
INVLINE = ("recordNum0:5 FileName0:8 Qty0:6 partnum0:15 partname0:45 Points0:1 cost0:10 tax0:4 Sell0:10 "
           "Retail0:10 TaxBeforMarkup0:1 bin0:6 linkQty0:6 spare0:1")
PDATOP = ("Record0:4 stat0:1 act0:5 name0:40 iday0:2 imonth0:2 iyear0:4 ipre0:1 term0:2 prnstat0:1 ph0:14 "
          "partpay0:10 total0:11 order0:16 md0:1 job0:16 code0:16 spare10:16 SUBACT0:5 invadd0:1 cdate0:8 "
          "tottax0:10 paytype0:10 ripexport0:1 exportPre0:1 exportNum0:4 sentEmail0:1")
PDABOTHEAD = ("first0:15 contact0:30 add0:40 city0:30 post0:8 stax0:12 mob0:14 pointbal0:10 totlab0:10 "
              "totmark0:10 rate0:1 page20:4")
PDABOTTAIL = "pagelen0:2 dadd0:40 dcity0:30 dpost0:8"
ILIST = "ipartfile0:8 irecord0:5 ipart0:15 ipartdis0:45 ibuy0:9 points0:1 iqut0:6 itax0:4 sell0:10 linkQty0:6 itaxba0:1 iRRP0:9"
# Customers: the company file (cust, 464) and the card file (416, flag at 416) share chars 1-244.
CUST = ("custnum0:5 name0:40 first0:15 contact0:30 add0:40 city0:30 post0:8 ph0:14 fax0:14 MOB0:14 term0:2 "
        "spare10:16 code0:16 pointYN0:1 pointBAL0:14 lastinv0:6 lastdate0:10 rate0:1 md0:1 credact0:15 "
        "taxnum0:14 serday0:3 email0:48 LINK0:5 add2Tag0:1 Dadd0:40 Dcity0:30 Dpost0:8 locktag0:1 doc0:1 "
        "ccat0:3 ActToPay0:1 ActType0:1 spare0:15")
CARDCUST = ("custnum0:5 name0:40 first0:15 contact0:30 add0:40 city0:30 post0:8 ph0:14 fax0:14 mob0:14 term0:2 "
            "spare10:16 code0:16 lastinv0:5 lastdate0:10 rate0:1 md0:2 taxnum0:12 serday0:3 email0:48 LINK0:5 "
            "mailadd0:1 dadd0:40 dcity0:30 dpost0:8 pad:6 flag:1")
PART = ("recordNum0:5 groupNam0:15 partnum0:15 partname0:45 catalogNum0:20 LinkPartNum0:15 LinkPartQut0:6 "
        "LinkPartrecnum0:5 minstk0:1 Points0:1 Musthave0:1 Build0:1 AskQut0:1 AskPrice0:1 AskDiscount0:1 "
        "AskCostAt0:1 buy0:10 cost0:10 tax0:4 wholeSale0:10 Bulk0:10 Trade0:10 Retail0:10 RollBackCode0:3 "
        "RBPoints0:1 buy20:10 cost20:10 wholeSale20:10 bulk20:10 Trade20:10 Retail20:10 PerPack0:6 NormHeld0:6 "
        "ReOrderAt0:6 Stock0:8 OnOrder0:6 PartDate0:5 SuppAct0:5 AddValInStock0:1 TaxBeforMarkup0:1 "
        "categoryNum0:3 TempTag0:1 NoPrint0:1 Documents0:1 partpict0:35 bin0:6 Hire0:1 backord0:6 oldStock0:6 "
        "partnote0:50")
ALLSETUP = ("notUSED0:6 spare10:12 taxdefault0:4 TaxBeforMarkup0:1 gstaccrual0:1 startmonth0:2 DeposCashCk0:1 "
            "DeposChqCk0:1 DeposOtherCk0:1 remitNumber0:3 noNum0:15 InvCodeName0:15 InvSpareName0:15 "
            "InvOrderName0:15 InvjobName0:15 InvPerBook0:4 PointsPerDoll0:1")
COMPSETUP = "TOPaline0:3 LEFTaline0:3 find:11 ivprefix0:1 ivprelist0:26 lastcontact0:1 lastservice0:1"
HEAD = "textdata0:100 fontname0:40 colorname0:20 sizenum0:2 boldtype0:1 ittype0:1 underline0:1"
UTIL = "EmgNum0:1 serialNum0:15 ComputerNum0:2 CompanyNum0:1 windowsXP0:1 Bname10:25 Bpath10:100"
SYNC = "Syncpath0:150 catnum0:3 Banknum0:2 invPre0:1 QuotePre0:1 StockFile0:8"
USER = "userNum0:2 username0:14 userEmail0:50 userpin0:4"
BANK = "bankname0:20 banklastchq0:10 bankactnum0:20 reconlock0:1 Expiry0:5 cardname0:27 bankspare0:13"
CAT = "catrec0:3 catnam0:25 catper0:3 catgroup0:1 Field10:4 Field20:4 Field30:4 Field40:4 tag0:1 sparecat0:15"


def rec(spec, length, **values):
    """One record: each named field set, cut and padded to its width; the rest spaces."""
    out = ""
    for field in spec.split():
        name, width = field.split(":")
        out += str(values.pop(name, "")).ljust(int(width))[:int(width)]
    assert not values, values
    return out.ljust(length)[:length]


def lines(spec, count, width, items):
    return "".join(rec(spec, width, **i) for i in items + [{}] * (count - len(items)))


def write(path, *records):
    os.makedirs(os.path.dirname(path) or ".", exist_ok=True)
    with open(path, "w", newline="") as f:
        f.write("".join(records))


def blank_png():
    raw = b"\x00\xff\xff\xff" * 4
    chunk = lambda t, d: struct.pack(">I", len(d)) + t + d + struct.pack(">I", zlib.crc32(t + d))
    return (b"\x89PNG\r\n\x1a\n" + chunk(b"IHDR", struct.pack(">IIBBBBB", 1, 4, 8, 2, 0, 0, 0))
            + chunk(b"IDAT", zlib.compress(raw)) + chunk(b"IEND", b""))


def line(part, qty, form):
    """An invoice line of the stock file's part (record, number, name, cost, sell)."""
    r, num, name, cost, sell = part
    if form == "book":
        return dict(recordNum0=r, FileName0="STOCK", Qty0=qty, partnum0=num, partname0=name, Points0="1",
                    cost0=cost, tax0="10", Sell0=sell, Retail0=sell, TaxBeforMarkup0="0")
    return dict(ipartfile0="STOCK", irecord0=r, ipart0=num, ipartdis0=name, ibuy0=cost, points0="1",
                iqut0=qty, itax0="10", sell0=sell, itaxba0="0", iRRP0=sell)


WIDGET = ("1", "WIDGET", "Pump Widget", "10.00", "22.00")
BOLT = ("2", "BOLT", "Hex Bolt", "0.50", "1.10")
PIPE = ("3", "PIPE", "Copper Pipe 1m", "8.00", "16.50")


def main(root):
    co = os.path.join(root, "company") + "/"
    card = os.path.join(root, "card", "PDA") + "/"
    write(os.path.join(root, "Util.fil"),
          rec(UTIL, 704, ComputerNum0="1", CompanyNum0="1", windowsXP0="0", Bname10="Harbour Pumps",
              Bpath10=os.path.abspath(co)))

    write(co + "catnames.fil", *[rec(CAT, 64, catrec0="%03d" % i, catnam0={101: "Sales", 102: "Service Calls"}
                                     .get(i, ""), catper0="  0", catgroup0="2", tag0="0") for i in range(1, 151)])
    write(co + "bank.fil", *[rec(BANK, 96, bankname0={1: "Cheque Account", 2: "Card Takings"}.get(i, "Bank"),
                                 banklastchq0="0", bankactnum0="0", reconlock0="0") for i in range(1, 21)])
    users = {1: ("Sam Field", "sam@harbourpumps.test"), 2: ("Alex Road", "")}
    write(co + "UserName6.fil", *[rec(USER, 70, userNum0="%02d" % i, username0=users.get(i, ("", ""))[0],
                                      userEmail0=users.get(i, ("", ""))[1]) for i in range(1, 51)])
    write(co + "AllSetup.fil", rec(ALLSETUP, 1024, taxdefault0="10", TaxBeforMarkup0="0", startmonth0="07",
                                   InvCodeName0="Code No.", InvSpareName0="Spare Field", InvOrderName0="Order No.",
                                   InvjobName0="Job No.", InvPerBook0="1000", PointsPerDoll0="1"))
    write(co + "InvSetup.fil", rec(COMPSETUP, 2048, ivprefix0="A", ivprelist0="A", lastcontact0="1",
                                   lastservice0="1"))
    write(co + "lhead1.fil", rec(HEAD, 192, textdata0="Harbour Pumps Pty Ltd", fontname0="Arial", boldtype0="1",
                                 ittype0="0", underline0="0"),
          *[rec(HEAD, 192, textdata0="12 Wharf Road, Portside" if i == 2 else "", ittype0="0", boldtype0="0",
                underline0="0") for i in range(2, 19)])

    def cust(num, name, **more):
        values = dict(custnum0="%05d" % num, name0=name, term0="07", rate0="R", md0="D", pointYN0="0",
                      pointBAL0="0", locktag0="0")
        values.update(more)
        return rec(CUST, 464, **values)
    write(co + "ANamedata.bw1", cust(1, "*** Cash Customer ***"),
          cust(2, "Smith Plumbing", add0="4 Old Lane", city0="Portside", ph0="5550 1000", pointYN0="1",
               pointBAL0="100"),
          cust(3, "Jones Dairy", add0="Farm Road", city0="Hillview", ph0="5550 2000"),
          cust(4, "Brown Motors", add0="9 Main Street", city0="Portside", ph0="5550 3000"))

    parts = [(WIDGET, "50"), (BOLT, "100"), (PIPE, "20")]
    write(co + "STOCK.pbf", *[rec(PART, 416, recordNum0=p[0], groupNam0="PARTS", partnum0=p[1], partname0=p[2],
                                  Points0="1", Musthave0="0", buy0=p[3], cost0=p[3], tax0="10", wholeSale0=p[4],
                                  Bulk0=p[4], Trade0=p[4], Retail0=p[4], Stock0=s, backord0="0",
                                  TaxBeforMarkup0="0", categoryNum0="101") for p, s in parts])

    def top(num, stat, act, name, pagelen, total, pda, page2="", paid="0"):
        return rec(INVTOP, 512, recordnum0=num, IPre0="A", Stat0=stat, printStat0="0", PageLen0=pagelen,
                   Page2recnum0=page2, Actnum0=act, name0=name, add2tag0="0", sentEmail0="0", term0="07",
                   rate0="R", md0="D", IDay0="01", IMonth0="12", IYear0="2026", crdate0="20261201",
                   invTotal0=total, PartPaid0=paid, invtaxtot0="0", pointBAL0="0", Staff0="1",
                   PaymentType0="Cash" if stat == "P" else "", locktag0="0", doctag0="0", hiretag0="0",
                   pda0=pda, ServiceMan0="01", JobStat0="0")
    # A1 and A2 (22 lines) are marked for user 01's card, A3 is paid and marked too, A4 went out.
    write(co + "Ainvtop.iv4", top(1, "N", 3, "Jones Dairy", 2, "44.00", "Sync"),
          top(2, "N", 2, "Smith Plumbing", 22, "24.20", "Sync", page2="1"),
          top(3, "P", 3, "Jones Dairy", 1, "22.00", "Sync", paid="22.00"),
          top(4, "N", 3, "Jones Dairy", 1, "4.40", "Sent"))
    write(co + "Ainvbot.iv4", lines(INVLINE, 20, 128, [line(WIDGET, "2", "book")]),
          lines(INVLINE, 20, 128, [line(BOLT, "1", "book")] * 20),
          lines(INVLINE, 20, 128, [line(WIDGET, "1", "book")]),
          lines(INVLINE, 20, 128, [line(BOLT, "4", "book")]))
    write(co + "Ainvbot2.iv4", lines(INVLINE, 60, 128, [line(BOLT, "1", "book")] * 2))
    write(co + "Sync1.fil", rec(SYNC, 704, Syncpath0="card/PDA/", catnum0="101", Banknum0="1", invPre0="A",
                                QuotePre0="Q", StockFile0="STOCK"))
    os.makedirs(co + "Pictures", exist_ok=True)
    with open(co + "Pictures/pump.png", "wb") as f:
        f.write(blank_png())

    write(card + "PDA-Data.dat", "PDA data folder\r\n")

    def cardcust(num, name, flag, **more):
        return rec(CARDCUST, 416, custnum0="%05d" % num, name0=name, term0="07", rate0="R", md0="D",
                   mailadd0="0", flag=flag, **more)
    # Smith Plumbing was changed on the handheld; Green Gardens is new there, at number 4, which the
    # company file has given to Brown Motors since the last sync.
    write(card + "Actnam.ab1", cardcust(1, "*** Cash Customer ***", "0"),
          cardcust(2, "Smith Plumbing", "2", add0="12 New Street", city0="Portside", ph0="5550 1111"),
          cardcust(3, "Jones Dairy", "0", add0="Farm Road", city0="Hillview", ph0="5550 2000"),
          cardcust(4, "Green Gardens", "1", add0="3 Park Avenue", city0="Portside", ph0="5550 4000"))

    def ptop(slot, stat, act, name, total, paid, paytype, pre=" ", num="0"):
        return rec(PDATOP, 203, Record0=slot, stat0=stat, act0=act, name0=name, iday0="10", imonth0="12",
                   iyear0="2026", term0="7", prnstat0="N", partpay0=paid, total0=total, md0="M", invadd0="0",
                   cdate0="20261210", tottax0="0", paytype0=paytype, ripexport0="1", exportPre0=pre,
                   exportNum0=num, sentEmail0="0")

    def pbot(items, page2, pagelen, pointbal=""):
        return (rec(PDABOTHEAD, 184, rate0="R", page20=page2, pointbal0=pointbal)
                + lines(ILIST, 20, 119, items) + rec(PDABOTTAIL, 80, pagelen0=pagelen))
    # 1: made on the handheld and paid, for the new customer; 2: A4 back with a part payment;
    # 3: made on the handheld and paid, with a second page, for the points customer.
    write(card + "0INVTOP.IV1", ptop(1, "P", 4, "Green Gardens", "22.00", "0", "Cash"),
          ptop(2, "N", 3, "Jones Dairy", "22.00", "20.00", "Cheque", "A", "4"),
          ptop(3, "P", 2, "Smith Plumbing", "38.50", "0", "Card"))
    write(card + "0INVBOT.IV1", pbot([line(WIDGET, "1", "card")], "0", "1"),
          pbot([line(BOLT, "5", "card"), line(PIPE, "1", "card")], "0", "2"),
          pbot([line(BOLT, "1", "card")] * 20, "1", "21", "38"))
    write(card + "0INVBOT2.IV1", lines(ILIST, 60, 119, [line(PIPE, "1", "card")]))


if __name__ == "__main__":
    main(sys.argv[1] if len(sys.argv) > 1 else ".")
