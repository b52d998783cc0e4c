Imports System.Globalization
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The rules of Generale.vb that the analysis rests on, one group each, with the examples of the comments.
Public Class GeneraleTests

    ''' <summary>
    ''' Passes when valore lies within atteso plus or minus tolleranza, both bounds included; the
    ''' default 0.001 fits expected values given to three or five decimals.
    ''' </summary>
    Private Shared Sub Vicino(atteso As Double, valore As Double, Optional tolleranza As Double = 0.001)
        Assert.InRange(valore, atteso - tolleranza, atteso + tolleranza)
    End Sub

    <Fact>
    Public Sub FisherTest_code_e_correzioni()
        ' actCorr is a shared setting that the calls below change, and the Finally puts it back;
        ' the assembly attribute makes tests run one at a time, so no other test sees it changed.
        Dim salvato = actCorr
        Try
            ' Table a b / c d = 8 2 / 1 5, passed as c, d, a, b.
            actCorr = 0
            ' The two flags pick the tail: True/False gives the left one, False/True the right
            ' one, and both True or both False the two-sided value, as the menu's "L", "R" and
            ' "2-S" lines also show.
            Vicino(0.99913, FisherTest(1, 5, 8, 2, True, False))
            Vicino(0.02448, FisherTest(1, 5, 8, 2, False, True))
            Vicino(0.03497, FisherTest(1, 5, 8, 2, True, True))
            Vicino(0.03497, FisherTest(1, 5, 8, 2, False, False))
            ' N1 = 50, N0 = 200, c = 10, d = 190: every mode below scales the exposed row by 0.5.
            Vicino(0.15777, FisherTest(10, 190, 5, 45, False, True))
            ' With actCorr 0 the table is used as given, giving 0.15777; modes 3, 1 and 2 must all
            ' give the same corrected 0.20597, whether actCorrV is 2 or 100.
            actCorr = 3
            Vicino(0.20597, FisherTest(10, 190, 5, 45, False, True))
            actCorr = 1 : actCorrV = 2
            Vicino(0.20597, FisherTest(10, 190, 5, 45, False, True))
            actCorr = 2 : actCorrV = 100
            Vicino(0.20597, FisherTest(10, 190, 5, 45, False, True))
        Finally
            actCorr = salvato
        End Try
    End Sub

    <Fact>
    Public Sub LnFatt_tabella_e_Stirling()
        ' ln 4! = ln 24, about 3.178.
        Vicino(3.178, LnFatt(4))
        ' ln 100! is about 363.739; adding ln 101, about 4.615, gives the 368.354 expected next.
        Vicino(363.739, LnFattSt(100))
        Vicino(368.354, LnFattSt(101))
        ' Compared exactly: ln 1! must come out as 0, not just near it.
        Assert.Equal(0.0F, LnFattSt(1))
    End Sub

    <Fact>
    Public Sub ControllaSIR_intervallo_di_Poisson()
        ' A first argument of 0 still passes against 5, while 30 against 10 fails on one side and
        ' 2 against 10 on the other.
        Assert.True(ControllaSIR(10, 5, 1.96F))
        Assert.False(ControllaSIR(30, 10, 1.96F))
        Assert.False(ControllaSIR(2, 10, 1.96F))
        Assert.True(ControllaSIR(0, 5, 1.96F))
    End Sub

    <Fact>
    Public Sub BinomLow_BinomHigh_limiti_esatti()
        ' 0.741 equals 0.05 raised to 1/10, and the 0.259 expected for 0 of 10 is 1 minus it.
        Vicino(0.741, BinomLow(10, 10, 0.025, 0.025))
        Assert.Equal(0.0, BinomLow(0, 10, 0.025, 0.025))
        ' A count above the total, 30 of 20, scales the full-count lower limit by 30/20 and gives
        ' 1.5 as the upper limit.
        Vicino(1.5 * BinomLow(20, 20, 0.025, 0.025), BinomLow(30, 20, 0.025, 0.025))
        Vicino(0.259, BinomHigh(0, 10, 0.025, 0.025))
        Assert.Equal(1.0, BinomHigh(10, 10, 0.025, 0.025))
        Vicino(1.5, BinomHigh(30, 20, 0.025, 0.025))
        ' 5 of 10: the exact 95% interval is about 0.187 to 0.813.
        Vicino(0.187, BinomLow(5, 10, 0.025, 0.025), 0.002)
        Vicino(0.813, BinomHigh(5, 10, 0.025, 0.025), 0.002)
    End Sub

    <Fact>
    Public Sub DiffProp_confronto_di_proporzioni()
        ' True marks a difference: 50% against 10% is one, 50% against 55% is not, and an empty
        ' second group also returns True.
        Assert.True(DiffProp(100, 50, 0, 0, 0.05F))
        Assert.False(DiffProp(100, 50, 100, 55, 0.05F))
        Assert.True(DiffProp(100, 50, 100, 10, 0.05F))
        ' With no cases the interval is the whole 0 to 1; DiffPropLow takes the total first, so
        ' (10, 5) gives the 0.187 of BinomLow(5, 10).
        Assert.Equal(0.0F, DiffPropLow(0, 0, 0.05F))
        Assert.Equal(1.0F, DiffPropHigh(0, 0, 0.05F))
        Vicino(0.187, DiffPropLow(10, 5, 0.05F), 0.002)
        ' Reference 40 +/- 1.96 * 2 is 36.08 to 43.92.
        Assert.False(DiffPropES(40, 2, 1000, 400, 0.05F))
        Assert.True(DiffPropES(40, 2, 1000, 100, 0.05F))
        Assert.True(DiffPropES(40, 2, 0, 0, 0.05F))
        ' Below SogliaMin the reference interval opens down to 0.
        Assert.False(DiffPropES(40, 2, 1000, 100, 0.05F, 50))
    End Sub

    <Fact>
    Public Sub DiffProp0P_e_1P_solo_un_verso()
        ' 0P: only an excess over the reference counts (below 20% the reference interval is 0 to E0).
        Assert.False(DiffProp0P(1000, 100, 1000, 50, 0.05F))
        ' 30% against a 10% reference is an excess and flags.
        Assert.True(DiffProp0P(1000, 100, 1000, 300, 0.05F))
        Assert.False(DiffProp0P(1000, 10, 1000, 5, 0.05F))
        Assert.True(DiffProp0P(1000, 10, 1000, 40, 0.05F))
        ' 1P: only a shortfall counts (above 80% the reference interval is E0 to 1).
        Assert.False(DiffProp1P(1000, 900, 1000, 950, 0.05F))
        ' 50% against a 90% reference is a shortfall and flags; 4% against 1% is an excess and
        ' does not.
        Assert.True(DiffProp1P(1000, 900, 1000, 500, 0.05F))
        Assert.False(DiffProp1P(1000, 10, 1000, 40, 0.05F))
        ' DiffPropHR / DiffPropLR: the wider tail is on the reference side.
        Assert.False(DiffPropHR(1000, 300, 1000, 310))
        Assert.True(DiffPropHR(1000, 300, 1000, 100))
        Assert.True(DiffPropLR(1000, 300, 1000, 600))
    End Sub

    <Fact>
    Public Sub Date_e_numeri_nel_formato_italiano()
        Dim cultura = Thread.CurrentThread.CurrentCulture
        ' The dates are written dd/MM/yyyy for the Italian culture, which the Finally restores
        ' whatever the asserts do.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        Try
            ' Age counts completed years: the day before the 50th birthday gives 49 and the
            ' birthday gives 50; an end before the start or an unreadable date gives -1.
            Assert.Equal(49, ConvDat("15/03/1950", "14/03/2000"))
            Assert.Equal(50, ConvDat("15/03/1950", "15/03/2000"))
            Assert.Equal(-1, ConvDat("15/03/1950", "15/03/1949"))
            Assert.Equal(-1, ConvDat("data", "15/03/2000"))
            ' The ISO form, year 1800, next year and day 45 of month 45 are all refused.
            Assert.True(flgConvDat("31/12/2000"))
            Assert.False(flgConvDat("2000-12-31"))
            Assert.False(flgConvDat("31/12/1800"))
            Assert.False(flgConvDat("31/12/" & (Year(Today) + 1)))
            Assert.False(flgConvDat("45/45/2000"))
            ' Digits or an empty text pass; a letter among the digits does not.
            Assert.True(flgConvLng("1950"))
            Assert.True(flgConvLng(""))
            Assert.False(flgConvLng("19a0"))
        Finally
            Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    <Fact>
    Public Sub Cartella_tiene_l_ultima_barra()
        Using f As New frmMain
            ' The folder keeps its last separator, whether backslash or slash, and a bare file
            ' name gives an empty text.
            Assert.Equal("C:\dati\", f.Cartella("C:\dati\casi.mdb"))
            Assert.Equal("/home/dati/", f.Cartella("/home/dati/casi.mdb"))
            Assert.Equal("", f.Cartella("casi.mdb"))
        End Using
    End Sub
End Class
