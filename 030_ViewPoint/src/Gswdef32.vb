''' <summary>
''' Holds the numeric flag and selector values and the Declare bindings through which the program
''' calls the native graphics libraries GSWAG32.DLL and GSWDLL32.DLL, followed by six wrapper
''' functions that take string arrays. Each wrapper checks that the array length equals the count
''' argument, joins the elements with tab characters, and hands the single joined string to the
''' matching VB-prefixed entry point. When the count and the array length disagree, the wrapper
''' returns -1 and never reaches the DLL. The module has no fields or mutable state and imposes no
''' call order of its own. Apart from the string arrays, arguments pass through to native code
''' unchanged, widened from Short to Integer where the declaration asks for it.
''' </summary>
Module Gswdef32

    ''' <summary>
    ''' PXJPEG (6) and PXGIF (7) continue the consecutive run PXBMP through PXPCX (1 to 5) declared
    ''' further down. The whole PX format family is therefore one sequence of selectors from 1 to 7,
    ''' not a set of bits. Combining two of these with Or would produce a different selector rather
    ''' than both.
    ''' </summary>
    Public Const PXJPEG As Short = 6
    Public Const PXGIF As Short = 7
    ''' <summary>
    ''' Value 1 is the only constant with this prefix in the module. Nothing here ties it to a
    ''' particular parameter, so the callee decides how it is read.
    ''' </summary>
    Public Const REGIONFILEAPPEND As Short = 1
    ''' <summary>
    ''' A trailing &amp; makes the literal a Long; the compiler narrows it to Short at compile time,
    ''' which is accepted because the value fits. The same pattern recurs throughout the module and
    ''' changes nothing at run time. TIGLINES (1) has the same value as TIGMEAN and TIGLOAD below,
    ''' so its meaning depends only on which argument receives it.
    ''' </summary>
    Public Const TIGDEFAULT As Short = 0&
    Public Const TIGLINES As Short = &H1&
    ''' <summary>
    ''' At &amp;H100, XYGSTEP is one bit above XYGVARZ (&amp;H80). The XYG family runs 0, 1, 2, 4,
    ''' 8, &amp;H10, &amp;H20, &amp;H40, &amp;H80, &amp;H100 with no repeated bit, so members
    ''' combine with Or. For example, XYGLINE Or XYGSYMBOL Or XYGSTEP gives &amp;H103, and each bit
    ''' can still be tested on its own.
    ''' </summary>
    Public Const XYGSTEP As Short = &H100
    ''' <summary>
    ''' BWNOMEDIAN (&amp;H40) and BWBLACKBORDER (&amp;H80) extend the BW bits declared later (1, 4,
    ''' 8, &amp;H10, &amp;H20), so all seven BW values are distinct bits. The similarly named AGBW
    ''' constants use different numbers: AGBWNOMEDIAN is &amp;H200. The two families cannot be
    ''' swapped for each other.
    ''' </summary>
    Public Const BWNOMEDIAN As Short = &H40
    Public Const BWBLACKBORDER As Short = &H80
    ''' <summary>
    ''' MLS values are consecutive selectors 0 to 3, so exactly one should be passed. MLSSAMESTYLE
    ''' Or MLSPATTERNED would give 3, which equals MLSTHICK. The AGMLS constants further down carry
    ''' identical numbers.
    ''' </summary>
    Public Const MLSOMIT As Short = 0
    Public Const MLSSAMESTYLE As Short = 1
    Public Const MLSPATTERNED As Short = 2
    Public Const MLSTHICK As Short = 3
    ''' <summary>
    ''' AGTIGLINES (&amp;H10) sits one bit above the AGTIG display flags AGTIGNOLABELS to AGTIGYGRID
    ''' (1, 2, 4, 8), so the five combine without overlap. AGTIGMEAN and AGTIGLOAD share the low
    ''' values 1 and 2 but belong to separate selector groups.
    ''' </summary>
    Public Const AGTIGLINES As Short = &H10&
    ''' <summary>
    ''' These four step constants all equal &amp;H80, so whichever name is used the DLL receives the
    ''' same number. Within each chart's flag set (for example AGLINE: 1 to &amp;H40 and &amp;H800
    ''' to &amp;H4000), &amp;H80 is not taken by any other member. It can therefore be Or-ed in
    ''' without disturbing the other bits.
    ''' </summary>
    Public Const AGLINESTEP As Short = &H80
    Public Const AGLOGLINSTEP As Short = &H80
    Public Const AGLINLOGSTEP As Short = &H80
    Public Const AGLOGLOGSTEP As Short = &H80
    ''' <summary>
    ''' &amp;H1000 does not clash with the AGAREA flags (1, 2, 4, 8, &amp;H20, &amp;H40, &amp;H2000,
    ''' &amp;H4000), so AGAREALOGLIN can be Or-ed with them. For example, AGAREAXGRID Or
    ''' AGAREALOGLIN gives &amp;H1004.
    ''' </summary>
    Public Const AGAREALOGLIN As Short = &H1000&
    ''' <summary>
    ''' Axis selectors 0 to 3 are consecutive ordinals, one per call, not bits.
    ''' </summary>
    Public Const AGXAXIS As Short = 0
    Public Const AGYLAXIS As Short = 1
    Public Const AGYRAXIS As Short = 2
    Public Const AGZAXIS As Short = 3
    ''' <summary>
    ''' AGTICKIN and AGTICKOUT are two separate bits above the highest axis-mode flag
    ''' AGAXISVERTLABELS (&amp;H800). They can therefore be added to an axis mode value without
    ''' collision: AGNOTICKS Or AGTICKIN = &amp;H1040.
    ''' </summary>
    Public Const AGTICKIN As Short = &H1000&
    Public Const AGTICKOUT As Short = &H2000&
    ''' <summary>
    ''' AGDTDATETIME (3) is numerically AGDTDATE Or AGDTTIME (1 Or 2). AGDTSKIPWKEND occupies its
    ''' own bit 4, so AGDTDATE Or AGDTSKIPWKEND = 5, and AGDTOFF (0) adds nothing when Or-ed.
    ''' </summary>
    Public Const AGDTOFF As Short = &H0&
    Public Const AGDTDATE As Short = &H1&
    Public Const AGDTTIME As Short = &H2&
    Public Const AGDTDATETIME As Short = &H3&
    Public Const AGDTSKIPWKEND As Short = &H4&
    ''' <summary>
    ''' The AGBW flags spread over 1, 4, 8, &amp;H20, &amp;H200, &amp;H400, &amp;H800, &amp;H1000,
    ''' &amp;H2000 and &amp;H4000 with no repeats. These two fill &amp;H200 and &amp;H400 and
    ''' combine freely with the rest.
    ''' </summary>
    Public Const AGBWNOMEDIAN As Short = &H200
    Public Const AGBWBLACKBORDER As Short = &H400
    Public Const AGMLSOMIT As Short = 0
    Public Const AGMLSSAMESTYLE As Short = 1
    Public Const AGMLSPATTERNED As Short = 2
    Public Const AGMLSTHICK As Short = 3
    ''' <summary>
    ''' Colour indices 0 to 7 are consecutive. GREY and LIGHT are both 8, so the two names are
    ''' interchangeable as numbers. YELLOW (14) equals BROWN (6) plus LIGHT (8) arithmetically.
    ''' </summary>
    Public Const BLACK As Short = 0
    Public Const BLUE As Short = 1
    Public Const GREEN As Short = 2
    Public Const CYAN As Short = 3
    Public Const RED As Short = 4
    Public Const MAGENTA As Short = 5
    Public Const BROWN As Short = 6
    Public Const WHITE As Short = 7
    Public Const GREY As Short = 8
    Public Const YELLOW As Short = 14
    Public Const LIGHT As Short = 8
    ''' <summary>
    ''' Line style selectors 0 to 5 are consecutive; LSNULL (5) is the highest in the set.
    ''' </summary>
    Public Const LSSOLID As Short = &H0
    Public Const LSDASH As Short = &H1
    Public Const LSDOT As Short = &H2
    Public Const LSDASHDOT As Short = &H3
    Public Const LSDASHDD As Short = &H4
    Public Const LSNULL As Short = &H5
    ''' <summary>
    ''' BRSOLID and BRNULL are 0 and 1, and BRHATCH and BRHATCHMAX are 2 and 6, leaving the values
    ''' in between unnamed. BRBITMAP and BRBITMAPMAX are equal at &amp;H10. BRTRANS (&amp;H40) lies
    ''' above all of these, so Or-ing it with any of them leaves the lower value readable.
    ''' </summary>
    Public Const BRSOLID As Short = &H0
    Public Const BRNULL As Short = &H1
    Public Const BRHATCH As Short = &H2
    Public Const BRHATCHMAX As Short = &H6
    Public Const BRBITMAP As Short = &H10
    Public Const BRBITMAPMAX As Short = &H10
    Public Const BRTRANS As Short = &H40
    ''' <summary>
    ''' Three consecutive selectors, 0 to 2.
    ''' </summary>
    Public Const CSSYSTEM As Short = 0
    Public Const CSUSER As Short = 1
    Public Const CSRASTER As Short = 2
    ''' <summary>
    ''' TX packs several fields into one value. TXEXACT is bit 1. Horizontal choices use 0, 2 and 4,
    ''' and vertical choices use 0, 8 and &amp;H10, while the flags from &amp;H20 upward are
    ''' independent bits. TXLEFT and TXBOTTOM are zero, so omitting them has the same effect as
    ''' naming them. For example, TXMID Or TXTOP Or TXUP90 = &amp;H32.
    ''' </summary>
    Public Const TXEXACT As Short = &H1
    Public Const TXLEFT As Short = &H0
    Public Const TXMID As Short = &H2
    Public Const TXRIGHT As Short = &H4
    Public Const TXBOTTOM As Short = &H0
    Public Const TXBASELINE As Short = &H8
    Public Const TXTOP As Short = &H10
    Public Const TXUP90 As Short = &H20
    Public Const TXDOWN90 As Short = &H40
    Public Const TXTRANS As Short = &H100
    Public Const TXFLIP As Short = &H200
    Public Const TXSLIP As Short = &H400
    ''' <summary>
    ''' Unit selectors 0 to 3; GSGetWXExt, GSGetPrnHt and similar functions take an nUnits argument
    ''' of the same Integer type.
    ''' </summary>
    Public Const UNLOG As Short = 0
    Public Const UNMM As Short = 1
    Public Const UNINCH As Short = 2
    Public Const UNDEV As Short = 3
    ''' <summary>
    ''' &amp;H100 is a single bit above the low byte.
    ''' </summary>
    Public Const NULLDATA As Short = &H100
    ''' <summary>
    ''' GSSURFACE bits and GSPERSPECTIVE/GSCAGE bits both use 1, 2 and 4. They form two separate
    ''' groups and must not be mixed in one value.
    ''' </summary>
    Public Const GSSURFACENET As Short = &H1
    Public Const GSSURFACEGRID As Short = &H2
    Public Const GSSURFACESIDES As Short = &H4
    Public Const GSPERSPECTIVE As Short = &H1
    Public Const GSCAGESIDEFLIP As Short = &H2
    Public Const GSCAGEBACKFLIP As Short = &H4
    ''' <summary>
    ''' Palette selectors 0 to 11 are consecutive. PALUSER (11) is the highest.
    ''' </summary>
    Public Const PALDEFAULT As Short = 0&
    Public Const PALGREYSCALE As Short = 1&
    Public Const PALPASTEL As Short = 2&
    Public Const PALRGBCMY As Short = 3&
    Public Const PALRAINBOW As Short = 4&
    Public Const PALREDSCALE As Short = 5&
    Public Const PALGREENSCALE As Short = 6&
    Public Const PALBLUESCALE As Short = 7&
    Public Const PALCYANSCALE As Short = 8&
    Public Const PALMAGENTASCALE As Short = 9&
    Public Const PALYELLOWSCALE As Short = 10&
    Public Const PALUSER As Short = 11&
    ''' <summary>
    ''' EBY and EBX are 0 and 1. The EBNO flags are bits 1, 2, 4 and 8, which can be Or-ed: EBNOPLUS
    ''' Or EBNOTICK = 9. EBFIXED to EBMAXMIN are consecutive selectors 0 to 4. The AGEB constants
    ''' below duplicate every one of these values.
    ''' </summary>
    Public Const EBY As Short = 0
    Public Const EBX As Short = 1
    Public Const EBNOPLUS As Short = 1
    Public Const EBNOMINUS As Short = 2
    Public Const EBNOSTEM As Short = 4
    Public Const EBNOTICK As Short = 8
    Public Const EBFIXED As Short = 0
    Public Const EBPERCENT As Short = 1
    Public Const EBSTDDEV As Short = 2
    Public Const EBSTDERR As Short = 3
    Public Const EBMAXMIN As Short = 4
    ''' <summary>
    ''' ERRPLUS (0) and ERRMINUS (1) are a two-way selector.
    ''' </summary>
    Public Const ERRPLUS As Short = 0
    Public Const ERRMINUS As Short = 1
    ''' <summary>
    ''' BW bits 1, 4, 8, &amp;H10 and &amp;H20 combine with BWNOMEDIAN and BWBLACKBORDER above. For
    ''' example, BWPARAMETRIC Or BWNONOTCH = 9.
    ''' </summary>
    Public Const BWPARAMETRIC As Short = &H1
    Public Const BWVARX As Short = &H4
    Public Const BWNONOTCH As Short = &H8
    Public Const BWNOWHISKER As Short = &H10
    Public Const BWNOSAMPLES As Short = &H20
    ''' <summary>
    ''' TIGMEAN and TIGSTDDEV are bits 1 and 2, so both together give 3. TIGUPDATE to TIGSHOW are
    ''' consecutive selectors 0 to 3, where 3 is a distinct choice rather than a combination. The
    ''' AGTIG equivalents below carry the same numbers.
    ''' </summary>
    Public Const TIGMEAN As Short = &H1&
    Public Const TIGSTDDEV As Short = &H2&
    Public Const TIGUPDATE As Short = &H0&
    Public Const TIGLOAD As Short = &H1&
    Public Const TIGHIDE As Short = &H2&
    Public Const TIGSHOW As Short = &H3&
    ''' <summary>
    ''' The low values 0, 1 and 2 select one of three output forms. AGFFTINTERLEAVE is a separate
    ''' bit at &amp;H10, so AGFFTAMPPHASE Or AGFFTINTERLEAVE = &amp;H11 keeps both parts readable.
    ''' </summary>
    Public Const AGFFTREALIMAG As Short = &H0
    Public Const AGFFTAMPPHASE As Short = &H1
    Public Const AGFFTSQAMPPHASE As Short = &H2
    Public Const AGFFTINTERLEAVE As Short = &H10
    ''' <summary>
    ''' Five single bits, 1 through 16, which can be combined: AGGRFRAME Or AGGRFILL = 3. The AGLEG
    ''' frame constants further down reuse the same five values.
    ''' </summary>
    Public Const AGGRFRAME As Short = 1
    Public Const AGGRFILL As Short = 2
    Public Const AGGRDROPSHADOW As Short = 4
    Public Const AGGRRAISED As Short = 8
    Public Const AGGRLOWERED As Short = 16
    ''' <summary>
    ''' The low two bits hold a selector 0 to 3, and AGTTLYRIGHT (3) is a value, not YLEFT plus X.
    ''' AGTTLUP and AGTTLDOWN are 4 and 8, and the frame flags run &amp;H10 to &amp;H100. For
    ''' example, AGTTLX Or AGTTLUP Or AGTTLFILL = &amp;H25.
    ''' </summary>
    Public Const AGTTLG As Short = 0
    Public Const AGTTLX As Short = 1
    Public Const AGTTLYLEFT As Short = 2
    Public Const AGTTLYRIGHT As Short = 3
    Public Const AGTTLUP As Short = 4
    Public Const AGTTLDOWN As Short = 8
    Public Const AGTTLFRAME As Short = &H10
    Public Const AGTTLFILL As Short = &H20
    Public Const AGTTLDROPSHADOW As Short = &H40
    Public Const AGTTLRAISED As Short = &H80
    Public Const AGTTLLOWERED As Short = &H100
    ''' <summary>
    ''' Grid selectors 0 to 2. G3GRIDX to Z repeat these values, while CGGRIDX to Z below use bits
    ''' 1, 2 and 4 instead, so the families are not interchangeable.
    ''' </summary>
    Public Const AGGRIDX As Short = 0
    Public Const AGGRIDY As Short = 1
    Public Const AGGRIDZ As Short = 2
    Public Const AGCAGETHIN As Short = 1
    ''' <summary>
    ''' Two-way selector 0/1.
    ''' </summary>
    Public Const AGLABYLEFT As Short = 0
    Public Const AGLABYRIGHT As Short = 1
    Public Const AGEBY As Short = 0
    Public Const AGEBX As Short = 1
    Public Const AGEBNOPLUS As Short = 1
    Public Const AGEBNOMINUS As Short = 2
    Public Const AGEBNOSTEM As Short = 4
    Public Const AGEBNOTICK As Short = 8
    Public Const AGEBFIXED As Short = 0
    Public Const AGEBPERCENT As Short = 1
    Public Const AGEBSTDDEV As Short = 2
    Public Const AGEBSTDERR As Short = 3
    Public Const AGEBMAXMIN As Short = 4
    ''' <summary>
    ''' Four distinct bits that combine with each other and with AGTIGLINES (&amp;H10).
    ''' </summary>
    Public Const AGTIGNOLABELS As Short = &H1
    Public Const AGTIGLEGCLR As Short = &H2
    Public Const AGTIGXGRID As Short = &H4
    Public Const AGTIGYGRID As Short = &H8
    ''' <summary>
    ''' AGTIGMEAN and AGTIGSTDDEV are bits that can be Or-ed to 3. The four selectors that follow, 0
    ''' to 3, are ordinals.
    ''' </summary>
    Public Const AGTIGMEAN As Short = 1
    Public Const AGTIGSTDDEV As Short = 2
    Public Const AGTIGUPDATE As Short = 0
    Public Const AGTIGLOAD As Short = 1
    Public Const AGTIGHIDEDATA As Short = 2
    Public Const AGTIGSHOWDATA As Short = 3
    ''' <summary>
    ''' Consecutive selectors 0 to 14, extended to 15 by AGFGLIMITLINES near the end of the module.
    ''' AGFGALL is 0.
    ''' </summary>
    Public Const AGFGALL As Short = 0
    Public Const AGFGTITLEG As Short = 1
    Public Const AGFGTITLEYL As Short = 2
    Public Const AGFGTITLEYR As Short = 3
    Public Const AGFGTITLEX As Short = 4
    Public Const AGFGLABELS As Short = 5
    Public Const AGFGLEGEND As Short = 6
    Public Const AGFGAXIS As Short = 7
    Public Const AGFGGRID As Short = 8
    Public Const AGFGMEAN As Short = 9
    Public Const AGFGMINMAX As Short = 10
    Public Const AGFGSTDDEV As Short = 11
    Public Const AGFGBESTFIT As Short = 12
    Public Const AGFGCURVE As Short = 13
    Public Const AGFGDATALABELS As Short = 14
    ''' <summary>
    ''' AGDLTEXT (0) and AGDLDATA (1) choose one form. AGDLGROUPCLR (4) is a separate bit: AGDLDATA
    ''' Or AGDLGROUPCLR = 5. DLTEXT, DLDATA and DLGROUPCLR below carry the same numbers.
    ''' </summary>
    Public Const AGDLTEXT As Short = &H0
    Public Const AGDLDATA As Short = &H1
    Public Const AGDLGROUPCLR As Short = &H4
    ''' <summary>
    ''' BARVARXPOS equals BARVARPOS (&amp;H10), and BARVARZPOS equals BARLASTFIRST (&amp;H40). Code
    ''' receiving the value therefore sees one bit for either name.
    ''' </summary>
    Public Const BARVARXPOS As Short = &H10
    Public Const BARVARZPOS As Short = &H40
    ''' <summary>
    ''' Same numbers as AGGRIDX to AGGRIDZ, 0 to 2.
    ''' </summary>
    Public Const G3GRIDX As Short = 0&
    Public Const G3GRIDY As Short = 1&
    Public Const G3GRIDZ As Short = 2&
    ''' <summary>
    ''' Chart type selectors 1 to 17 fit below &amp;H20. AGSURFACE and AGTRUE3D (both &amp;H80),
    ''' AGCOMBO (&amp;H100) and AGDUALYAXIS (&amp;H200) sit above that range. They can therefore be
    ''' Or-ed onto a type: AGBAR2D Or AGDUALYAXIS = &amp;H203.
    ''' </summary>
    Public Const AGPIE2D As Short = 1
    Public Const AGPIE3D As Short = 2
    Public Const AGBAR2D As Short = 3
    Public Const AGBAR3D As Short = 4
    Public Const AGGANTT As Short = 5
    Public Const AGLINE As Short = 6
    Public Const AGLOGLIN As Short = 7
    Public Const AGAREA As Short = 8
    Public Const AGSCATTER As Short = 9
    Public Const AGPOLAR As Short = 10
    Public Const AGHLC As Short = 11
    Public Const AGBUBBLE As Short = 12
    Public Const AGTAPE As Short = 13
    Public Const AGAREA3D As Short = 14
    Public Const AGLOGLOG As Short = 15
    Public Const AGLINLOG As Short = 16
    Public Const AGBOXWHISKER As Short = 17
    ''' <summary>
    ''' AGSURFACE and AGTRUE3D are the same value, &amp;H80.
    ''' </summary>
    Public Const AGSURFACE As Short = &H80
    Public Const AGTRUE3D As Short = &H80
    Public Const AGCOMBO As Short = &H100
    Public Const AGDUALYAXIS As Short = &H200
    ''' <summary>
    ''' The AGLINE flags use 1, 2, 4, 8, &amp;H10, &amp;H20 and &amp;H40 at the low end and
    ''' &amp;H800, &amp;H1000, &amp;H2000 and &amp;H4000 at the high end, all distinct. For example,
    ''' AGLINEXGRID Or AGLINEYGRID Or AGLINETHICK = &amp;H200C.
    ''' </summary>
    Public Const AGLINENOLABELS As Short = 1
    Public Const AGLINELEGCLR As Short = 2
    Public Const AGLINEXGRID As Short = 4
    Public Const AGLINEYGRID As Short = 8
    Public Const AGLINESYMBOLS As Short = &H10
    Public Const AGLINEMONO As Short = &H20
    Public Const AGLINEFORECLR As Short = &H40
    Public Const AGLINESOLID As Short = &H4000
    Public Const AGLINETHICK As Short = &H2000
    Public Const AGLINEPATT As Short = &H1000
    Public Const AGLINESTICK As Short = &H800
    ''' <summary>
    ''' The AGSCATT layout matches AGLINE up to &amp;H40, then uses &amp;H200, &amp;H400, &amp;H1000
    ''' and &amp;H2000, plus AGSCATTSOLID (&amp;H4000) near the end. AGSCATTCURVE (&amp;H400) and
    ''' AGSCATTSTICK (&amp;H200) differ from the AGLINE high-bit positions.
    ''' </summary>
    Public Const AGSCATTNOLABELS As Short = 1
    Public Const AGSCATTLEGCLR As Short = 2
    Public Const AGSCATTXGRID As Short = 4
    Public Const AGSCATTYGRID As Short = 8
    Public Const AGSCATTSYMBOLS As Short = &H10
    Public Const AGSCATTMONO As Short = &H20
    Public Const AGSCATTFORECLR As Short = &H40
    Public Const AGSCATTTHICK As Short = &H2000
    Public Const AGSCATTPATT As Short = &H1000
    Public Const AGSCATTCURVE As Short = &H400
    Public Const AGSCATTSTICK As Short = &H200
    ''' <summary>
    ''' The LOGLIN, LINLOG and LOGLOG families below repeat the AGLINE numbers bit for bit. One
    ''' value works across these charts only as far as the numbers coincide.
    ''' </summary>
    Public Const AGLOGLINNOLABS As Short = 1
    Public Const AGLOGLINLEGCLR As Short = 2
    Public Const AGLOGLINXGRID As Short = 4
    Public Const AGLOGLINYGRID As Short = 8
    Public Const AGLOGLINSYMBOLS As Short = &H10
    Public Const AGLOGLINMONO As Short = &H20
    Public Const AGLOGLINFORECLR As Short = &H40
    Public Const AGLOGLINSOLID As Short = &H4000
    Public Const AGLOGLINTHICK As Short = &H2000
    Public Const AGLOGLINPATT As Short = &H1000
    Public Const AGLOGLINSTICK As Short = &H800
    Public Const AGLINLOGNOLABS As Short = 1
    Public Const AGLINLOGLEGCLR As Short = 2
    Public Const AGLINLOGXGRID As Short = 4
    Public Const AGLINLOGYGRID As Short = 8
    Public Const AGLINLOGSYMBOLS As Short = &H10
    Public Const AGLINLOGMONO As Short = &H20
    Public Const AGLINLOGFORECLR As Short = &H40
    Public Const AGLINLOGSOLID As Short = &H4000
    Public Const AGLINLOGTHICK As Short = &H2000
    Public Const AGLINLOGPATT As Short = &H1000
    Public Const AGLINLOGSTICK As Short = &H800
    Public Const AGLOGLOGNOLABS As Short = 1
    Public Const AGLOGLOGLEGCLR As Short = 2
    Public Const AGLOGLOGXGRID As Short = 4
    Public Const AGLOGLOGYGRID As Short = 8
    Public Const AGLOGLOGSYMBOLS As Short = &H10
    Public Const AGLOGLOGMONO As Short = &H20
    Public Const AGLOGLOGFORECLR As Short = &H40
    Public Const AGLOGLOGSOLID As Short = &H4000
    Public Const AGLOGLOGTHICK As Short = &H2000
    Public Const AGLOGLOGPATT As Short = &H1000
    Public Const AGLOGLOGSTICK As Short = &H800
    ''' <summary>
    ''' The HLC flags skip 2 and &amp;H10 and use 1, 4, 8, &amp;H20, &amp;H40, &amp;H80, &amp;H100,
    ''' &amp;H1000, &amp;H2000 and &amp;H4000. The HLC constants further down use different
    ''' positions: HLCOPEN is &amp;H10 while AGHLCOPEN is &amp;H80.
    ''' </summary>
    Public Const AGHLCNOLABELS As Short = 1
    Public Const AGHLCXGRID As Short = 4
    Public Const AGHLCYGRID As Short = 8
    Public Const AGHLCMONO As Short = &H20
    Public Const AGHLCFORECLR As Short = &H40
    Public Const AGHLCOPEN As Short = &H80
    Public Const AGHLCCANDLESTICK As Short = &H100
    Public Const AGHLCNOCLOSE As Short = &H4000
    Public Const AGHLCNOBARS As Short = &H2000
    Public Const AGHLCTHICK As Short = &H1000
    ''' <summary>
    ''' Twelve distinct bits, later joined by AGBARFLOAT (&amp;H80) and AGBARPARETO (&amp;H100)
    ''' without overlap. For example, AGBARSTACK Or AGBARHORIZ = &amp;H2800.
    ''' </summary>
    Public Const AGBARNOLABELS As Short = 1
    Public Const AGBARLEGCLR As Short = 2
    Public Const AGBARXGRID As Short = 4
    Public Const AGBARYGRID As Short = 8
    Public Const AGBARMONO As Short = &H20
    Public Const AGBARFORECLR As Short = &H40
    Public Const AGBARCLUSTER As Short = &H4000
    Public Const AGBARSTACK As Short = &H2000
    Public Const AGBARSTACKPC As Short = &H1000
    Public Const AGBARHORIZ As Short = &H800
    Public Const AGBARCLUSTZ As Short = &H400
    Public Const AGBARLASTFIRST As Short = &H200
    ''' <summary>
    ''' The Gantt flags use 1, 4, 8, &amp;H20 and &amp;H40 plus &amp;H2000 and &amp;H4000, all
    ''' distinct.
    ''' </summary>
    Public Const AGGANTTNOLABELS As Short = 1
    Public Const AGGANTTXGRID As Short = 4
    Public Const AGGANTTYGRID As Short = 8
    Public Const AGGANTTMONO As Short = &H20
    Public Const AGGANTTFORECLR As Short = &H40
    Public Const AGGANTTSPACE As Short = &H4000
    Public Const AGGANTTLASTFIRST As Short = &H2000
    ''' <summary>
    ''' Area flags, distinct bits: 1, 2, 4, 8, &amp;H20, &amp;H40, &amp;H2000 and &amp;H4000, with
    ''' AGAREALOGLIN at &amp;H1000.
    ''' </summary>
    Public Const AGAREANOLABELS As Short = 1
    Public Const AGAREALEGCLR As Short = 2
    Public Const AGAREAXGRID As Short = 4
    Public Const AGAREAYGRID As Short = 8
    Public Const AGAREAMONO As Short = &H20
    Public Const AGAREAFORECLR As Short = &H40
    Public Const AGAREAABS As Short = &H4000
    Public Const AGAREAPC As Short = &H2000
    ''' <summary>
    ''' Pie flags run 1, 2, &amp;H20, &amp;H40 and &amp;H400 to &amp;H4000. AGPIESMARTLABELS near
    ''' the end adds &amp;H8000, which does not fit a Short.
    ''' </summary>
    Public Const AGPIENOLABELS As Short = 1
    Public Const AGPIELEGCLR As Short = 2
    Public Const AGPIEMONO As Short = &H20
    Public Const AGPIEFORECLR As Short = &H40
    Public Const AGPIENOLINES As Short = &H4000
    Public Const AGPIESEGCLR As Short = &H2000
    Public Const AGPIEPERCENT As Short = &H1000
    Public Const AGPIEPCCHAR As Short = &H800
    Public Const AGPIESAMECLR As Short = &H400
    ''' <summary>
    ''' Polar flags follow the AGLINE layout. The angle and radial grid bits take the 4 and 8
    ''' positions, and &amp;H800 to &amp;H4000 carry line, thickness, pattern and stick.
    ''' </summary>
    Public Const AGPOLARNOLABELS As Short = 1
    Public Const AGPOLARLEGCLR As Short = 2
    Public Const AGPOLARANGGRID As Short = 4
    Public Const AGPOLARRADGRID As Short = 8
    Public Const AGPOLARSYMBOL As Short = &H10
    Public Const AGPOLARMONO As Short = &H20
    Public Const AGPOLARFORECLR As Short = &H40
    Public Const AGPOLARLINE As Short = &H4000
    Public Const AGPOLARTHICK As Short = &H2000
    Public Const AGPOLARPATT As Short = &H1000
    Public Const AGPOLARSTICK As Short = &H800
    ''' <summary>
    ''' Bubble, tape and surface flags reuse the low positions 1, 2, 4, 8, &amp;H20 and &amp;H40.
    ''' The surface set adds &amp;H1000, &amp;H2000 and &amp;H4000.
    ''' </summary>
    Public Const AGBUBNOLABELS As Short = 1
    Public Const AGBUBLEGCLR As Short = 2
    Public Const AGBUBXGRID As Short = 4
    Public Const AGBUBYGRID As Short = 8
    Public Const AGBUBMONO As Short = &H20
    Public Const AGBUBFORECLR As Short = &H40
    Public Const AGTAPENOLABELS As Short = 1
    Public Const AGTAPELEGCLR As Short = 2
    Public Const AGTAPEXGRID As Short = 4
    Public Const AGTAPEYGRID As Short = 8
    Public Const AGTAPEMONO As Short = &H20
    Public Const AGTAPEFORECLR As Short = &H40
    Public Const AGSRFCNOLABELS As Short = 1
    Public Const AGSRFCXGRID As Short = 4
    Public Const AGSRFCYGRID As Short = 8
    Public Const AGSRFCMONO As Short = &H20
    Public Const AGSRFCNET As Short = &H4000
    Public Const AGSRFCBLACKLINES As Short = &H2000
    Public Const AGSRFCSIDEWALL As Short = &H1000
    ''' <summary>
    ''' The AGBW high bits &amp;H800 to &amp;H4000 are distinct from the BW family's &amp;H1 to
    ''' &amp;H80, so these values must not be mixed with the BW constants.
    ''' </summary>
    Public Const AGBWPARAMETRIC As Short = &H4000
    Public Const AGBWNONOTCH As Short = &H2000
    Public Const AGBWNOWHISKER As Short = &H1000
    Public Const AGBWNOSAMPLES As Short = &H800
    Public Const AGBWNOLABELS As Short = 1
    Public Const AGBWXGRID As Short = 4
    Public Const AGBWYGRID As Short = 8
    Public Const AGBWMONO As Short = &H20
    ''' <summary>
    ''' Five distinct bits, 1 to 16, that can be combined: AGMEAN Or AGSD = 5.
    ''' </summary>
    Public Const AGMEAN As Short = 1
    Public Const AGMINMAX As Short = 2
    Public Const AGSD As Short = 4
    Public Const AGLINEFIT As Short = 8
    Public Const AGCURVEFIT As Short = 16
    ''' <summary>
    ''' Consecutive selectors 0 to 3.
    ''' </summary>
    Public Const AGFUSETITG As Short = 0
    Public Const AGFUSETITXY As Short = 1
    Public Const AGFUSELABS As Short = 2
    Public Const AGFUSELEG As Short = 3
    ''' <summary>
    ''' The vertical pair (BOTTOM 1, TOP 2) and the horizontal trio (CENTRE 0, LEFT 1, RIGHT 2)
    ''' overlap numerically, so Or-ing one from each gives an ambiguous number. AGLegendStyle takes
    ''' nVert and nHoriz as separate parameters.
    ''' </summary>
    Public Const AGLEGBOTTOM As Short = 1
    Public Const AGLEGTOP As Short = 2
    Public Const AGLEGCENTRE As Short = 0
    Public Const AGLEGLEFT As Short = 1
    Public Const AGLEGRIGHT As Short = 2
    ''' <summary>
    ''' Frame bits 1 to 16, numerically identical to AGGRFRAME to AGGRLOWERED.
    ''' </summary>
    Public Const AGLEGFRAME As Short = 1
    Public Const AGLEGFILL As Short = 2
    Public Const AGLEGDROPSHADOW As Short = 4
    Public Const AGLEGRAISED As Short = 8
    Public Const AGLEGLOWERED As Short = 16
    ''' <summary>
    ''' The axis mode is built from single bits 1 through &amp;H800. AGAXISLEFT and AGAXISTOP share
    ''' &amp;H100, and AGAXISRIGHT and AGAXISBOTTOM share &amp;H200, so the name chosen only
    ''' documents intent. A value such as AGUMAX Or AGUMIN Or AGAXISRIGHT = &amp;H218 decodes the
    ''' same whichever alias was used.
    ''' </summary>
    Public Const AGVARORIGIN As Short = 1
    Public Const AGNOLABELS As Short = &H2
    Public Const AGUTICKS As Short = &H4&
    Public Const AGUMAX As Short = &H8&
    Public Const AGUMIN As Short = &H10&
    Public Const AGLABEVERY As Short = &H20&
    Public Const AGNOTICKS As Short = &H40&
    Public Const AGTICKEVERY As Short = &H80&
    Public Const AGAXISLEFT As Short = &H100&
    Public Const AGAXISTOP As Short = &H100&
    Public Const AGAXISRIGHT As Short = &H200&
    Public Const AGAXISBOTTOM As Short = &H200&
    Public Const AGAXISMINORTICK As Short = &H400&
    Public Const AGAXISVERTLABELS As Short = &H800&
    ''' <summary>
    ''' AG3DISO is 0 and adds nothing when Or-ed. PERSPECTIVE, FLIPLR and FLIPFB are bits 1, 2 and
    ''' 4, so AG3DPERSPECTIVE Or AG3DFLIPLR = 3.
    ''' </summary>
    Public Const AG3DISO As Short = 0
    Public Const AG3DPERSPECTIVE As Short = 1
    Public Const AG3DFLIPLR As Short = 2
    Public Const AG3DFLIPFB As Short = 4
    ''' <summary>
    ''' Three bits 1, 2 and 4; AG3DStyle receives nDepth, nXGap and nZGap alongside an nMode of the
    ''' same Integer type.
    ''' </summary>
    Public Const AG3DSETDEPTH As Short = 1
    Public Const AG3DSETXGAP As Short = 2
    Public Const AG3DSETZGAP As Short = 4
    ''' <summary>
    ''' Three distinct bits.
    ''' </summary>
    Public Const ARABS As Short = &H1&
    Public Const ARVARX As Short = &H2&
    Public Const ARPC As Short = &H4&
    ''' <summary>
    ''' BARSIMPLE to BARCLUSTZ (0 to 4) and BARFLOAT (5) further down are consecutive selectors
    ''' occupying the low three bits. BARSTACKPC (3) is its own choice, even though it equals
    ''' BARSTACK Or BARCLUST. BARHORIZ (8) and the flags above it are independent bits: BARSTACK Or
    ''' BARHORIZ = 9.
    ''' </summary>
    Public Const BARSIMPLE As Short = &H0&
    Public Const BARSTACK As Short = &H1&
    Public Const BARCLUST As Short = &H2&
    Public Const BARSTACKPC As Short = &H3&
    Public Const BARCLUSTZ As Short = &H4&
    Public Const BARHORIZ As Short = &H8&
    Public Const BARVARPOS As Short = &H10&
    Public Const BARHALFTONE As Short = &H20&
    Public Const BARLASTFIRST As Short = &H40&
    ''' <summary>
    ''' Three distinct bits for GA, 1, 2 and 4.
    ''' </summary>
    Public Const GAVARY As Short = &H1&
    Public Const GASPACE As Short = &H2&
    Public Const GALASTFIRST As Short = &H4&
    ''' <summary>
    ''' Six distinct bits, &amp;H1 to &amp;H20, laid out differently from the AGHLC set above.
    ''' </summary>
    Public Const HLCVARX As Short = &H1&
    Public Const HLCNOCLOSE As Short = &H2&
    Public Const HLCNOBARS As Short = &H4&
    Public Const HLCTHICK As Short = &H8&
    Public Const HLCOPEN As Short = &H10&
    Public Const HLCCANDLESTICK As Short = &H20&
    ''' <summary>
    ''' PCNOEXPL is 0, so it contributes nothing when combined. PCEXPL, PCSAMECLR and PCABSENT are
    ''' bits 1, 2 and 4.
    ''' </summary>
    Public Const PCNOEXPL As Short = &H0&
    Public Const PCEXPL As Short = &H1&
    Public Const PCSAMECLR As Short = &H2&
    Public Const PCABSENT As Short = &H4&
    ''' <summary>
    ''' POG flags are seven distinct bits, 1 to &amp;H40: POGLINE Or POGSYMBOL = 3.
    ''' </summary>
    Public Const POGLINE As Short = &H1&
    Public Const POGSYMBOL As Short = &H2&
    Public Const POGSTICK As Short = &H4&
    Public Const POGVARANG As Short = &H8&
    Public Const POGTHICK As Short = &H10&
    Public Const POGPATT As Short = &H20&
    Public Const POGGROUPED As Short = &H40&
    ''' <summary>
    ''' XYGSIMPLE is 0, and the other XYG values are single bits up to &amp;H80, with XYGSTEP
    ''' (&amp;H100) declared at the top.
    ''' </summary>
    Public Const XYGSIMPLE As Short = &H0&
    Public Const XYGLINE As Short = &H1&
    Public Const XYGSYMBOL As Short = &H2&
    Public Const XYGSTICK As Short = &H4&
    Public Const XYGVARX As Short = &H8&
    Public Const XYGTHICK As Short = &H10&
    Public Const XYGPATT As Short = &H20&
    Public Const XYGGROUPED As Short = &H40&
    Public Const XYGVARZ As Short = &H80&
    ''' <summary>
    ''' Thirteen single bits, &amp;H1 to &amp;H1000, so any subset combines with Or. The result fits
    ''' a Short because the highest bit is &amp;H1000.
    ''' </summary>
    Public Const OWSTHICKFRAME As Short = &H1
    Public Const OWSBORDER As Short = &H2
    Public Const OWSHSCROLL As Short = &H4
    Public Const OWSVSCROLL As Short = &H8
    Public Const OWSMAXIMIZEBOX As Short = &H10
    Public Const OWSMINIMIZEBOX As Short = &H20
    Public Const OWSSETFOCUS As Short = &H40
    Public Const OWSHIDDEN As Short = &H80
    Public Const OWSSYSMENU As Short = &H100
    Public Const OWSCAPTION As Short = &H200
    Public Const OWSCLIPCHILDREN As Short = &H400
    Public Const OWSCLIPSIBLINGS As Short = &H800
    Public Const OWSTRANSPARENT As Short = &H1000
    ''' <summary>
    ''' OWMFIXED to OWMFLEXIBLE (0 to 5) are ordinals. OWMCENTRED (&amp;H100) is a bit above them,
    ''' so OWMFITBOTH Or OWMCENTRED = &amp;H103. PRNFIXED to PRNCENTRED below use the same scheme
    ''' with 0 to 4 and &amp;H100.
    ''' </summary>
    Public Const OWMFIXED As Short = 0
    Public Const OWMFITHORZ As Short = 1
    Public Const OWMFITVERT As Short = 2
    Public Const OWMFITBOTH As Short = 3
    Public Const OWMFITOPT As Short = 4
    Public Const OWMFLEXIBLE As Short = 5
    Public Const OWMCENTRED As Short = &H100
    ''' <summary>
    ''' Two-way selector 0/1.
    ''' </summary>
    Public Const CVKEEP As Short = 0
    Public Const CVDISCARD As Short = 1
    ''' <summary>
    ''' Four consecutive selectors; GSSetROP takes this as nROP.
    ''' </summary>
    Public Const ROREPLACE As Short = 0
    Public Const ROOR As Short = 1
    Public Const ROXOR As Short = 2
    Public Const RONOT As Short = 3
    ''' <summary>
    ''' Two selector pairs, 0/1 each.
    ''' </summary>
    Public Const GWWHOLE As Short = 0
    Public Const GWCLIPPED As Short = 1
    Public Const GVSERVER As Short = 0
    Public Const GVDLL As Short = 1
    ''' <summary>
    ''' WNPAINT (1) and WNSIZE (2) are distinct bits, so both together give 3.
    ''' </summary>
    Public Const WNPAINT As Short = 1
    Public Const WNSIZE As Short = 2
    ''' <summary>
    ''' Consecutive selectors 0 to 5.
    ''' </summary>
    Public Const WPAUTO As Short = 0
    Public Const WPMANUAL As Short = 1
    Public Const WPNONE As Short = 2
    Public Const WPPAINT As Short = 3
    Public Const WPBITMAP As Short = 4
    Public Const WPMETAFILE As Short = 5
    ''' <summary>
    ''' The tick choices 0, 1 and 2 fill the low two bits. AXISX is 0 and AXISY is bit 4, so
    ''' AXTICKIN Or AXISY = 5 and the two fields stay separable.
    ''' </summary>
    Public Const AXTICKOUT As Short = &H0&
    Public Const AXTICKIN As Short = &H1&
    Public Const AXTICKTHRU As Short = &H2&
    Public Const AXISX As Short = &H0&
    Public Const AXISY As Short = &H4&
    ''' <summary>
    ''' GRX and GRY (0 and 1) select the direction, and GRNOFIRST and GRNOLAST are bits 2 and 4. GRY
    ''' Or GRNOLAST = 5.
    ''' </summary>
    Public Const GRX As Short = &H0&
    Public Const GRY As Short = &H1&
    Public Const GRNOFIRST As Short = &H2&
    Public Const GRNOLAST As Short = &H4&
    ''' <summary>
    ''' Three distinct bits, 1, 2 and 4.
    ''' </summary>
    Public Const PARADGRID As Short = &H1&
    Public Const PAANGGRID As Short = &H2&
    Public Const PATHICK As Short = &H4&
    ''' <summary>
    ''' Bits 1, 2 and 4, unlike the 0, 1, 2 numbering of AGGRIDX and G3GRIDX.
    ''' </summary>
    Public Const CGGRIDX As Short = 1
    Public Const CGGRIDY As Short = 2
    Public Const CGGRIDZ As Short = 4
    ''' <summary>
    ''' Consecutive selectors 0 through &amp;HC (12).
    ''' </summary>
    Public Const CFPOLY As Short = &H0&
    Public Const CFLOG As Short = &H1&
    Public Const CFEXP1 As Short = &H2&
    Public Const CFEXP2 As Short = &H3&
    Public Const CFPOWER As Short = &H4&
    Public Const CFINV1 As Short = &H5&
    Public Const CFINV2 As Short = &H6&
    Public Const CFINV3 As Short = &H7&
    Public Const CFINV4 As Short = &H8&
    Public Const CFINV5 As Short = &H9&
    Public Const CFSPLINE As Short = &HA&
    Public Const CFMOVINGAVEMID As Short = &HB&
    Public Const CFMOVINGAVEEND As Short = &HC&
    ''' <summary>
    ''' The PX format selectors 1 to 5 join PXJPEG (6) and PXGIF (7) at the top. PXMONO (&amp;H100)
    ''' is a bit above that range: PXBMP Or PXMONO = &amp;H101.
    ''' </summary>
    Public Const PXBMP As Short = 1
    Public Const PXPMF As Short = 2
    Public Const PXWMF As Short = 3
    Public Const PXDIB As Short = 4
    Public Const PXPCX As Short = 5
    Public Const PXMONO As Short = &H100
    ''' <summary>
    ''' Placement selectors 1 to 3. PXTILE (3) equals PXCENTRE Or PXSTRETCH numerically but is a
    ''' separate choice.
    ''' </summary>
    Public Const PXCENTRE As Short = &H1&
    Public Const PXSTRETCH As Short = &H2&
    Public Const PXTILE As Short = &H3&
    ''' <summary>
    ''' Unlike PX, the CB format values are bits (1, 2, 4). CBWMF is 2 while PXWMF is 3, so the two
    ''' families are not interchangeable.
    ''' </summary>
    Public Const CBBMP As Short = &H1&
    Public Const CBWMF As Short = &H2&
    Public Const CBDIB As Short = &H4&
    Public Const CBMONO As Short = &H100
    ''' <summary>
    ''' Same placement numbering as the PX group, 1 to 3.
    ''' </summary>
    Public Const CBCENTRE As Short = &H1&
    Public Const CBSTRETCH As Short = &H2&
    Public Const CBTILE As Short = &H3&
    ''' <summary>
    ''' Distinct bits 1, 4 and &amp;H10.
    ''' </summary>
    Public Const LAUPDATE As Short = &H1&
    Public Const LATHICK As Short = &H4&
    Public Const LACONT As Short = &H10&
    ''' <summary>
    ''' MP, LR and AA each use small distinct bits that can be Or-ed within their own group.
    ''' </summary>
    Public Const MPPOLAR As Short = &H1&
    Public Const LRNOUPDATE As Short = &H1&
    Public Const LRPOLAR As Short = &H2&
    Public Const LRTHICK As Short = &H4&
    Public Const AARADIUS As Short = &H1&
    Public Const AAFILL As Short = &H2&
    Public Const AATHICK As Short = &H4&
    ''' <summary>
    ''' Thickness uses the low two bits (MEDIUM 0, THIN 1, THICK 2) and fill uses bit 4 (FILLED 0,
    ''' HOLLOW 4). AWTHICK Or AWHOLLOW = 6, and leaving both out gives medium and filled.
    ''' </summary>
    Public Const AWTHIN As Short = &H1&
    Public Const AWMEDIUM As Short = &H0&
    Public Const AWTHICK As Short = &H2&
    Public Const AWFILLED As Short = &H0&
    Public Const AWHOLLOW As Short = &H4&
    ''' <summary>
    ''' BX bits &amp;H80 to &amp;H800 lie above the low byte's lower seven bits, so they can be
    ''' Or-ed onto a small value without overlap.
    ''' </summary>
    Public Const BXNOBOX As Short = &H80
    Public Const BXSHADOW As Short = &H100
    Public Const BXBORDER As Short = &H200
    Public Const BXRAISED As Short = &H400
    Public Const BXLOWERED As Short = &H800
    ''' <summary>
    ''' Distinct bits within each group.
    ''' </summary>
    Public Const CCFILL As Short = &H2&
    Public Const CCTHICK As Short = &H4&
    Public Const ELRADIUS As Short = &H1&
    Public Const ELFILL As Short = &H2&
    Public Const ELTHICK As Short = &H4&
    ''' <summary>
    ''' PF packs three fields. Origin uses bit 1 (XYORG 0, RAORG 1), data form uses bit 2 (XYDATA 0,
    ''' RADATA 2), and mirroring uses bits 4 and 8. For example, PFRAORG Or PFRADATA Or PFMIRRORH =
    ''' &amp;HB.
    ''' </summary>
    Public Const PFXYORG As Short = &H0&
    Public Const PFRAORG As Short = &H1&
    Public Const PFXYDATA As Short = &H0&
    Public Const PFRADATA As Short = &H2&
    Public Const PFMIRRORV As Short = &H4&
    Public Const PFMIRRORH As Short = &H8&
    ''' <summary>
    ''' Same layout as PF, plus PVTHICK at &amp;H10.
    ''' </summary>
    Public Const PVXYORG As Short = &H0&
    Public Const PVRAORG As Short = &H1&
    Public Const PVXYDATA As Short = &H0&
    Public Const PVRADATA As Short = &H2&
    Public Const PVMIRRORV As Short = &H4&
    Public Const PVMIRRORH As Short = &H8&
    Public Const PVTHICK As Short = &H10&
    ''' <summary>
    ''' Two-way selector 0/1.
    ''' </summary>
    Public Const CLTRANSP As Short = 0
    Public Const CLOPAQUE As Short = 1
    ''' <summary>
    ''' Four distinct bits for the print mode, 1 to 8.
    ''' </summary>
    Public Const PRNSETMODE As Short = &H1
    Public Const PRNPORTRAIT As Short = &H2
    Public Const PRNLANDSCAPE As Short = &H4
    Public Const PRNSETMODECANCEL As Short = &H8
    ''' <summary>
    ''' Unit bits 1 and 2.
    ''' </summary>
    Public Const PRNMM As Short = &H1
    Public Const PRNINCH As Short = &H2
    ''' <summary>
    ''' Fit selectors 0 to 4 plus the PRNCENTRED bit &amp;H100, mirroring the OWM scheme.
    ''' </summary>
    Public Const PRNFIXED As Short = 0
    Public Const PRNFITHORZ As Short = 1
    Public Const PRNFITVERT As Short = 2
    Public Const PRNFITBOTH As Short = 3
    Public Const PRNFITOPT As Short = 4
    Public Const PRNCENTRED As Short = &H100
    ''' <summary>
    ''' PRNWINDOW (0) and PRNVIEW (1) select the source. PRNFF, PRNFRAME and PRNCANCEL are bits 2, 4
    ''' and 8, so PRNVIEW Or PRNFRAME = 5.
    ''' </summary>
    Public Const PRNWINDOW As Short = 0
    Public Const PRNVIEW As Short = 1
    Public Const PRNFF As Short = &H2
    Public Const PRNFRAME As Short = &H4
    Public Const PRNCANCEL As Short = &H8
    ''' <summary>
    ''' The family number 1 to 5 occupies the low three bits and attributes are bits &amp;H10 to
    ''' &amp;H80: FOSWISS Or FOBOLD Or FOITALIC = &amp;H32.
    ''' </summary>
    Public Const FOROMAN As Short = 1
    Public Const FOSWISS As Short = 2
    Public Const FOMODERN As Short = 3
    Public Const FOSCRIPT As Short = 4
    Public Const FODECO As Short = 5
    Public Const FOITALIC As Short = &H10
    Public Const FOBOLD As Short = &H20
    Public Const FOULINE As Short = &H40
    Public Const FOFIXED As Short = &H80
    ''' <summary>
    ''' Four distinct bits, joined by LPSMART (&amp;H10) further down.
    ''' </summary>
    Public Const LPSEGCLR As Short = &H1
    Public Const LPNOLINES As Short = &H2
    Public Const LPPC As Short = &H4
    Public Const LPPCCHAR As Short = &H8
    ''' <summary>
    ''' Five distinct bits, 1 to &amp;H10.
    ''' </summary>
    Public Const LGBOX As Short = &H1
    Public Const LGTXCLR As Short = &H2
    Public Const LGBG As Short = &H4
    Public Const LGLINE As Short = &H8
    Public Const LGSYMBOL As Short = &H10
    ''' <summary>
    ''' Same numbers as AGDLTEXT, AGDLDATA and AGDLGROUPCLR.
    ''' </summary>
    Public Const DLTEXT As Short = 0
    Public Const DLDATA As Short = 1
    Public Const DLGROUPCLR As Short = 4
    ''' <summary>
    ''' A single bit above the low byte.
    ''' </summary>
    Public Const SYHOLLOWFILL As Short = &H100
    ''' <summary>
    ''' Five distinct bits, 1 to &amp;H10.
    ''' </summary>
    Public Const MNTRACK As Short = &H1
    Public Const MNPRESS As Short = &H2
    Public Const MNHIT As Short = &H4
    Public Const MNHITPT As Short = &H8
    Public Const MNHITOVERLAY As Short = &H10
    ''' <summary>
    ''' Consecutive selectors 0 to 10; GSMPtrType takes this as nType.
    ''' </summary>
    Public Const MCARROW As Short = 0
    Public Const MCIBEAM As Short = 1
    Public Const MCWAIT As Short = 2
    Public Const MCCROSS As Short = 3
    Public Const MCUPARROW As Short = 4
    Public Const MCSIZE As Short = 5
    Public Const MCICON As Short = 6
    Public Const MCSIZENWSE As Short = 7
    Public Const MCSIZENESW As Short = 8
    Public Const MCSIZEWE As Short = 9
    Public Const MCSIZENS As Short = 10
    ''' <summary>
    ''' Bits 1, 2 and 4, so pressing two buttons can be represented, e.g. MBLEFT Or MBRIGHT = 5.
    ''' </summary>
    Public Const MBLEFT As Short = 1
    Public Const MBMIDDLE As Short = 2
    Public Const MBRIGHT As Short = 4
    ''' <summary>
    ''' Continues the BAR selector sequence after BARCLUSTZ (4), so it must not be Or-ed with
    ''' another selector from that range.
    ''' </summary>
    Public Const BARFLOAT As Short = &H5&
    ''' <summary>
    ''' Extends the LP bits to &amp;H10.
    ''' </summary>
    Public Const LPSMART As Short = &H10&
    ''' <summary>
    ''' These fill the &amp;H80 and &amp;H100 positions left free in the AGBAR flag set.
    ''' </summary>
    Public Const AGBARFLOAT As Short = &H80
    Public Const AGBARPARETO As Short = &H100
    ''' <summary>
    ''' &amp;H20 is a single bit.
    ''' </summary>
    Public Const AGCLIPGRAPH As Short = &H20
    ''' <summary>
    ''' &amp;HF is 15, the next value after AGFGDATALABELS (14) in the AGFG selector sequence.
    ''' </summary>
    Public Const AGFGLIMITLINES As Short = &HF
    ''' <summary>
    ''' Selectors 0 to 4, one per call.
    ''' </summary>
    Public Const AGFORMATDLABS As Short = &H4&
    Public Const AGFORMATX As Short = &H0&
    Public Const AGFORMATYL As Short = &H1&
    Public Const AGFORMATYR As Short = &H2&
    Public Const AGFORMATZ As Short = &H3&
    ''' <summary>
    ''' Distinct bits: AGLIMITHIGH Or AGLIMITLOW = 3.
    ''' </summary>
    Public Const AGLIMITHIGH As Short = &H1&
    Public Const AGLIMITLOW As Short = &H2&
    Public Const AGLIMITOPPSHADE As Short = &H4&
    ''' <summary>
    ''' &amp;H8000&amp; is the Long 32768, which exceeds Short's maximum of 32767. This is the one
    ''' constant here typed Integer, and it would not compile as Short. Before Or-ing it with the
    ''' Short pie flags, VB widens those flags to Integer, and the result must travel in an Integer
    ''' parameter.
    ''' </summary>
    Public Const AGPIESMARTLABELS As Integer = &H8000&
    ''' <summary>
    ''' Fills the &amp;H4000 position in the AGSCATT set, which was otherwise free.
    ''' </summary>
    Public Const AGSCATTSOLID As Short = &H4000
    ''' <summary>
    ''' A Declare without Ansi, Unicode or Auto marshals strings as ANSI. VB Integer is 32 bits,
    ''' matching a native int. The DLL is located on the first call, so a missing library surfaces
    ''' as an exception at that call rather than when the module loads.
    ''' </summary>
    Public Declare Function AG3DStyle Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nDepth As Integer, ByVal nXGap As Integer, ByVal nZGap As Integer) As Integer
    ''' <summary>
    ''' fAmp is passed ByRef, so the native side receives the address of the Double argument. VB
    ''' does no bounds checking on how many values the DLL reads or writes past it, so nPts and
    ''' nGroup are the only description of the extent.
    ''' </summary>
    Public Declare Function AGAmp Lib "GSWAG32.DLL" (ByVal nPts As Integer, ByVal nGroup As Integer, ByRef fAmp As Double) As Integer
    Public Declare Function AGAmpError Lib "GSWAG32.DLL" (ByVal nPts As Integer, ByVal nGroup As Integer, ByRef fAmp As Double) As Integer
    ''' <summary>
    ''' nAux is likewise handed over by address, with nSize as the count.
    ''' </summary>
    Public Declare Function AGAux Lib "GSWAG32.DLL" (ByVal nSize As Integer, ByRef nAux As Integer) As Integer
    Public Declare Function AGCageStyle Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nClrWall As Integer, ByVal nClrSide As Integer) As Integer
    ''' <summary>
    ''' Takes no arguments and returns an Integer status from the native side.
    ''' </summary>
    Public Declare Function AGClose Lib "GSWAG32.DLL" () As Integer
    ''' <summary>
    ''' The by-address nClr pattern is repeated in AGPatt and AGSym below, each paired with nGroup.
    ''' </summary>
    Public Declare Function AGClr Lib "GSWAG32.DLL" (ByVal nGroup As Integer, ByRef nClr As Integer) As Integer
    Public Declare Function AGCurveStyle Lib "GSWAG32.DLL" (ByVal nType As Integer, ByVal nOrder As Integer, ByVal nSteps As Integer) As Integer
    Public Declare Function AGDataZ Lib "GSWAG32.DLL" (ByVal nPts As Integer, ByRef fDataZ As Double) As Integer
    Public Declare Function AGDist Lib "GSWAG32.DLL" (ByVal nPts As Integer, ByRef nDist As Double) As Integer
    Public Declare Function AGDistError Lib "GSWAG32.DLL" (ByVal nPts As Integer, ByRef nDist As Double) As Integer
    Public Declare Function AGErrorBar Lib "GSWAG32.DLL" (ByVal nSel As Integer, ByVal nSymStyle As Integer, ByVal nClr As Integer, ByVal nErrSrc As Integer, ByVal fValue As Double) As Integer
    Public Declare Function AGFGColor Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    ''' <summary>
    ''' fData is both input and, by address, available for the DLL to overwrite. nMode takes one of
    ''' the AGFFT values, optionally Or-ed with AGFFTINTERLEAVE.
    ''' </summary>
    Public Declare Function AGFFT Lib "GSWAG32.DLL" (ByVal nPts As Integer, ByRef fData As Double, ByVal nMode As Integer) As Integer
    Public Declare Function AGFontStyle Lib "GSWAG32.DLL" (ByVal nUse As Integer, ByVal nFamily As Integer, ByVal nAttribs As Integer, ByVal nSize As Integer) As Integer
    Public Declare Function AGGraphBG Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function AGGridStyle Lib "GSWAG32.DLL" (ByVal nSel As Integer, ByVal nStyleMaj As Integer, ByVal nStyleMin As Integer) As Integer
    ''' <summary>
    ''' Unlike most entry points here, AGInfo returns a Double, selected by nIndex.
    ''' </summary>
    Public Declare Function AGInfo Lib "GSWAG32.DLL" (ByVal nIndex As Integer) As Double
    ''' <summary>
    ''' nVert and nHoriz are separate arguments, which keeps the overlapping AGLEG position values
    ''' apart.
    ''' </summary>
    Public Declare Function AGLegendStyle Lib "GSWAG32.DLL" (ByVal nVert As Integer, ByVal nHoriz As Integer, ByVal nSize As Integer, ByVal nClr As Integer, ByVal nMode As Integer) As Integer
    Public Declare Function AGOpen Lib "GSWAG32.DLL" () As Integer
    Public Declare Function AGPatt Lib "GSWAG32.DLL" (ByVal nGroup As Integer, ByRef nPatt As Integer) As Integer
    Public Declare Function AGRefresh3D Lib "GSWAG32.DLL" (ByVal nMode As Integer) As Integer
    Public Declare Function AGReset Lib "GSWAG32.DLL" () As Integer
    Public Declare Function AGSetPerspective Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nRot As Integer, ByVal nElev As Integer, ByVal nEyePos As Integer) As Integer
    ''' <summary>
    ''' nGType takes a chart type, possibly Or-ed with flags such as AGDUALYAXIS. nStyle takes that
    ''' chart's flag bits.
    ''' </summary>
    Public Declare Function AGShow Lib "GSWAG32.DLL" (ByVal nGType As Integer, ByVal nStyle As Integer, ByVal nStats As Integer) As Integer
    Public Declare Function AGSurfaceClr Lib "GSWAG32.DLL" (ByVal nClrMin As Integer, ByVal nClrMax As Integer, ByVal nClrSide As Integer) As Integer
    Public Declare Function AGSym Lib "GSWAG32.DLL" (ByVal nGroup As Integer, ByRef nSym As Integer) As Integer
    ''' <summary>
    ''' fDataMax precedes fDataMin, the same order as the fMax and fMin arguments of the axis-style
    ''' functions.
    ''' </summary>
    Public Declare Function AGTimeGraph Lib "GSWAG32.DLL" (ByVal nPts As Integer, ByVal nGroup As Integer, ByVal fDataMax As Double, ByVal fDataMin As Double, ByVal nStyle As Integer) As Integer
    ''' <summary>
    ''' fData is passed by address together with a mode and a group number.
    ''' </summary>
    Public Declare Function AGTimeUpdate Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nGroup As Integer, ByRef fData As Double) As Integer
    Public Declare Function AGTitleBG Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    ''' <summary>
    ''' Each title string is converted to a null-terminated ANSI copy for the call, so characters
    ''' outside the current code page are replaced during marshalling.
    ''' </summary>
    Public Declare Function AGTitleG Lib "GSWAG32.DLL" (ByVal szTitle As String) As Integer
    Public Declare Function AGTitleX Lib "GSWAG32.DLL" (ByVal szTitle As String) As Integer
    Public Declare Function AGTitleY Lib "GSWAG32.DLL" (ByVal szTitle As String) As Integer
    Public Declare Function AGTitleYR Lib "GSWAG32.DLL" (ByVal szTitle As String) As Integer
    ''' <summary>
    ''' The four axis-style declarations share one signature and differ only in entry point, with
    ''' fMax before fMin.
    ''' </summary>
    Public Declare Function AGXAxisStyle Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nTicks As Integer, ByVal nLabeEvery As Integer, ByVal fMax As Double, ByVal fMin As Double) As Integer
    Public Declare Function AGYAxisStyle Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nTicks As Integer, ByVal nLabeEvery As Integer, ByVal fMax As Double, ByVal fMin As Double) As Integer
    Public Declare Function AGYRAxisStyle Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nTicks As Integer, ByVal nLabeEvery As Integer, ByVal fMax As Double, ByVal fMin As Double) As Integer
    Public Declare Function AGZAxisStyle Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nTicks As Integer, ByVal nLabeEvery As Integer, ByVal fMax As Double, ByVal fMin As Double) As Integer

    ''' <summary>
    ''' From here on, entry points come from GSWDLL32.DLL. Positions and sizes are Doubles, and
    ''' modes, styles and colours are 32-bit Integers.
    ''' </summary>
    Public Declare Function GSArc Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fRad As Double, ByVal fAng1 As Double, ByVal fAng2 As Double, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSArea Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fHt As Double, ByVal nMode As Integer, ByVal nGroup As Integer) As Integer
    Public Declare Function GSArea3D Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fHt As Double, ByVal fDepth As Double, ByVal fAng As Double, ByVal nMode As Integer) As Integer
    Public Declare Function GSArrow Lib "GSWDLL32.DLL" (ByVal fxA As Double, ByVal fya As Double, ByVal fxB As Double, ByVal fyB As Double, ByVal fHeadLen As Double, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSAxis Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fLen As Double, ByVal fTickLen As Double, ByVal nMajDivs As Integer, ByVal nMinDivs As Integer, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSBar2D Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fSpace As Double, ByVal fstackHt As Double, ByVal nMode As Integer, ByVal nGroup As Integer) As Integer
    Public Declare Function GSBar3D Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fSpace As Double, ByVal fstackHt As Double, ByVal fDepth As Double, ByVal fAng As Double, ByVal nMode As Integer, ByVal nGroup As Integer) As Integer
    Public Declare Function GSBox2D Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal nPatt As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSBox3D Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal fDepth As Double, ByVal fAng As Double, ByVal nPatt As Integer, ByVal nClr1 As Integer, ByVal nClr2 As Integer) As Integer
    Public Declare Function GSBoxWhisker Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fSpace As Double, ByVal nMode As Integer) As Integer
    Public Declare Function GSBubbleChart Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal nMode As Integer) As Integer
    Public Declare Function GSCage3D Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fxLen As Double, ByVal fyLen As Double, ByVal fzLen As Double, ByVal fAng As Double, ByVal fThick As Double, ByVal nxGrid As Integer, ByVal nyGrid As Integer, ByVal nzGrid As Integer, ByVal nMode As Integer, ByVal nClr1 As Integer, ByVal nClr2 As Integer) As Integer
    Public Declare Function GSCircle Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fRad As Double, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    ''' <summary>
    ''' nMode is a single Integer; CVKEEP and CVDISCARD are the two selector values named in this
    ''' module for keep/discard.
    ''' </summary>
    Public Declare Function GSClearView Lib "GSWDLL32.DLL" (ByVal nMode As Integer) As Integer
    Public Declare Function GSClipRead Lib "GSWDLL32.DLL" (ByVal fxBL As Double, ByVal fyBL As Double, ByVal fxTR As Double, ByVal fyTR As Double, ByVal nFormat As Integer, ByVal nMode As Integer) As Integer
    Public Declare Function GSClipWrite Lib "GSWDLL32.DLL" (ByVal fxBL As Double, ByVal fyBL As Double, ByVal fxTR As Double, ByVal fyTR As Double, ByVal nFormat As Integer, ByVal nMode As Integer) As Integer
    Public Declare Function GSClosePrn Lib "GSWDLL32.DLL" () As Integer
    Public Declare Function GSCloseServer Lib "GSWDLL32.DLL" () As Integer
    Public Declare Function GSCloseView Lib "GSWDLL32.DLL" (ByVal nWin As Integer, ByVal nView As Integer, ByVal nMode As Integer) As Integer
    Public Declare Function GSCloseWin Lib "GSWDLL32.DLL" (ByVal nWin As Integer) As Integer
    Public Declare Function GSCurveFit Lib "GSWDLL32.DLL" (ByVal nType As Integer, ByVal nOrder As Integer, ByVal nSteps As Integer, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    ''' <summary>
    ''' The GSData bulk setters pass a count and the address of one element. The matching GSDataGet
    ''' functions further down return one value per call, indexed by nPt.
    ''' </summary>
    Public Declare Function GSDataAmp Lib "GSWDLL32.DLL" (ByVal nPts As Integer, ByVal nGroup As Integer, ByRef fAmp As Double) As Integer
    Public Declare Function GSDataAmpErr Lib "GSWDLL32.DLL" (ByVal nP As Integer, ByVal nG As Integer, ByRef fAmpErr As Double) As Integer
    Public Declare Function GSDataAux Lib "GSWDLL32.DLL" (ByVal nPts As Integer, ByRef nAux As Integer) As Integer
    Public Declare Function GSDataClr Lib "GSWDLL32.DLL" (ByVal nPts As Integer, ByRef nClr As Integer) As Integer
    Public Declare Function GSDataDim Lib "GSWDLL32.DLL" (ByVal nPts As Integer, ByVal nGroup As Integer) As Integer
    Public Declare Function GSDataDist Lib "GSWDLL32.DLL" (ByVal nPts As Integer, ByRef fDist As Double) As Integer
    Public Declare Function GSDataDistErr Lib "GSWDLL32.DLL" (ByVal nP As Integer, ByRef fDistErr As Double) As Integer
    ''' <summary>
    ''' This returns a Double directly rather than writing through a ByRef argument.
    ''' </summary>
    Public Declare Function GSDataGetAmp Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal nGroup As Integer) As Double
    Public Declare Function GSDataGetAmpErr Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal nGroup As Integer, ByVal nMode As Integer) As Double
    Public Declare Function GSDataGetAux Lib "GSWDLL32.DLL" (ByVal nPt As Integer) As Integer
    Public Declare Function GSDataGetClr Lib "GSWDLL32.DLL" (ByVal nPt As Integer) As Integer
    Public Declare Function GSDataGetDist Lib "GSWDLL32.DLL" (ByVal nPt As Integer) As Double
    Public Declare Function GSDataGetDistErr Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal nMode As Integer) As Double
    Public Declare Function GSDataGetPatt Lib "GSWDLL32.DLL" (ByVal nPt As Integer) As Integer
    Public Declare Function GSDataGetSym Lib "GSWDLL32.DLL" (ByVal nPt As Integer) As Integer
    Public Declare Function GSDataGetZ Lib "GSWDLL32.DLL" (ByVal nPt As Integer) As Double
    Public Declare Function GSDataPatt Lib "GSWDLL32.DLL" (ByVal nPts As Integer, ByRef nPatt As Integer) As Integer
    ''' <summary>
    ''' nFirst and nLast are passed as given; no ordering is checked on the VB side.
    ''' </summary>
    Public Declare Function GSDataRange Lib "GSWDLL32.DLL" (ByVal nFirst As Integer, ByVal nLast As Integer) As Integer
    Public Declare Function GSDataReset Lib "GSWDLL32.DLL" () As Integer
    Public Declare Function GSDataScale Lib "GSWDLL32.DLL" (ByVal fScale As Double) As Integer
    ''' <summary>
    ''' The GSDataStore functions set a single point at a time by value, unlike the ByRef bulk
    ''' setters above.
    ''' </summary>
    Public Declare Function GSDataStoreAmp Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal nGroup As Integer, ByVal fAmp As Double) As Integer
    Public Declare Function GSDataStoreAmpErr Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal nGroup As Integer, ByVal fErrP As Double, ByVal fErrM As Double) As Integer
    Public Declare Function GSDataStoreAux Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal nAux As Integer) As Integer
    Public Declare Function GSDataStoreClr Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSDataStoreDist Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal fDist As Double) As Integer
    Public Declare Function GSDataStoreDistErr Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal fErrP As Double, ByVal fErrM As Double) As Integer
    Public Declare Function GSDataStorePatt Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal nPatt As Integer) As Integer
    Public Declare Function GSDataStoreSym Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal nSym As Integer) As Integer
    Public Declare Function GSDataStoreZ Lib "GSWDLL32.DLL" (ByVal nPt As Integer, ByVal fDataZ As Double) As Integer
    Public Declare Function GSDataSym Lib "GSWDLL32.DLL" (ByVal nPts As Integer, ByRef nSym As Integer) As Integer
    ''' <summary>
    ''' Six ByRef arguments are each passed by address in one call. The native side reads each
    ''' parameter starting at the variable the caller supplied.
    ''' </summary>
    Public Declare Function GSDataTrans Lib "GSWDLL32.DLL" (ByVal nPts As Integer, ByVal nGroup As Integer, ByRef fA As Double, ByRef fD As Double, ByRef nPatt As Integer, ByRef nSymbol As Integer, ByRef nAux As Integer, ByRef nClr As Integer) As Integer
    Public Declare Function GSDataZ Lib "GSWDLL32.DLL" (ByVal nPts As Integer, ByRef fDataZ As Double) As Integer
    ''' <summary>
    ''' wBitmap is passed by address with nBitmap as its companion Integer.
    ''' </summary>
    Public Declare Function GSDefPatt Lib "GSWDLL32.DLL" (ByVal nBitmap As Integer, ByRef wBitmap As Integer) As Integer
    Public Declare Function GSEllipse Lib "GSWDLL32.DLL" (ByVal fxBL As Double, ByVal fyBL As Double, ByVal fxTR As Double, ByVal fyTR As Double, ByVal fxA As Double, ByVal fya As Double, ByVal fxB As Double, ByVal fyB As Double, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSErrorBar Lib "GSWDLL32.DLL" (ByVal nSel As Integer, ByVal nSymStyle As Integer, ByVal nClr As Integer, ByVal nErrSrc As Integer, ByVal fValue As Double, ByVal fOff As Double) As Integer
    Public Declare Function GSFixPos Lib "GSWDLL32.DLL" (ByVal fx As Double, ByVal fy As Double) As Integer
    Public Declare Function GSGantt Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal nMode As Integer, ByVal nGroup As Integer) As Integer
    Public Declare Function GSGetACos Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    Public Declare Function GSGetALog10 Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    Public Declare Function GSGetALogE Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    Public Declare Function GSGetASin Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    Public Declare Function GSGetATan Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    ''' <summary>
    ''' The window handle is declared as a 32-bit Integer.
    ''' </summary>
    Public Declare Function GSGetAXExt Lib "GSWDLL32.DLL" (ByVal hWnd As Integer) As Double
    Public Declare Function GSGetAYExt Lib "GSWDLL32.DLL" (ByVal hWnd As Integer) As Double
    Public Declare Function GSGetBG Lib "GSWDLL32.DLL" () As Integer
    Public Declare Function GSGetCC Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetCos Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    Public Declare Function GSGetCurveCoeff Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetCurX Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetCurY Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetE Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetLog10 Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    Public Declare Function GSGetLogE Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    Public Declare Function GSGetMax Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetMean Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetMF Lib "GSWDLL32.DLL" (ByVal nMode As Integer) As Integer
    Public Declare Function GSGetMin Lib "GSWDLL32.DLL" () As Double
    ''' <summary>
    ''' GSGetPi, GSGetE and the trigonometric and logarithmic getters all return a Double computed
    ''' by the DLL.
    ''' </summary>
    Public Declare Function GSGetPi Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetPrnHt Lib "GSWDLL32.DLL" (ByVal nUnits As Integer) As Double
    Public Declare Function GSGetPrnWid Lib "GSWDLL32.DLL" (ByVal nUnits As Integer) As Double
    Public Declare Function GSGetRTextHt Lib "GSWDLL32.DLL" (ByVal nCset As Integer, ByVal nMode As Integer, ByVal szString As String) As Double
    Public Declare Function GSGetRTextWid Lib "GSWDLL32.DLL" (ByVal nCset As Integer, ByVal nMode As Integer, ByVal szString As String) As Double
    Public Declare Function GSGetSD Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetSFHt Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetSFWid Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetSin Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    Public Declare Function GSGetSXExt Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetSYExt Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetTan Lib "GSWDLL32.DLL" (ByVal fVal As Double) As Double
    ''' <summary>
    ''' nVer selects which number the DLL returns.
    ''' </summary>
    Public Declare Function GSGetVer Lib "GSWDLL32.DLL" (ByVal nVer As Integer) As Integer
    Public Declare Function GSGetVXExt Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetVYExt Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSGetWXExt Lib "GSWDLL32.DLL" (ByVal nMode As Integer, ByVal nUnits As Integer) As Double
    Public Declare Function GSGetWYExt Lib "GSWDLL32.DLL" (ByVal nMode As Integer, ByVal nUnits As Integer) As Double
    Public Declare Function GSGrid Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fAxisLen As Double, ByVal fGridLen As Double, ByVal nDivs As Integer, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSHLC Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSHotGraph Lib "GSWDLL32.DLL" (ByVal nMode As Integer) As Integer
    Public Declare Function GSLabelnPie Lib "GSWDLL32.DLL" (ByVal fxOff As Double, ByVal fRad As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal nPrec As Integer, ByVal nMode As Integer, ByVal nCset As Integer, ByVal nTMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLabelnX Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal fBaseVal As Double, ByVal fStepVal As Double, ByVal nPrec As Integer, ByVal nNLabs As Integer, ByVal nCset As Integer, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLabelnY Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal fBaseVal As Double, ByVal fStepVal As Double, ByVal nPrec As Integer, ByVal nNLabs As Integer, ByVal nCset As Integer, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLineAbs Lib "GSWDLL32.DLL" (ByVal fxA As Double, ByVal fya As Double, ByVal fxB As Double, ByVal fyB As Double, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLineFit Lib "GSWDLL32.DLL" (ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLineRel Lib "GSWDLL32.DLL" (ByVal fxr As Double, ByVal fya As Double, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLinLog Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fWid As Double, ByVal fBase As Double, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLoadRFont Lib "GSWDLL32.DLL" (ByVal nFamily As Integer, ByVal nAttrib As Integer, ByVal nSize As Integer, ByVal nPitch As Integer) As Integer
    Public Declare Function GSLoadVFont Lib "GSWDLL32.DLL" (ByVal nFamily As Integer, ByVal nAttrib As Integer, ByVal nPitch As Integer) As Integer
    Public Declare Function GSLogAxis Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fLen As Double, ByVal fTickLen As Double, ByVal nCycles As Integer, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLogGrid Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fAxisLen As Double, ByVal fGridLen As Double, ByVal nCycles As Integer, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLogLin Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fCycleHt As Double, ByVal fBaseVal As Double, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSLogLog Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fCycleHt As Double, ByVal fBaseY As Double, ByVal fCycleWid As Double, ByVal fBaseX As Double, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSMClrRgn Lib "GSWDLL32.DLL" (ByVal nRgn As Integer) As Integer
    Public Declare Function GSMean Lib "GSWDLL32.DLL" (ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSMGetX Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSMGetY Lib "GSWDLL32.DLL" () As Double
    Public Declare Function GSMinMax Lib "GSWDLL32.DLL" (ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSMMotion Lib "GSWDLL32.DLL" () As Integer
    ''' <summary>
    ''' A window handle, a message number and a mode are passed together as three 32-bit Integers.
    ''' </summary>
    Public Declare Function GSMNotify Lib "GSWDLL32.DLL" (ByVal hWnd As Integer, ByVal nMsg As Integer, ByVal nMode As Integer) As Integer
    Public Declare Function GSMovePos Lib "GSWDLL32.DLL" (ByVal fxr As Double, ByVal fya As Double, ByVal nMode As Integer) As Integer
    Public Declare Function GSMPtrOff Lib "GSWDLL32.DLL" () As Integer
    Public Declare Function GSMPtrOn Lib "GSWDLL32.DLL" () As Integer
    Public Declare Function GSMPtrType Lib "GSWDLL32.DLL" (ByVal nType As Integer) As Integer
    Public Declare Function GSMSetRgn Lib "GSWDLL32.DLL" (ByVal fxr As Double, ByVal fya As Double, ByVal nMode As Integer, ByVal fAng As Double) As Integer
    Public Declare Function GSMStatus Lib "GSWDLL32.DLL" () As Integer
    Public Declare Function GSOffView Lib "GSWDLL32.DLL" (ByVal nWin As Integer, ByVal nView As Integer) As Integer
    Public Declare Function GSOnView Lib "GSWDLL32.DLL" (ByVal nWin As Integer, ByVal nView As Integer) As Integer
    ''' <summary>
    ''' The parent window handle is passed first, as an Integer. szTitle is marshalled as an ANSI
    ''' string like the other string parameters.
    ''' </summary>
    Public Declare Function GSOpenChildWin Lib "GSWDLL32.DLL" (ByVal hWndParent As Integer, ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal fyExt As Double, ByVal nStyle As Integer, ByVal nMode As Integer, ByVal szTitle As String) As Integer
    ''' <summary>
    ''' Both the device and the file names go as separate ANSI strings.
    ''' </summary>
    Public Declare Function GSOpenPrn Lib "GSWDLL32.DLL" (ByVal szDevice As String, ByVal szFile As String, ByVal nMode As Integer) As Integer
    ''' <summary>
    ''' szKey and szHost are plain ANSI string arguments.
    ''' </summary>
    Public Declare Function GSOpenServer Lib "GSWDLL32.DLL" (ByVal szKey As String, ByVal szHost As String) As Integer
    Public Declare Function GSOpenView Lib "GSWDLL32.DLL" (ByVal nWin As Integer, ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal fyExt As Double) As Integer
    ''' <summary>
    ''' nStyle takes OWS bits and nMode takes an OWM selector, optionally Or-ed with OWMCENTRED.
    ''' </summary>
    Public Declare Function GSOpenWin Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal fyExt As Double, ByVal nStyle As Integer, ByVal nMode As Integer, ByVal szTitle As String) As Integer
    Public Declare Function GSPicRead Lib "GSWDLL32.DLL" (ByVal fxBL As Double, ByVal fyBL As Double, ByVal fxTR As Double, ByVal fyTR As Double, ByVal nFormat As Integer, ByVal nMode As Integer, ByVal szFile As String) As Integer
    Public Declare Function GSPicWrite Lib "GSWDLL32.DLL" (ByVal fxBL As Double, ByVal fyBL As Double, ByVal fxTR As Double, ByVal fyTR As Double, ByVal nFormat As Integer, ByVal nMode As Integer, ByVal szFile As String) As Integer
    Public Declare Function GSPie2D Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fRad As Double, ByVal nMode As Integer) As Integer
    Public Declare Function GSPie3D Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fRad As Double, ByVal fDepth As Double, ByVal fAng As Double, ByVal nMode As Integer) As Integer
    Public Declare Function GSPolar Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fAng As Double, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSPolarAxes Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fRad As Double, ByVal nRadDivs As Integer, ByVal nAngDivs As Integer, ByVal nMode As Integer, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSPolyFill Lib "GSWDLL32.DLL" (ByVal fxr As Double, ByVal fya As Double, ByVal nMode As Integer, ByVal fAng As Double, ByVal nPatt As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSPolyVec Lib "GSWDLL32.DLL" (ByVal fxr As Double, ByVal fya As Double, ByVal nMode As Integer, ByVal fAng As Double, ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    ''' <summary>
    ''' nView, nNCopies and nMode are passed by value as Integers.
    ''' </summary>
    Public Declare Function GSPrnOut Lib "GSWDLL32.DLL" (ByVal nView As Integer, ByVal nNCopies As Integer, ByVal nMode As Integer) As Integer
    Public Declare Function GSPrnSetup Lib "GSWDLL32.DLL" (ByVal fxBL As Double, ByVal fyBL As Double, ByVal fxTR As Double, ByVal fyTR As Double, ByVal nUnits As Integer, ByVal nMode As Integer) As Integer
    Public Declare Function GSRText Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal nCset As Integer, ByVal nTMode As Integer, ByVal nClr As Integer, ByVal szString As String) As Integer
    Public Declare Function GSScatter Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSSD Lib "GSWDLL32.DLL" (ByVal nStyle As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSSelectPalette Lib "GSWDLL32.DLL" (ByVal nMode As Integer) As Integer
    Public Declare Function GSSetBG Lib "GSWDLL32.DLL" (ByVal nClr As Integer) As Integer
    ''' <summary>
    ''' nR, nG and nB are separate Integer channel values for palette entry nClr.
    ''' </summary>
    Public Declare Function GSSetPal Lib "GSWDLL32.DLL" (ByVal nClr As Integer, ByVal nR As Integer, ByVal nG As Integer, ByVal nB As Integer) As Integer
    Public Declare Function GSSetRFontFace Lib "GSWDLL32.DLL" (ByVal nFamily As Integer, ByVal szFaceName As String) As Integer
    Public Declare Function GSSetROP Lib "GSWDLL32.DLL" (ByVal nROP As Integer) As Integer
    Public Declare Function GSSetVFontFace Lib "GSWDLL32.DLL" (ByVal nFamily As Integer, ByVal szFaceName As String) As Integer
    Public Declare Function GSShade Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal nPatt As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSSizeSymbol Lib "GSWDLL32.DLL" (ByVal fDiam As Double) As Integer
    Public Declare Function GSStatsArr Lib "GSWDLL32.DLL" (ByVal nIndex As Integer) As Integer
    Public Declare Function GSStatsWin Lib "GSWDLL32.DLL" (ByVal fxBL As Double, ByVal fyBL As Double, ByVal fxTR As Double, ByVal fyTR As Double) As Integer
    Public Declare Function GSSymbol Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal nSymbol As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSTapeGraph Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fDepth As Double, ByVal fAng As Double, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    Public Declare Function GSTimeGraph Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal nPts As Integer, ByVal nGroups As Integer, ByVal nMode As Integer) As Integer
    Public Declare Function GSTimeUpdate Lib "GSWDLL32.DLL" (ByVal nMode As Integer, ByVal nGroup As Integer, ByRef fData As Double) As Integer
    Public Declare Function GSUseView Lib "GSWDLL32.DLL" (ByVal nWin As Integer, ByVal nView As Integer) As Integer
    Public Declare Function GSVText Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal fAng As Double, ByVal nCset As Integer, ByVal nMode As Integer, ByVal nClr As Integer, ByVal szString As String) As Integer
    ''' <summary>
    ''' Returns the handle as an Integer for the window number given.
    ''' </summary>
    Public Declare Function GSWinHandle Lib "GSWDLL32.DLL" (ByVal nWindow As Integer) As Integer
    Public Declare Function GSWinNotify Lib "GSWDLL32.DLL" (ByVal hWnd As Integer, ByVal nWM As Integer, ByVal nEvents As Integer) As Integer
    Public Declare Function GSWinPaint Lib "GSWDLL32.DLL" (ByVal nMode As Integer) As Integer
    Public Declare Function GSXDataScale Lib "GSWDLL32.DLL" (ByVal fScale As Double) As Integer
    Public Declare Function GSXYGraph Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal nMode As Integer, ByVal nClr As Integer) As Integer
    ''' <summary>
    ''' These VB-prefixed entry points take a count plus one string holding all labels separated by
    ''' tab characters. The wrapper functions at the end of the module build that string from
    ''' arrays.
    ''' </summary>
    Public Declare Function VBAGDataLabels Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nLabs As Integer, ByVal szLabs As String) As Integer
    Public Declare Function VBAGLabels Lib "GSWAG32.DLL" (ByVal nNLabs As Integer, ByVal szLabs As String) As Integer
    Public Declare Function VBAGLabelY Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nLabs As Integer, ByVal szLabs As String) As Integer
    Public Declare Function VBAGLabelZ Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nLabs As Integer, ByVal szLabs As String) As Integer
    Public Declare Function VBAGLegend Lib "GSWAG32.DLL" (ByVal nNLegs As Integer, ByVal szLegs As String) As Integer
    ''' <summary>
    ''' Labels arrive as one tab-joined string in szLabs, preceded by formatting arguments and the
    ''' offset fOff.
    ''' </summary>
    Public Declare Function VBGSDataLabels Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nPrec As Integer, ByVal nCset As Integer, ByVal nTMode As Integer, ByVal nClr As Integer, ByVal fOff As Double, ByVal nLabs As Integer, ByVal szLabs As String) As Integer
    Public Declare Function VBGSLabelPie Lib "GSWAG32.DLL" (ByVal fxOff As Double, ByVal fRad As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal nNLabs As Integer, ByVal nMode As Integer, ByVal nCset As Integer, ByVal nTMode As Integer, ByVal nClr As Integer, ByVal szLabs As String) As Integer
    Public Declare Function VBGSLabelX Lib "GSWAG32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal nNLabs As Integer, ByVal nCset As Integer, ByVal nMode As Integer, ByVal nClr As Integer, ByVal szLabs As String) As Integer
    Public Declare Function VBGSLabelY Lib "GSWAG32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal nNLabs As Integer, ByVal nCset As Integer, ByVal nMode As Integer, ByVal nClr As Integer, ByVal szLabs As String) As Integer
    ''' <summary>
    ''' nBClr and nBPatt are passed by address while the other Integers are passed by value. The
    ''' legend text still goes as one ANSI string.
    ''' </summary>
    Public Declare Function VBGSLegend Lib "GSWAG32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal nNLeg As Integer, ByVal nRows As Integer, ByVal nMode As Integer, ByVal nCset As Integer, ByVal nTMode As Integer, ByVal nTClr As Integer, ByRef nBClr As Integer, ByRef nBPatt As Integer, ByVal szLegs As String) As Integer
    ''' <summary>
    ''' The clip rectangle is given as origin plus width and height, whereas GSPicWrite uses two
    ''' corner points.
    ''' </summary>
    Public Declare Function GSViewClip Lib "GSWDLL32.DLL" (ByVal fxBL As Double, ByVal fyBL As Double, ByVal fWid As Double, ByVal fHt As Double) As Integer

    Public Declare Function AGBar2DGap Lib "GSWAG32.DLL" (ByVal nGap As Integer) As Integer
    ''' <summary>
    ''' nMin and nMax are passed through with no check here.
    ''' </summary>
    Public Declare Function AGDataRange Lib "GSWAG32.DLL" (ByVal nMin As Integer, ByVal nMax As Integer) As Integer
    ''' <summary>
    ''' szFormat is sent as an ANSI string, with nSelect taking an AGFORMAT selector.
    ''' </summary>
    Public Declare Function AGLabelFormat Lib "GSWAG32.DLL" (ByVal nSelect As Integer, ByVal szFormat As String) As Integer
    ''' <summary>
    ''' The high value precedes the low value, matching the order of AGLIMITHIGH (1) and AGLIMITLOW
    ''' (2).
    ''' </summary>
    Public Declare Function AGLimitLines Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nLinePatt As Integer, ByVal nFillPatt As Integer, ByVal fHighVal As Double, ByVal fLowVal As Double, ByVal szHighLab As String, ByVal szLowLab As String) As Integer
    ''' <summary>
    ''' Reference strings arrive as a single tab-joined string; GSWriteRegionFile below builds it.
    ''' </summary>
    Public Declare Function VBGSWriteRegionFile Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal szFileSpec As String, ByVal szTemplate As String, ByVal szPolySpec As String, ByVal szRectSpec As String, ByVal nRefs As Integer, ByVal szRefStrings As String) As Integer
    ''' <summary>
    ''' nPatt and nClr are passed by address alongside nSize, and the AG counterpart two lines down
    ''' has the same signature.
    ''' </summary>
    Public Declare Function GSMissingLineStyle Lib "GSWDLL32.DLL" (ByVal nMode As Integer, ByVal nSize As Integer, ByRef nPatt As Integer, ByRef nClr As Integer) As Integer
    Public Declare Function GSAreaLogLin Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fCycleHt As Double, ByVal fBaseVal As Double, ByVal nMode As Integer) As Integer
    Public Declare Function AGMissingLineStyle Lib "GSWAG32.DLL" (ByVal nMode As Integer, ByVal nSize As Integer, ByRef nPatt As Integer, ByRef nClr As Integer) As Integer
    ''' <summary>
    ''' nEnable is handed over by address with nSize as the count.
    ''' </summary>
    Public Declare Function AGTrendDataSet Lib "GSWAG32.DLL" (ByVal nSize As Integer, ByRef nEnable As Integer) As Integer
    Public Declare Function AGAxisMinorTicks Lib "GSWAG32.DLL" (ByVal nSelect As Integer, ByVal nTicks As Integer) As Integer
    ''' <summary>
    ''' The start and increment are passed as ANSI strings, not as numeric values.
    ''' </summary>
    Public Declare Function AGLabelDateTime Lib "GSWAG32.DLL" (ByVal nSelect As Integer, ByVal nMode As Integer, ByVal szStart As String, ByVal szInc As String) As Integer
    ''' <summary>
    ''' A ByVal Boolean in a Declare is marshalled by default as a 4-byte Win32 BOOL.
    ''' </summary>
    Public Declare Function GSHideGSIconEx Lib "GSWDLL32.DLL" (ByVal bHide As Boolean) As Integer
    ''' <summary>
    ''' The newer Ex entry points declare nMode and nGroup as Short, so 16-bit values reach the
    ''' native side. The Boolean arguments are marshalled as 4-byte BOOLs.
    ''' </summary>
    Public Declare Function GSBar2DEx Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal fSpace As Double, ByVal fstackHt As Double, ByVal nMode As Short, ByVal nGroup As Short, ByVal bGradient As Boolean, ByVal bVertical As Boolean) As Integer
    ''' <summary>
    ''' Format, mode and compression are 16-bit Shorts, and the area is given as origin plus width
    ''' and height.
    ''' </summary>
    Public Declare Function GSPicWriteEx Lib "GSWDLL32.DLL" (ByVal fxBL As Double, ByVal fyBL As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal nFormat As Short, ByVal nMode As Short, ByVal nCompression As Short, ByVal lpstrFile As String) As Integer
    ''' <summary>
    ''' bSizeIsPoints is declared Short, not Boolean, so a 16-bit integer is passed. Callers should
    ''' supply 0 or a nonzero number rather than a Boolean that VB would convert.
    ''' </summary>
    Public Declare Function GSLoadRFontEx Lib "GSWDLL32.DLL" (ByVal nFamily As Short, ByVal nAttrib As Short, ByVal nSize As Short, ByVal nPitch As Short, ByVal bSizeIsPoints As Short) As Integer
    Public Declare Function GSBox2DEx Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fWid As Double, ByVal fHt As Double, ByVal nPatt As Short, ByVal nClr As Short, ByVal bGradient As Boolean, ByVal bVertical As Boolean) As Integer
    Public Declare Function GSGanttEx Lib "GSWDLL32.DLL" (ByVal fxOrg As Double, ByVal fyOrg As Double, ByVal fInc As Double, ByVal nMode As Short, ByVal nGroup As Short, ByVal bGradient As Boolean) As Integer
    ''' <summary>
    ''' Same pattern as GSLoadRFontEx: all Shorts, with the final flag as a 16-bit value.
    ''' </summary>
    Public Declare Function AGFontStyleEx Lib "GSWAG32.DLL" (ByVal nUse As Short, ByVal nFamily As Short, ByVal nAttribs As Short, ByVal nSize As Short, ByVal bSizelsPoints As Short) As Integer

    ''' <summary>
    ''' Without an As clause, the function returns Object, holding either the Integer -1 or the
    ''' Integer from VBAGDataLabels. nMode and nLabs are ByRef but never assigned, so the caller's
    ''' variables are left unchanged.
    ''' </summary>
    Public Function AGDataLabels(ByRef nMode As Short, ByRef nLabs As Short, ByRef szArray() As String)
        Dim nIndex As Short
        Dim szLabs As String

        szLabs = ""
        'Check size of Array
        If UBound(szArray) - LBound(szArray) + 1 <> nLabs Then
            ' The element count is UBound minus LBound plus 1. For an array declared with bounds 0
            ' to 2 that is 3. If nLabs is 4, the function returns -1 and the DLL is not called.
            AGDataLabels = -1
            Exit Function
        Else
            ' The first element starts the string so that tabs appear only between elements. For
            ' example, "Jan", "Feb" and "Mar" join to "Jan" & vbTab & "Feb" & vbTab & "Mar".
            szLabs = szArray(LBound(szArray))
            'Build Tab Delimited List
            For nIndex = LBound(szArray) + 1 To UBound(szArray)
                ' Starting the loop at LBound + 1 skips the first element, which is already
                ' placed. A tab inside any element cannot be told apart from a separator in the
                ' joined string.
                szLabs = szLabs & vbTab & szArray(nIndex)
            Next nIndex
            ' The Short arguments widen to the Integer parameters of VBAGDataLabels, and its
            ' result becomes this function's return value.
            AGDataLabels = VBAGDataLabels(nMode, nLabs, szLabs)
        End If


    End Function
    ''' <summary>
    ''' Same length check and tab join as AGDataLabels, but the call to VBAGLabels takes only the
    ''' count and the joined string.
    ''' </summary>
    Public Function AGLabels(ByRef nLabs As Short, ByRef szArray() As String)
        Dim nIndex As Short
        Dim szLabs As String


        szLabs = ""
        'Check size of Array
        If UBound(szArray) - LBound(szArray) + 1 <> nLabs Then
            ' A mismatch such as nLabs 2 with a three-element array returns -1 without calling the
            ' DLL.
            AGLabels = -1
            Exit Function
        Else
            ' The joined string begins with the first element and gains a vbTab plus each further
            ' element.
            szLabs = szArray(LBound(szArray))
            'Build Tab Delimited List
            For nIndex = LBound(szArray) + 1 To UBound(szArray)
                szLabs = szLabs & vbTab & szArray(nIndex)
            Next nIndex
            ' The result of VBAGLabels is returned as an Object, like the -1 on the mismatch path.
            AGLabels = VBAGLabels(nLabs, szLabs)
        End If

    End Function

    ''' <summary>
    ''' The first argument is named nSelect here but is passed in the nMode position of VBAGLabelY.
    ''' Apart from that, the length check and tab join are identical to the other label wrappers.
    ''' </summary>
    Public Function AGLabelY(ByRef nSelect As Short, ByRef nLabs As Short, ByRef szArray() As String)
        Dim nIndex As Short
        Dim szLabs As String



        szLabs = ""
        'Check size of Array
        If UBound(szArray) - LBound(szArray) + 1 <> nLabs Then
            ' Same failure value, -1, when the array length differs from nLabs.
            AGLabelY = -1
            Exit Function
        Else
            ' The first element seeds the string so that the loop can prefix each later element
            ' with a tab.
            szLabs = szArray(LBound(szArray))
            'Build Tab Delimited List
            For nIndex = LBound(szArray) + 1 To UBound(szArray)
                szLabs = szLabs & vbTab & szArray(nIndex)
            Next nIndex
            ' nSelect and nLabs widen from Short to Integer for the native call.
            AGLabelY = VBAGLabelY(nSelect, nLabs, szLabs)
        End If


    End Function
    ''' <summary>
    ''' Mirror of AGLabelY for the Z axis, forwarding to VBAGLabelZ.
    ''' </summary>
    Public Function AGLabelZ(ByRef nMode As Short, ByRef nLabs As Short, ByRef szArray() As String)
        Dim nIndex As Short
        Dim szLabs As String


        szLabs = ""
        'Check size of Array
        If UBound(szArray) - LBound(szArray) + 1 <> nLabs Then
            ' A length mismatch returns -1 and skips the native call.
            AGLabelZ = -1
            Exit Function
        Else
            ' The joined string starts from the array's lower bound, which need not be 0.
            szLabs = szArray(LBound(szArray))
            'Build Tab Delimited List
            For nIndex = LBound(szArray) + 1 To UBound(szArray)
                szLabs = szLabs & vbTab & szArray(nIndex)
            Next nIndex
            ' The native result is passed back unchanged as the return value.
            AGLabelZ = VBAGLabelZ(nMode, nLabs, szLabs)
        End If

    End Function
    ''' <summary>
    ''' Builds the legend string the same way the label wrappers do and forwards it with nLegs to
    ''' VBAGLegend.
    ''' </summary>
    Public Function AGLegend(ByRef nLegs As Short, ByRef szArray() As String)
        Dim nIndex As Short
        Dim szLegs As String

        szLegs = ""
        'Check size of Array
        If UBound(szArray) - LBound(szArray) + 1 <> nLegs Then
            ' If nLegs differs from the element count, the result is -1.
            AGLegend = -1
            Exit Function
        Else
            ' The first legend entry starts the string; later entries follow, each after a tab.
            szLegs = szArray(LBound(szArray))
            'Build Tab Delimited List
            For nIndex = LBound(szArray) + 1 To UBound(szArray)
                szLegs = szLegs & vbTab & szArray(nIndex)
            Next nIndex
            ' The native return value becomes the Object result.
            AGLegend = VBAGLegend(nLegs, szLegs)
        End If

    End Function
    ''' <summary>
    ''' Unlike the label wrappers, the parameters here are Integer rather than Short. A count of
    ''' zero is accepted without touching szRefStrings.
    ''' </summary>
    Public Function GSWriteRegionFile(ByRef nMode As Integer, ByRef szFileSpec As String, ByRef szTemplate As String, ByRef szPolySpec As String, ByRef szRectSpec As String, ByRef nRefs As Integer, ByRef szRefStrings() As String)
        Dim nIndex As Integer
        Dim szRefs As String

        szRefs = ""
        'Check size of Array
        If nRefs = 0 Then
            ' When nRefs is 0, szRefStrings is never examined, and VBGSWriteRegionFile receives an
            ' empty reference string with a count of 0. The array may therefore be empty in this
            ' case.
            GSWriteRegionFile = VBGSWriteRegionFile(nMode, szFileSpec, szTemplate, szPolySpec, szRectSpec, nRefs, szRefs)
        ElseIf UBound(szRefStrings) - LBound(szRefStrings) + 1 <> nRefs Then
            GSWriteRegionFile = -1
            Exit Function
        Else
            ' The first reference string seeds the tab-delimited list, so no leading tab is
            ' produced.
            szRefs = szRefStrings(LBound(szRefStrings))
            'Build Tab Delimited List
            For nIndex = LBound(szRefStrings) + 1 To UBound(szRefStrings)
                ' Each later reference is appended after a vbTab. With three references the string
                ' holds two tabs.
                szRefs = szRefs & vbTab & szRefStrings(nIndex)
            Next nIndex
            ' This path and the nRefs = 0 path call VBGSWriteRegionFile with the same arguments
            ' except for the joined reference string.
            GSWriteRegionFile = VBGSWriteRegionFile(nMode, szFileSpec, szTemplate, szPolySpec, szRectSpec, nRefs, szRefs)
        End If


    End Function

End Module
