' Holds the program-wide state of a chart viewer built on S-57 records: structures for dataset,
' catalogue, feature and vector records, typed lists that hold them, and Holdall, which gives
' XmlSerializer an ENCS57 root over five such lists. The lookup tables ColourTable, ObjList,
' Objic, Objs and AtrValue start empty or unset and are filled by the Init subs. ObjListInit and
' AtrValueInit must run before FRID.ToString or GetAtrValue, because both index those arrays.
' GetAtrValue decodes a raw attribute string by the format code stored first in each AtrValue
' entry, taking units from HUNI and DUNI. LonLen, LatLen and Azimuth do geodetic arithmetic, and
' Main just shows the start form modally.
Imports System.Xml.Serialization
Imports System.Xml



''' <summary>
''' As a Module, every member here is shared and reachable from the whole project without
''' qualification, so each table and list is one process-wide instance. The field initializers,
''' including New frmEncStart and New cISO3166, run once, before the module's members are first
''' used.
''' </summary>
Public Module Module1


    ''' <summary>
    ''' Created by the module's field initializer, so the form exists once for the process and Main
    ''' shows that same instance.
    ''' </summary>
    Public encstart As New frmEncStart

    Public CO As New cISO3166                   ' Iso3166 Data

    ''' <summary>
    ''' Declared without New, so both stay Nothing until some code assigns a form; reading a member
    ''' through either before then raises NullReferenceException.
    ''' </summary>
    Public MapShow As frmShow
    Public ObjShow As frmObjShow


    ''' <summary>
    ''' A value type of a string and two integers; as a Structure it is copied on assignment, so
    ''' changing a copy read from an array or list leaves the stored entry as it was.
    ''' </summary>
    Public Structure Directory
        Public TAG As String
        Public LNG As Integer
        Public PSN As Integer
        ''' <summary>
        ''' Friend, so only code in this assembly can fill all three fields in one call; DR,
        ''' ObjTable and ObjIcons below follow the same pattern, and their default values have
        ''' Nothing strings and zero integers.
        ''' </summary>
        Friend Sub New(ByVal t As String, ByVal l As Integer, ByVal p As Integer)
            TAG = t : LNG = l : PSN = p
        End Sub
    End Structure

    ''' <summary>
    ''' Four strings filled together by the Friend constructor; nothing in this module reads or
    ''' writes a DR.
    ''' </summary>
    Public Structure DR
        Public lbl As String
        Public DSC As String
        Public TAG As String
        Public FMT As String
        Friend Sub New(ByVal l As String, ByVal d As String, ByVal t As String, ByVal f As String)
            lbl = l : DSC = d : TAG = t : FMT = f
        End Sub
    End Structure

    Public ht As Hashtable
    Public fht As Hashtable
    Public fpt As Hashtable

    ''' <summary>
    ''' One pair per index in Objs, filled by ObjTableInit, where A takes -1, 0, 1, 2 or 3 and P1
    ''' stays 0 except for entries set to 2, 7 or 8, each of which also has A = 1.
    ''' </summary>
    Public Structure ObjTable
        Public A As Integer
        Public P1 As Integer
        Friend Sub New(ByVal i As Integer, ByVal j As Integer)
            A = i : P1 = j
        End Sub

    End Structure

    ''' <summary>
    ''' One entry of Objic. For every entry with N from 2 to 130, N is the ObjList index that
    ''' describes the same feature as name (75 is "Light" and ObjList(75) is LIGHTS); x counts 0 to
    ''' 40 in Add order.
    ''' </summary>
    Public Structure ObjIcons
        Public N As Integer
        Public ox As Integer
        Public oy As Integer
        Public x As Integer
        Public name As String

        ''' <summary>
        ''' Arguments map in field order N, ox, oy, x, name, so in ObjIcons(75, 13, 2, 13, "Light")
        ''' the first 13 is ox and the second is x.
        ''' </summary>
        Friend Sub New(ByVal i As Integer, ByVal j As Integer, ByVal k As Integer, ByVal l As Integer, ByVal a As String)
            N = i : ox = j : oy = k : x = l : name = a
        End Sub
    End Structure


    ''' <summary>
    ''' Pairs a GDI+ Region with the integer ptr. A copy of this Structure shares the same Region
    ''' object, so Union or Exclude called through a copy's reg changes the region of the listed
    ''' entry, while assigning ptr on a copy does not.
    ''' </summary>
    Public Structure RegionEntry
        Public reg As Region
        Public ptr As Integer

        ''' <summary>
        ''' Only this constructor creates the Region; a default RegionEntry has reg Nothing. New
        ''' Region() with no arguments is the infinite region, so it must be narrowed, for instance
        ''' by MakeEmpty or Intersect, before Union can build a bounded shape from it.
        ''' </summary>
        Sub New(ByVal s As Integer)
            reg = New Region : ptr = s
        End Sub

    End Structure

    ''' <summary>
    ''' Created empty when the module initializes, so unlike Nodelist these three lists can be used
    ''' without a Nothing check.
    ''' </summary>
    Public PRGts As New List(Of RegionEntry)
    Public LRGts As New List(Of RegionEntry)
    Public ARGts As New List(Of RegionEntry)

    ''' <summary>
    ''' arPE, arBR and Objs share the upper bound 161, giving 162 slots each, so one index can
    ''' address all three. The pens and brushes stay Nothing until assigned.
    ''' </summary>
    Public arPE(161) As Pen
    Public arBR(161) As SolidBrush
    Public Objs(161) As ObjTable
    Public Objic As New List(Of ObjIcons)

    ''' <summary>
    ''' Slots 0 to 402, but ObjListInit fills only 1 to 160, 300 to 313 and 400 to 402; the rest
    ''' stay Nothing, which string concatenation, as in FRID.ToString, shows as empty text.
    ''' </summary>
    Public ObjList(402) As String
    Public AtrList As New cAtrList
    ''' <summary>
    ''' Jagged: each slot holds its own String array, whose element 0 is the format code GetAtrValue
    ''' switches on and whose element n is the label for coded value n. Slots AtrValueInit does not
    ''' write stay Nothing.
    ''' </summary>
    Public AtrValue(402)() As String
    ''' <summary>
    ''' Fourteen slots, 0 to 13, filled by ColourTableInit; until then each holds the default Color,
    ''' which equals Color.Empty.
    ''' </summary>
    Public ColourTable(13) As Color

    ''' <summary>
    ''' Declared without New, unlike the three lists above, so it is Nothing until a list is
    ''' assigned, and an Add before then raises NullReferenceException.
    ''' </summary>
    Public Nodelist As List(Of RegionEntry)
    Public Adding As Boolean = False

    ''' <summary>
    ''' One catalogue entry as a serializable value. XmlSerializer writes ID as an attribute and
    ''' every other public field as a child element of the same name; the record structures below
    ''' work the same way unless a field is marked otherwise.
    ''' </summary>
    <Serializable()> Public Structure CATD
        ''' <summary>
        ''' DataType "ID" types the attribute as xs:ID in the schema the serializer infers, and XML
        ''' Schema requires such values to be names that are unique within one document.
        ''' </summary>
        <XmlAttribute("ID", DataType:="ID")> Public ID As String
        Public RCNM As String
        Public RCID As Integer
        Public FILE As String
        Public LFIL As String
        Public VOLM As String
        Public IMPL As String
        Public SLAT As Single
        Public WLON As Single
        Public NLAT As Single
        Public ELON As Single
        Public CRCS As String
        Public COMT As String

        ''' <summary>
        ''' Shadows hides the inherited ToString by name and returns an array of lines, each a
        ''' four-character tag, a colon and the value. It applies only through a CATD-typed
        ''' variable: a CATD held as Object, shown in a list box or passed to String.Format still
        ''' gets the inherited ToString. Every structure below uses the same pattern. SLAT to ELON
        ''' are Singles and print with the current culture's decimal separator.
        ''' </summary>
        Public Shadows Function ToString() As String()
            Dim t(12) As String
            t(0) = "ID  :" + ID
            t(1) = "RCNM:" + RCNM
            t(2) = "RCID:" + RCID.ToString
            t(3) = "FILE:" + FILE
            t(4) = "LFIL:" + LFIL
            t(5) = "VOLM:" + VOLM
            t(6) = "IMPL:" + IMPL
            t(7) = "SLAT:" + SLAT.ToString
            t(8) = "WLON:" + WLON.ToString
            t(9) = "NLAT:" + NLAT.ToString
            t(10) = "ELON:" + ELON.ToString
            t(11) = "CRCS:" + CRCS
            t(12) = "COMT:" + COMT
            Return t
        End Function
    End Structure

    ''' <summary>
    ''' EXPP and DSSIDSTR get text names in ToString and the other integers print as plain numbers;
    ''' fields prefixed DSSI print under a "DSSI:" sub-tag, so DSSINOMR becomes the line
    ''' "DSSI:NOMR:" followed by its value.
    ''' </summary>
    <Serializable()> Public Structure DSID
        <XmlAttribute(AttributeName:="ID", DataType:="ID")> Public ID As String
        Public RCNM As Integer
        Public RCID As Integer
        Public EXPP As Integer
        Public INTU As Integer
        Public DSNM As String
        Public EDTN As String
        Public UPDN As String
        Public UADT As String
        Public ISDT As String
        Public STED As Single
        Public PRSP As Integer
        Public PSDN As String
        Public PRED As String
        Public PROF As Integer
        Public AGEN As Integer
        Public COMT As String
        Public DSSIDSTR As Integer
        Public DSSIAALL As Integer
        Public DSSINALL As Integer
        Public DSSINOMR As Integer
        Public DSSINOCR As Integer
        Public DSSINOGR As Integer
        Public DSSINOLR As Integer
        Public DSSINOIN As Integer
        Public DSSINOCN As Integer
        Public DSSINOED As Integer
        Public DSSINOFA As Integer

        Public Shadows Function ToString() As String()
            Dim t(27) As String
            t(0) = "ID  :" + ID
            t(1) = "RCNM:" + RCNM.ToString
            t(2) = "RCID:" + RCID.ToString
            ' Only EXPP = 1 prints " New"; every other value, the default 0 included, prints "
            ' Revised".
            t(3) = "EXPP:" + EXPP.ToString + CStr(IIf(EXPP = 1, " New", " Revised"))
            t(4) = "INTU:" + INTU.ToString
            t(5) = "DSNM:" + DSNM
            t(6) = "EDTN:" + EDTN
            t(7) = "UPDN:" + UPDN
            t(8) = "UADT:" + UADT
            t(9) = "ISDT:" + ISDT
            t(10) = "STED:" + STED.ToString
            t(11) = "PRSP:" + PRSP.ToString
            t(12) = "PSDN:" + PSDN
            t(13) = "PRED:" + PRED
            t(14) = "PROF:" + PROF.ToString
            t(15) = "AGEN:" + AGEN.ToString
            t(16) = "COMT:" + COMT
            ' Values 1 to 4 get a name, and anything else adds nothing after the number. IIf
            ' evaluates all its arguments, which costs nothing here because they are constants.
            t(17) = "DSSI:DSTR:" + DSSIDSTR.ToString + CStr(IIf(DSSIDSTR = 1, " Cartographic spaghetti", _
                                                          IIf(DSSIDSTR = 2, " Chain-node", _
                                                          IIf(DSSIDSTR = 3, " Planar graph", _
                                                          IIf(DSSIDSTR = 4, " Full topology", "")))))
            t(18) = "DSSI:AALL:" + DSSIAALL.ToString
            t(19) = "DSSI:NALL:" + DSSINALL.ToString
            t(20) = "DSSI:NOMR:" + DSSINOMR.ToString
            t(21) = "DSSI:NOCR:" + DSSINOCR.ToString
            t(22) = "DSSI:NOGR:" + DSSINOGR.ToString
            t(23) = "DSSI:NOLR:" + DSSINOLR.ToString
            t(24) = "DSSI:NOIN:" + DSSINOIN.ToString
            t(25) = "DSSI:NOCN:" + DSSINOCN.ToString
            t(26) = "DSSI:NOED:" + DSSINOED.ToString
            t(27) = "DSSI:NOFA:" + DSSINOFA.ToString
            Return t
        End Function
    End Structure

    <Serializable()> Public Structure DSPM
        <XmlAttribute("ID", DataType:="ID")> Public ID As String
        Public RCNM As Integer
        Public RCID As Integer
        Public HDAT As Integer
        Public VDAT As Integer
        Public SDAT As Integer
        Public CSCL As Integer
        Public DUNI As Integer
        Public HUNI As Integer
        Public PUNI As Integer
        Public COUN As Integer
        Public COMF As Integer
        Public SOMF As Integer
        Public COMT As String
        Public DSPRPROJ As Integer
        Public DSPRPRP1 As Integer
        Public DSPRPRP2 As Integer
        Public DSPRPRP3 As Integer
        Public DSPRPRP4 As Integer
        Public DSPRFEAS As Integer
        Public DSPRFNOR As Integer
        Public DSPRFPMF As Integer
        Public DSPRCOMT As String
        ''' <summary>
        ''' Written as a DSRCS element that wraps one DSRC element per list item; the list itself
        ''' exists only if Sub New(c) ran or the serializer created it.
        ''' </summary>
        <XmlArrayItem("DSRC"), XmlArray("DSRCS")> Public DSRCs As List(Of DSRC)

        ''' <summary>
        ''' c is ignored. A Structure cannot declare its own parameterless Sub New, so calling this
        ''' overload, e.g. New DSPM(0), is the way to get DSRCs as an empty list and both comments
        ''' as "". For a DSPM made by Dim, DSRCs is Nothing and ToString's DSRCs.Count then raises
        ''' NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal c As Integer)
            DSRCs = New List(Of DSRC)
            COMT = ""
            DSPRCOMT = ""
        End Sub

        Public Shadows Function ToString() As String()
            Dim t(23) As String
            t(0) = "ID  :" + ID
            t(1) = "RCNM:" + RCNM.ToString
            t(2) = "RCID:" + RCID.ToString
            t(3) = "HDAT:" + HDAT.ToString
            t(4) = "VDAT:" + VDAT.ToString
            t(5) = "SDAT:" + SDAT.ToString
            t(6) = "CSCL:" + CSCL.ToString
            t(7) = "DUNI:" + DUNI.ToString
            t(8) = "HUNI:" + HUNI.ToString
            t(9) = "PUNI:" + PUNI.ToString
            ' COUN 1 to 3 are named; any other value prints the number alone.
            t(10) = "COUN:" + COUN.ToString + CStr(IIf(COUN = 1, " Latitude and longitude", _
                                                 IIf(COUN = 2, " Easting/Northing", _
                                                 IIf(COUN = 3, " Units on chart/map", ""))))
            t(11) = "COMF:" + COMF.ToString
            t(12) = "SOMF:" + SOMF.ToString
            ' VB string comparison treats Nothing as "", so a COMT that was never set also prints
            ' "<nothing>"; DSPRCOMT and DSRC.COMT behave the same way.
            t(13) = "COMT:" + CStr(IIf(COMT <> "", COMT, "<nothing>"))
            t(14) = "DSPR:PROJ:" + DSPRPROJ.ToString
            t(15) = "DSPR:PRP1:" + DSPRPRP1.ToString
            t(16) = "DSPR:PRP2:" + DSPRPRP2.ToString
            t(17) = "DSPR:PRP3:" + DSPRPRP3.ToString
            t(18) = "DSPR:PRP4:" + DSPRPRP4.ToString
            t(19) = "DSPR:FEAS:" + DSPRFEAS.ToString
            t(20) = "DSPR:FNOR:" + DSPRFNOR.ToString
            t(21) = "DSPR:FPMF:" + DSPRFPMF.ToString
            t(22) = "DSPR:COMT:" + CStr(IIf(DSPRCOMT <> "", DSPRCOMT, "<nothing>"))
            ' Only the number of DSRC entries is printed; each entry formats itself through
            ' DSRC.ToString.
            t(23) = "DSRC:<" + DSRCs.Count.ToString + ">"
            Return t
        End Function
    End Structure

    ''' <summary>
    ''' One entry of DSPM.DSRCs; it has no ID attribute of its own and is written inside its
    ''' parent's DSRCS wrapper.
    ''' </summary>
    <Serializable()> Public Structure DSRC
        Public RPID As Integer
        Public RYCO As Integer
        Public RXCO As Integer
        Public CURP As Integer
        Public FPMF As Integer
        Public RXVL As Integer
        Public RYVL As Integer
        Public COMT As String

        Public Shadows Function ToString() As String()
            Dim t(7) As String
            t(0) = "RPID:" + RPID.ToString
            t(1) = "RYCO:" + RYCO.ToString
            t(2) = "RXCO:" + RXCO.ToString
            t(3) = "CURP:" + CURP.ToString
            t(4) = "FPMF:" + FPMF.ToString
            t(5) = "RXVL:" + RXVL.ToString
            t(6) = "RYVL:" + RYVL.ToString
            t(7) = "COMT:" + CStr(IIf(COMT <> "", COMT, "<nothing>"))
            Return t
        End Function
    End Structure

    ''' <summary>
    ''' Feature record. CatRef, NATFs and the FFPC and FSPC counters are XmlIgnore, so XML output
    ''' omits them, and a deserialized FRID brings them back as Nothing or 0. ATTFs, FFPTs and FSPTs
    ''' are written inside ATTFS, FFPTS and FSPTS wrappers.
    ''' </summary>
    <Serializable()> Public Structure FRID
        <XmlIgnore()> Public CatRef As String
        <XmlAttribute("ID", DataType:="ID")> Public ID As String
        Public RCNM As Integer
        Public RCID As Integer
        Public PRIM As Integer
        Public GRUP As Integer
        Public OBJL As Integer
        Public RVER As Integer
        Public RUIN As String
        Public FOIDAGEN As Integer
        Public FOIDFIDN As Integer
        Public FOIDFIDS As Integer
        <XmlArrayItem("ATTF"), XmlArray("ATTFS")> Public ATTFs As List(Of ATTF)
        <XmlIgnore()> Public NATFs As List(Of NATF)
        <XmlIgnore()> Public FFPCFFUI As Integer
        <XmlIgnore()> Public FFPCFFIX As Integer
        <XmlIgnore()> Public FFPCNFPT As Integer
        <XmlArray("FFPTS"), XmlArrayItem("FFPT")> Public FFPTs As List(Of FFPT)
        <XmlIgnore()> Public FSPCFSUI As Integer
        <XmlIgnore()> Public FSPCFSIX As Integer
        <XmlIgnore()> Public FSPCNSPT As Integer
        <XmlArray("FSPTS"), XmlArrayItem("FSPT")> Public FSPTs As List(Of FSPT)

        ''' <summary>
        ''' As in DSPM, c is ignored. This overload creates the four lists whose counts ToString
        ''' prints; without it, ATTFs.Count raises NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal c As Integer)
            ATTFs = New List(Of ATTF)
            NATFs = New List(Of NATF)
            FFPTs = New List(Of FFPT)
            FSPTs = New List(Of FSPT)
        End Sub

        Public Shadows Function ToString() As String()
            Dim t(14) As String
            ' CatRef and ID are joined with no separator: CatRef "A" and ID "12" print "ID  :A12",
            ' while VRID puts a colon between them.
            t(0) = "ID  :" + CatRef + ID
            t(1) = "RCNM:" + RCNM.ToString
            t(2) = "RCID:" + RCID.ToString
            ' PRIM 1, 2 and 3 are named; every other value prints " n.a.".
            t(3) = "PRIM:" + PRIM.ToString + CStr(IIf(PRIM = 1, " Point", _
                                                IIf(PRIM = 2, " Line", _
                                                IIf(PRIM = 3, " Area", " n.a."))))
            t(4) = "GRUP:" + GRUP.ToString
            ' OBJL indexes ObjList directly, so it must lie in 0 to 402 or this line raises
            ' IndexOutOfRangeException; an unfilled code such as 200 prints "OBJL:200 " with
            ' nothing after the space.
            t(5) = "OBJL:" + OBJL.ToString + " " + ObjList(OBJL)
            t(6) = "RVER:" + RVER.ToString
            ' RUIN is a String, and .ToString on Nothing raises NullReferenceException, so RUIN
            ' has to be set before this runs.
            t(7) = "RUIN:" + RUIN.ToString
            t(8) = "FOID:AGEN:" + FOIDAGEN.ToString
            t(9) = "FOID:FIDN:" + FOIDFIDN.ToString
            t(10) = "FOID:FIDS:" + FOIDFIDS.ToString
            t(11) = "ATTF:<" + ATTFs.Count.ToString + ">"
            ' NATFs is never read here: the line is the fixed text "NATF:<>", so ToString also
            ' works on a deserialized FRID whose NATFs is Nothing.
            t(12) = "NATF:<>"
            t(13) = "FFPT:<" + FFPTs.Count.ToString + ">"
            t(14) = "FSPT:<" + FSPTs.Count.ToString + ">"
            Return t
        End Function
    End Structure

    ''' <summary>
    ''' One attribute: ATTL indexes AtrList and AtrValue, and ATVL is the raw value text that
    ''' GetAtrValue decodes.
    ''' </summary>
    <Serializable()> Public Structure ATTF
        Public ATTL As Integer
        Public ATVL As String

        Public Shadows Function ToString() As String()
            Dim t(1) As String
            ' AtrList is indexed through its default member, and ATVL is printed raw rather than
            ' decoded by GetAtrValue.
            t(0) = "ATTL:" + ATTL.ToString + " " + AtrList(ATTL)
            t(1) = "ATVL:" + ATVL
            Return t
        End Function
    End Structure

    ''' <summary>
    ''' Same shape and ToString as ATTF; because FRID.NATFs is XmlIgnore, entries of this type never
    ''' reach the XML.
    ''' </summary>
    <Serializable()> Public Structure NATF
        Public ATTL As Integer
        Public ATVL As String

        Public Shadows Function ToString() As String()
            Dim t(1) As String
            t(0) = "ATTL:" + ATTL.ToString + " " + AtrList(ATTL)
            t(1) = "ATVL:" + ATVL
            Return t
        End Function
    End Structure

    <Serializable()> Public Structure FFPT
        Public LNAM As String
        Public RIND As Integer
        Public COMT As String

        Public Shadows Function ToString() As String()
            Dim t(2) As String
            ' LNAM.ToString needs LNAM set, since it raises NullReferenceException on Nothing. On
            ' the next line, RIND 1 and 2 are named and every other value, 0 included, prints "
            ' Peer".
            t(0) = "LNAM:" + LNAM.ToString
            t(1) = "RIND:" + RIND.ToString + CStr(IIf(RIND = 1, " Master", CStr(IIf(RIND = 2, " Slave", " Peer"))))
            t(2) = "COMT:" + CStr(IIf(COMT <> "", COMT, "<nothing>"))
            Return t
        End Function
    End Structure

    <Serializable()> Public Structure FSPT
        Public NAME As String
        Public ORNT As Short
        Public USAG As Short
        Public MASK As Short

        Public Shadows Function ToString() As String()
            Dim t(3) As String
            t(0) = "NAME:" + NAME.ToString
            ' ORNT, USAG and MASK name only the values listed; anything else, the default 0
            ' included, gets " n.a" for ORNT and MASK and " n.a." for USAG. NAME.ToString on the
            ' line above needs NAME set.
            t(1) = "ORNT:" + ORNT.ToString + CStr(IIf(ORNT = 1, " Forward", IIf(ORNT = 2, " Reverse", " n.a")))
            t(2) = "USAG:" + USAG.ToString + CStr(IIf(USAG = 1, " Exterior", _
                                                IIf(USAG = 2, " Interior", _
                                                IIf(USAG = 3, " Exterior boundary", " n.a."))))
            t(3) = "MASK:" + MASK.ToString + CStr(IIf(MASK = 1, " Mask", IIf(MASK = 2, " Show", " n.a")))
            Return t
        End Function
    End Structure

    ''' <summary>
    ''' Vector record. ATTVs has no XML attribute, so the serializer names its wrapper ATTVs with
    ''' ATTV items. CatRef and the VRPC and SGCC counters are XmlIgnore and come back as Nothing or
    ''' 0 after deserialization.
    ''' </summary>
    <Serializable()> Public Structure VRID
        <XmlIgnore()> Public CatRef As String
        <XmlAttribute("ID", DataType:="ID")> Public ID As String
        Public RCNM As Integer
        Public RCID As Integer
        Public RVER As Integer
        Public RUIN As Integer
        Public ATTVs As List(Of ATTV)
        <XmlIgnore()> Public VRPCVPUI As Integer
        <XmlIgnore()> Public VRPCVPIX As Integer
        <XmlIgnore()> Public VRPCNVPT As Integer
        ''' <summary>
        ''' VRPTS/VRPT, SG2DS/SG2D and SG3DS/SG3D name the wrappers and items the serializer writes
        ''' for the three point lists.
        ''' </summary>
        <XmlArray("VRPTS"), XmlArrayItem("VRPT")> Public VRPTs As cVRPT
        <XmlIgnore()> Public SGCCCCUI As Integer
        <XmlIgnore()> Public SGCCCCIX As Integer
        <XmlIgnore()> Public SGCCCCNC As Integer
        <XmlArray("SG2DS"), XmlArrayItem("SG2D")> Public SG2Ds As cSG2D
        <XmlArrayItem("SG3D"), XmlArray("SG3DS")> Public SG3Ds As cSG3D

        ''' <summary>
        ''' C is ignored. This overload creates ATTVs and the three point lists, all of which
        ''' ToString counts, so a VRID made without it fails there with NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal C As Integer)
            ATTVs = New List(Of ATTV)
            VRPTs = New cVRPT
            SG2Ds = New cSG2D
            SG3Ds = New cSG3D
        End Sub

        Public Shadows Function ToString() As String()
            Dim t(8) As String
            ' Prints CatRef, a colon, then ID: CatRef "A" and ID "12" give "ID  :A:12".
            t(0) = "ID  :" + CatRef + ":" + ID
            ' RCNM 110, 120, 130 and 140 get a name; other values print the number alone.
            t(1) = "RCNM:" + RCNM.ToString + CStr(IIf(RCNM = 110, " Isolated node", _
                                                IIf(RCNM = 120, " Connected node", _
                                                IIf(RCNM = 130, " Edge", _
                                                IIf(RCNM = 140, " Face", "")))))
            t(2) = "RCID:" + RCID.ToString
            t(3) = "RVER:" + RVER.ToString
            t(4) = "RUIN:" + RUIN.ToString
            t(5) = "ATTV:<" + ATTVs.Count.ToString + ">"
            t(6) = "VRPT:<" + VRPTs.Count.ToString + ">"
            t(7) = "SG2D:<" + SG2Ds.Count.ToString + ">"
            t(8) = "SG3D:<" + SG3Ds.Count.ToString + ">"
            Return t
        End Function
    End Structure

    <Serializable()> Public Structure ATTV
        Public ATTL As Integer
        Public ATVL As String

        Public Shadows Function ToString() As String()
            Dim t(1) As String
            t(0) = "ATTL:" + ATTL.ToString + " " + AtrList(ATTL)
            ' ATVL.ToString needs ATVL set and raises NullReferenceException on Nothing. ATTF
            ' differs here: it concatenates ATVL directly and so prints Nothing as empty text.
            t(1) = "ATVL:" + ATVL.ToString
            Return t
        End Function
    End Structure

    <Serializable()> Public Structure VRPT
        Public NAME As String
        Public ORNT As Short
        Public USAG As Short
        Public TOPI As Short
        Public MASK As Short

        Public Shadows Function ToString() As String()
            Dim t(4) As String
            t(0) = "NAME:" + NAME
            t(1) = "ORNT:" + ORNT.ToString + CStr(IIf(ORNT = 1, " Forward", IIf(ORNT = 2, " Reverse", " n.a")))
            t(2) = "USAG:" + USAG.ToString + CStr(IIf(USAG = 1, " Exterior", _
                                                IIf(USAG = 2, " Interior", _
                                                IIf(USAG = 3, " Exterior boundary", " n.a."))))
            ' TOPI names only 1 and 2; ORNT, USAG and MASK use the same mapping as FSPT.
            t(3) = "TOPI:" + TOPI.ToString + CStr(IIf(TOPI = 1, " Start", IIf(TOPI = 2, " End", " n.a")))
            t(4) = "MASK:" + MASK.ToString + CStr(IIf(MASK = 1, " Mask", IIf(MASK = 2, " Show", " n.a")))
            Return t
        End Function
    End Structure

    ''' <summary>
    ''' Integer coordinates. ToString prints them unscaled, with the XCOO line before YCOO even
    ''' though YCOO is declared first.
    ''' </summary>
    <Serializable()> Public Structure SG2D
        Public YCOO As Integer
        Public XCOO As Integer

        Public Shadows Function ToString() As String()
            Dim t(1) As String
            t(0) = "XCOO:" + XCOO.ToString
            t(1) = "YCOO:" + YCOO.ToString
            Return t
        End Function
    End Structure

    ''' <summary>
    ''' SG2D's pair plus VE3D, which is printed third.
    ''' </summary>
    <Serializable()> Public Structure SG3D
        Public YCOO As Integer
        Public XCOO As Integer
        Public VE3D As Integer

        Public Shadows Function ToString() As String()
            Dim t(2) As String
            t(0) = "XCOO:" + XCOO.ToString
            t(1) = "YCOO:" + YCOO.ToString
            t(2) = "VE3D:" + VE3D.ToString
            Return t
        End Function
    End Structure

    ''' <summary>
    ''' cCATD and the classes after it add no members. Each is a named List(Of T) with the usual
    ''' Add, Count and indexing, and XmlSerializer writes it as a collection of its item type.
    ''' </summary>
    <Serializable()> Public Class cCATD
        Inherits List(Of CATD)
    End Class

    <Serializable()> Public Class cDSID
        Inherits List(Of DSID)
    End Class

    <Serializable()> Public Class cDSPM
        Inherits List(Of DSPM)
    End Class

    <Serializable()> Public Class cFRID
        Inherits List(Of FRID)
    End Class

    <Serializable()> Public Class cVRID
        Inherits List(Of VRID)
    End Class

    <Serializable()> Public Class cSG2D
        Inherits List(Of SG2D)
    End Class

    <Serializable()> Public Class cSG3D
        Inherits List(Of SG3D)
    End Class
    <Serializable()> Public Class cVRPT
        Inherits List(Of VRPT)
    End Class


    ''' <summary>
    ''' Root object for XML: XmlRoot names the document element ENCS57, and each list gets a plural
    ''' wrapper with singular items (CATDS/CATD, DSIDS/DSID and so on). The XmlInclude attributes
    ''' list the record and sub-record types for the serializer. A list left Nothing is not written.
    ''' </summary>
    <Serializable(), _
     XmlInclude(GetType(DSID)), XmlInclude(GetType(DSPM)), XmlInclude(GetType(DSRC)), _
     XmlInclude(GetType(CATD)), XmlRoot("ENCS57"), _
     XmlInclude(GetType(VRID)), XmlInclude(GetType(VRPT)), XmlInclude(GetType(ATTV)), _
     XmlInclude(GetType(FRID)), XmlInclude(GetType(ATTF)), XmlInclude(GetType(NATF)), _
     XmlInclude(GetType(FFPT)), XmlInclude(GetType(FSPT)), _
     XmlInclude(GetType(SG2D)), XmlInclude(GetType(SG3D))> _
    Public Structure Holdall
        <XmlArray("CATDS"), XmlArrayItem("CATD")> Public CATDS As cCATD
        <XmlArrayItem("DSID"), XmlArray("DSIDS")> Public DSIDS As cDSID
        <XmlArray("DSPMS"), XmlArrayItem("DSPM")> Public DSPMS As cDSPM
        <XmlArrayItem("VRID"), XmlArray("VRIDS")> Public VRIDS As cVRID
        <XmlArrayItem("FRID"), XmlArray("FRIDS")> Public FRIDS As cFRID
    End Structure

    ''' <summary>
    ''' Declared without New, so each is Nothing until a list is assigned. Their types match the
    ''' Holdall fields, so assigning one to a Holdall shares the same list object rather than
    ''' copying it.
    ''' </summary>
    Public DSIDs As cDSID
    Public DSPMs As cDSPM
    Public FRIDs As cFRID
    Public VRIDs As cVRID
    Public CATDs As cCATD
    Public CATDPtr As Integer
    Public COMF As Integer                  ' Coordinate multiplication factor Longitude
    Public SOMF As Integer                  ' Coordinate multiplication factor Latitude
    Public CSCL As Integer                  ' compilation scale
    Public HUNI As Integer                  ' horizontal units
    Public DUNI As Integer                  ' depth units (1: meters, 2: fathoms and feet, 3: feet, 4: fathoms and fractions)

    Public AreasBuffer As Bitmap
    Public OverlayRG As Region
    Public OverlayFlag, ImageFlag As Boolean
    Public ClkPointLat, ClkPointLon As Double
    Public _catref As String
    Public FlashLight As String
    Public FlashColor As Integer
    Public Structure TextItem
        Public x As Single
        Public y As Single
        Public t As String
    End Structure

    ''' <summary>
    ''' Main only shows encstart modally and returns when it closes. STAThread puts the thread in a
    ''' single-threaded apartment, which Windows Forms needs for dialogs, drag and drop and the
    ''' clipboard.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        encstart.ShowDialog()
    End Sub

    ''' <summary>
    ''' Index 0 is Transparent, and 1 to 13 follow the label order of AtrValue(75), so one colour
    ''' code n picks both its label and its Color: 3 gives "red" and Color.Red, and 4 gives "green"
    ''' and Color.LightGreen. Calling it again rewrites the same values.
    ''' </summary>
    Public Sub ColourTableInit()

        ColourTable(0) = Color.Transparent
        ColourTable(1) = Color.White
        ColourTable(2) = Color.Black
        ColourTable(3) = Color.Red
        ColourTable(4) = Color.LightGreen
        ColourTable(5) = Color.Blue
        ColourTable(6) = Color.Yellow
        ColourTable(7) = Color.Gray
        ColourTable(8) = Color.Brown
        ColourTable(9) = Color.MediumVioletRed
        ColourTable(10) = Color.Violet
        ColourTable(11) = Color.Orange
        ColourTable(12) = Color.Magenta
        ColourTable(13) = Color.Pink
    End Sub

    ''' <summary>
    ''' Every filled entry is a six-character code, a space and a description, so the code is the
    ''' first six characters. Slots 0, 161 to 299 and 314 to 399 are never written and stay Nothing;
    ''' a second call rewrites the same text.
    ''' </summary>
    Public Sub ObjListInit()

        ObjList(1) = "ADMARE Administration Area (Named)"
        ObjList(2) = "AIRARE Airport/airfield"
        ObjList(3) = "ACHBRT Anchor berth"
        ObjList(4) = "ACHARE Anchorage area"
        ObjList(5) = "BCNCAR Beacon, cardinal"
        ObjList(6) = "BCNISD Beacon, isolated danger"
        ObjList(7) = "BCNLAT Beacon, lateral"
        ObjList(8) = "BCNSAW Beacon, safe water"
        ObjList(9) = "BCNSPP Beacon, special purpose/general"
        ObjList(10) = "BERTHS Berth"
        ObjList(11) = "BRIDGE Bridge"
        ObjList(12) = "BUISGL Building, single"
        ObjList(13) = "BUAARE Built-up area"
        ObjList(14) = "BOYCAR Buoy, cardinal"
        ObjList(15) = "BOYINB Buoy, installation"
        ObjList(16) = "BOYISD Buoy, isolated danger"
        ObjList(17) = "BOYLAT Buoy, lateral"
        ObjList(18) = "BOYSAW Buoy, safe water"
        ObjList(19) = "BOYSPP Buoy, special purpose/general"
        ObjList(20) = "CBLARE Cable area"
        ObjList(21) = "CBLOHD Cable, overhead"
        ObjList(22) = "CBLSUB Cable, submarine"
        ObjList(23) = "CANALS Canal"
        ObjList(24) = "CANBNK Canal bank"
        ObjList(25) = "CTSARE Cargo transhipment area"
        ObjList(26) = "CAUSWY Causeway"
        ObjList(27) = "CTNARE Caution area"
        ObjList(28) = "CHKPNT Checkpoint"
        ObjList(29) = "CGUSTA Coastguard station"
        ObjList(30) = "COALNE Coastline"
        ObjList(31) = "CONZNE Contiguous zone"
        ObjList(32) = "COSARE Continental shelf area"
        ObjList(33) = "CTRPNT Control point"
        ObjList(34) = "CONVYR Conveyor"
        ObjList(35) = "CRANES Crane"
        ObjList(36) = "CURENT Current - non-gravitational"
        ObjList(37) = "CUSZNE Custom zone"
        ObjList(38) = "DAMCON Dam"
        ObjList(39) = "DAYMAR Daymark"
        ObjList(40) = "DWRTCL Deep water route centerline"
        ObjList(41) = "DWRTPT Deep water route part"
        ObjList(42) = "DEPARE Depth area"
        ObjList(43) = "DEPCNT Depth contour"
        ObjList(44) = "DISMAR Distance mark"
        ObjList(45) = "DOCARE Dock area"
        ObjList(46) = "DRGARE Dredged area"
        ObjList(47) = "DRYDOC Dry dock"
        ObjList(48) = "DMPGRD Dumping ground"
        ObjList(49) = "DYKCON Dyke"
        ObjList(50) = "EXEZNE Exclusive economic zone"
        ObjList(51) = "FAIRWY Fairway"
        ObjList(52) = "FNCLNE Fence/wall"
        ObjList(53) = "FERYRT Ferry route"
        ObjList(54) = "FSHZNE Fishery zone"
        ObjList(55) = "FSHFAC Fishing facility"
        ObjList(56) = "FSHGRD Fishing ground"
        ObjList(57) = "FLODOC Floating dock"
        ObjList(58) = "FOGSIG Fog signal"
        ObjList(59) = "FORSTC Fortified structure"
        ObjList(60) = "FRPARE Free port area"
        ObjList(61) = "GATCON Gate"
        ObjList(62) = "GRIDRN Gridiron"
        ObjList(63) = "HRBARE Harbour area (administrative)"
        ObjList(64) = "HRBFAC Harbour facility"
        ObjList(65) = "HULKES Hulk"
        ObjList(66) = "ICEARE Ice area"
        ObjList(67) = "ICNARE Incineration area"
        ObjList(68) = "ISTZNE Inshore traffic zone"
        ObjList(69) = "LAKARE Lake"
        ObjList(70) = "LAKSHR Lake shore"
        ObjList(71) = "LNDARE Land area"
        ObjList(72) = "LNDELV Land elevation"
        ObjList(73) = "LNDRGN Land region"
        ObjList(74) = "LNDMRK Landmark"
        ObjList(75) = "LIGHTS Light"
        ObjList(76) = "LITFLT Light float"
        ObjList(77) = "LITVES Light vessel"
        ObjList(78) = "LOCMAG Local magnetic anomaly"
        ObjList(79) = "LOKBSN Lock basin"
        ObjList(80) = "LOGPON Log pond"
        ObjList(81) = "MAGVAR Magnetic variation"
        ObjList(82) = "MARCUL Marine farm/culture"
        ObjList(83) = "MIPARE Military practice area"
        ObjList(84) = "MORFAC Mooring/Warping facility"
        ObjList(85) = "NAVLNE Navigation line"
        ObjList(86) = "OBSTRN Obstruction"
        ObjList(87) = "OFSPLF Offshore platform"
        ObjList(88) = "OSPARE Offshore production area"
        ObjList(89) = "OILBAR Oil barrier"
        ObjList(90) = "PILPNT Pile"
        ObjList(91) = "PILBOP Pilot boarding place"
        ObjList(92) = "PIPARE Pipeline area"
        ObjList(93) = "PIPOHD Pipeline, overhead"
        ObjList(94) = "PIPSOL Pipeline, submarine/on land"
        ObjList(95) = "PONTON Pontoon"
        ObjList(96) = "PRCARE Precautionary area"
        ObjList(97) = "PRDARE Production/storage area"
        ObjList(98) = "PYLONS Pylon/bridge support"
        ObjList(99) = "RADLNE Radar line"
        ObjList(100) = "RADRNG Radar range"
        ObjList(101) = "RADRFL Radar reflector"
        ObjList(102) = "RADSTA Radar station"
        ObjList(103) = "RTPBCN Radar transponder beacon"
        ObjList(104) = "RDOCAL Radio calling-in point"
        ObjList(105) = "RDOSTA Radio station"
        ObjList(106) = "RAILWY Railway"
        ObjList(107) = "RAPIDS Rapids"
        ObjList(108) = "RCRTCL Recommended route centerline"
        ObjList(109) = "RECTRC Recommended track"
        ObjList(110) = "RCTLPT Recommended traffic lane part"
        ObjList(111) = "RSCSTA Rescue station"
        ObjList(112) = "RESARE Restricted area"
        ObjList(113) = "RETRFL Retro-reflector"
        ObjList(114) = "RIVERS River"
        ObjList(115) = "RIVBNK River bank"
        ObjList(116) = "ROADWY Road"
        ObjList(117) = "RUNWAY Runway"
        ObjList(118) = "SNDWAV Sand waves"
        ObjList(119) = "SEAARE Sea area/named water area"
        ObjList(120) = "SPLARE Sea-plane landing area"
        ObjList(121) = "SBDARE Seabed area"
        ObjList(122) = "SLCONS Shoreline construction"
        ObjList(123) = "SISTAT Signal station, traffic"
        ObjList(124) = "SISTAW Signal station, warning"
        ObjList(125) = "SILTNK Silo/tank"
        ObjList(126) = "SLOTOP Slope topline"
        ObjList(127) = "SLOGRD Sloping ground"
        ObjList(128) = "SMCFAC Small craft facility"
        ObjList(129) = "SOUNDG Sounding"
        ObjList(130) = "SPRING Spring"
        ObjList(131) = "SQUARE Square"
        ObjList(132) = "STSLNE Straight territorial sea baseline"
        ObjList(133) = "SUBTLN Submarine transit lane"
        ObjList(134) = "SWPARE Swept Area"
        ObjList(135) = "TESARE Territorial sea area"
        ObjList(136) = "TS_PRH Tidal stream - harmonic prediction"
        ObjList(137) = "TS_PNH Tidal stream - non-harmonic prediction"
        ObjList(138) = "TS_PAD Tidal stream panel data"
        ObjList(139) = "TS_TIS Tidal stream - time series"
        ObjList(140) = "T_HMON Tide - harmonic prediction"
        ObjList(141) = "T_NHMN Tide - non-harmonic prediction"
        ObjList(142) = "T_TIMS Tide - time series"
        ObjList(143) = "TIDEWY Tideway"
        ObjList(144) = "TOPMAR Topmark"
        ObjList(145) = "TSELNE Traffic separation line"
        ObjList(146) = "TSSBND Traffic separation scheme boundary"
        ObjList(147) = "TSSCRS Traffic separation scheme crossing"
        ObjList(148) = "TSSLPT Traffic separation scheme lane part"
        ObjList(149) = "TSSRON Traffic separation scheme roundabout"
        ObjList(150) = "TSEZNE Traffic separation zone"
        ObjList(151) = "TUNNEL Tunnel"
        ObjList(152) = "TWRTPT Two-way route part"
        ObjList(153) = "UWTROC Underwater/awash rock"
        ObjList(154) = "UNSARE Unsurveyed area"
        ObjList(155) = "VEGATN Vegetation"
        ObjList(156) = "WATTUR Water turbulence"
        ObjList(157) = "WATFAL Waterfall"
        ObjList(158) = "WEDKLP Weed/Kelp"
        ObjList(159) = "WRECKS Wreck"
        ObjList(160) = "TS_FEB Tidal stream - flood/ebb"

        ' Slots 300 to 313 hold codes starting M_, and 400 to 402 below hold codes starting C_;
        ' nothing is written between the blocks.
        ObjList(300) = "M_ACCY Accuracy of data"
        ObjList(301) = "M_CSCL Compilation scale of data"
        ObjList(302) = "M_COVR Coverage"
        ObjList(303) = "M_HDAT Horizontal datum of data "
        ObjList(304) = "M_HDAT Horizontal datum shift parameters"
        ObjList(305) = "M_NPUB Nautical publication information "
        ObjList(306) = "M_NSYS Navigational system of marks "
        ObjList(307) = "M_PROD Production information "
        ObjList(308) = "M_QUAL Quality of data "
        ObjList(309) = "M_SDAT Sounding datum "
        ObjList(310) = "M_SREL Survey reliability "
        ObjList(311) = "M_SSOR Survey source "
        ObjList(312) = "M_UNIT Units of measurement of data "
        ObjList(313) = "M_VDAT Vertical datum of data "


        ObjList(400) = "C_AGGR Aggregation"
        ObjList(401) = "C_ASSO Association"
        ObjList(402) = "C_STAC Stacked on/stacked under "


    End Sub

    ''' <summary>
    ''' Appends 41 entries without clearing Objic, so a second call leaves each entry twice. The
    ''' list is not sorted by N (4 is added before 3), so finding an entry by N means scanning it.
    ''' </summary>
    Public Sub ObjIconInit()

        ' N 0, whose ObjList slot is Nothing, gets the label "<unknown>"; being added first, it
        ' sits at list index 0 with x 0.
        Objic.Add(New ObjIcons(0, 8, 8, 0, "<unknown>"))
        Objic.Add(New ObjIcons(2, 8, 8, 1, "Airport"))
        Objic.Add(New ObjIcons(4, 8, 8, 2, "Anchorage area"))
        Objic.Add(New ObjIcons(3, 8, 8, 3, "Anchor Berth"))
        Objic.Add(New ObjIcons(10, 8, 8, 4, "Berths"))
        Objic.Add(New ObjIcons(12, 8, 8, 5, "Building - Single"))
        Objic.Add(New ObjIcons(29, 8, 8, 6, "Coastguard Station"))

        Objic.Add(New ObjIcons(35, 8, 8, 7, "Crane"))
        Objic.Add(New ObjIcons(48, 8, 8, 8, "Dumping Ground"))

        Objic.Add(New ObjIcons(55, 8, 8, 9, "Fishing Facility"))

        ' The only entry with ox and oy both 0; most others use 8 and 8.
        Objic.Add(New ObjIcons(58, 0, 0, 10, "Fog Signal"))
        Objic.Add(New ObjIcons(59, 8, 8, 11, "Fortified Structure"))

        Objic.Add(New ObjIcons(61, 8, 8, 12, "Gate"))

        Objic.Add(New ObjIcons(75, 13, 2, 13, "Light"))
        Objic.Add(New ObjIcons(76, 8, 13, 14, "Light float"))
        Objic.Add(New ObjIcons(77, 8, 13, 15, "Light ship"))
        Objic.Add(New ObjIcons(78, 8, 11, 16, "Local magnetic anomaly"))
        Objic.Add(New ObjIcons(80, 8, 8, 17, "Log Pond"))
        Objic.Add(New ObjIcons(82, 8, 8, 18, "Marine Culture/Fish Farm"))

        Objic.Add(New ObjIcons(87, 8, 8, 19, "Offshore platform"))

        Objic.Add(New ObjIcons(90, 8, 8, 20, "Pile"))
        Objic.Add(New ObjIcons(91, 8, 8, 21, "Pilot boarding place"))
        Objic.Add(New ObjIcons(98, 7, 13, 22, "Pylons"))
        Objic.Add(New ObjIcons(102, 8, 14, 23, "Radar station"))
        Objic.Add(New ObjIcons(103, 8, 13, 24, "Radar Transponder"))
        Objic.Add(New ObjIcons(104, 8, 8, 25, "Radio calling-in"))
        Objic.Add(New ObjIcons(105, 8, 8, 26, "Radio station"))
        Objic.Add(New ObjIcons(111, 8, 8, 27, "Rescue Station"))
        Objic.Add(New ObjIcons(113, 8, 13, 28, "Retro Reflector"))
        Objic.Add(New ObjIcons(123, 8, 14, 29, "Signal Station - Traffic"))
        Objic.Add(New ObjIcons(124, 8, 14, 30, "Signal station - warning "))
        Objic.Add(New ObjIcons(125, 8, 8, 31, "Silo/Tank"))
        Objic.Add(New ObjIcons(127, 8, 8, 32, "Sloping Ground"))
        Objic.Add(New ObjIcons(128, 8, 8, 33, "Small craft facility"))
        Objic.Add(New ObjIcons(130, 8, 14, 34, "Spring"))

        ' These N values, 1530 to 1532 and 1590 to 1592, lie past ObjList's bound of 402, so they
        ' cannot index it. Each is 153 or 159 times ten plus 0 to 2, and ObjList(153) and
        ' ObjList(159) are the rock and wreck entries.
        Objic.Add(New ObjIcons(1530, 8, 8, 35, "Rock - dangerous submerged"))
        Objic.Add(New ObjIcons(1531, 8, 8, 36, "Rock - awash"))
        Objic.Add(New ObjIcons(1532, 8, 8, 37, "Rock - Covered/uncovered"))

        Objic.Add(New ObjIcons(1590, 8, 8, 38, "Dangerous wreck, depth unknown"))
        Objic.Add(New ObjIcons(1591, 8, 11, 39, "Wreck partially submerged"))
        Objic.Add(New ObjIcons(1592, 8, 11, 40, "Sunken wreck, not dangerous"))
    End Sub

    ''' <summary>
    ''' The routine only assigns, so calling it again gives the same table. Objs(161) is never
    ''' written and keeps A = 0 and P1 = 0.
    ''' </summary>
    Public Sub ObjTableInit()

        ' Defaults for slots 0 to 160; the lines below override only the listed indices, so every
        ' index not named keeps A = 2 and P1 = 0.
        For j = 0 To 160
            Objs(j).A = 2 : Objs(j).P1 = 0
        Next
        Objs(2).A = 2
        Objs(3).A = 1
        Objs(4).A = 2
        Objs(5).A = -1
        Objs(6).A = -1
        Objs(7).A = -1
        Objs(8).A = -1
        Objs(9).A = -1
        Objs(10).A = 2
        Objs(11).A = 1
        Objs(12).A = 3
        Objs(13).A = 1
        Objs(14).A = -1
        Objs(15).A = -1
        Objs(16).A = -1
        Objs(17).A = -1
        Objs(18).A = -1
        Objs(19).A = -1

        ' P1 is set only together with A = 1, here 8 for slot 25. Slots given A = 1 without a P1,
        ' such as 3, 11 and 13, keep P1 = 0.
        Objs(25).A = 1 : Objs(25).P1 = 8
        Objs(27).A = 1 : Objs(27).P1 = 3
        Objs(28).A = 0
        Objs(29).A = 2

        Objs(33).A = 0
        Objs(35).A = 2
        Objs(36).A = 0
        Objs(38).A = 1 : Objs(38).P1 = 8
        Objs(39).A = -1

        Objs(44).A = 1 : Objs(44).P1 = 7

        Objs(48).A = 2
        Objs(55).A = 2
        Objs(58).A = 2
        Objs(59).A = 2
        Objs(61).A = 2
        Objs(62).A = 0
        Objs(64).A = 1
        Objs(65).A = 2
        Objs(67).A = 1

        ' This is the last write to Objs(27).P1 in this routine, so its final value is 7. The
        ' earlier assignment of 3 to Objs(27).P1 above is overwritten.
        Objs(27).P1 = 7


        Objs(71).A = 1 : Objs(71).P1 = 8
        Objs(72).A = 1 : Objs(72).P1 = 8
        Objs(73).A = 1 : Objs(73).P1 = 8
        Objs(74).A = -1
        Objs(75).A = -1
        Objs(76).A = 3
        Objs(77).A = 3
        Objs(78).A = 2


        Objs(80).A = 2
        Objs(81).A = 0
        Objs(82).A = 2
        Objs(83).A = 2
        Objs(84).A = -1
        Objs(86).A = -1
        Objs(87).A = 2
        Objs(90).A = 2
        Objs(91).A = 2

        Objs(94).A = 2
        Objs(96).A = 2
        Objs(97).A = -1
        Objs(98).A = 2
        Objs(101).A = 2


        Objs(102).A = 2

        Objs(103).A = 2
        Objs(104).A = 2
        Objs(105).A = 2

        ' Slot 107 is the only entry given P1 = 2; the others that have a P1 use 7 or 8.
        Objs(107).A = 1 : Objs(107).P1 = 2

        Objs(110).A = 2
        Objs(111).A = 2
        Objs(113).A = 2
        Objs(116).A = 1 : Objs(116).P1 = 8

        Objs(117).A = 1 : Objs(117).P1 = 8
        Objs(119).A = 1 : Objs(119).P1 = 7
        Objs(120).A = 0
        Objs(121).A = 0
        Objs(122).A = 1 : Objs(122).P1 = 7
        Objs(123).A = 2
        Objs(124).A = 2
        Objs(125).A = -1
        Objs(127).A = 2
        Objs(128).A = 2
        Objs(129).A = -1
        Objs(130).A = 2

        Objs(144).A = -1

        Objs(151).A = 1 : Objs(151).P1 = 8
        Objs(153).A = -1
        Objs(155).A = -1
        Objs(156).A = -1
        Objs(157).A = 1 : Objs(157).P1 = 8
        Objs(158).A = -1
        Objs(159).A = -1
        Objs(160).A = -1
    End Sub

    ''' <summary>
    ''' Element 0 of each array is the format code, as text from "0" to "9", and element n is the
    ''' label for value n, so an array that holds only the code describes an attribute decoded
    ''' without labels. Slots 1 to 189 and 400 to 402 are filled; all others, 0 included, stay
    ''' Nothing. Reruns replace each array with an equal new one.
    ''' </summary>
    Public Sub AtrValueInit()

        AtrValue(1) = New String() {"0"}

        AtrValue(2) = New String() {"1", "stake, pole, perch post", "withy", "beacon tower", "lattice beacon", _
                                    "pile beacon", "cairn", "buoyant beacon"}

        ' vbNullString placeholders keep later labels at their own value: "high-rise building" is
        ' element 5, so value 5 decodes to it. Values 1 to 4 yield Nothing from GetAtrValue code 1
        ' and empty items in a code 2 list.
        AtrValue(3) = New String() {"1", vbNullString, vbNullString, vbNullString, vbNullString, _
                                    "high-rise building", "pyramid", "cylindrical", "spherical", "cubic"}

        AtrValue(4) = New String() {"1", "conical (nun, ogival)", "can (cylindrical)", "spherical", "pillar", "spar (spindle)", _
                           "barrel (tun)", "super-buoy", "ice buoy"}

        ' A bare code with no labels, here 7, which GetAtrValue decodes by appending the HUNI
        ' unit, so no element beyond 0 is read.
        AtrValue(5) = New String() {"7"}
        AtrValue(6) = New String() {"0"}

        AtrValue(7) = New String() {"2", "military aeroplane airport", "civil aeroplane airport", "military heliport", "civil heliport", _
                          "glider airfield", "small planes airfield", vbNullString, "emergency airfield"}

        AtrValue(8) = New String() {"2", "unrestricted anchorage", "deep water anchorage", "tanker anchorage", "explosives anchorage", _
                           "quarantine anchorage", "seaplane anchorage", "small craft anchorage", "small craft mooring area", _
                           "anchorage for periods up to 24 hours", "anchorage for a limited period of time"}

        AtrValue(9) = New String() {"2", "fixed bridge", "opening bridge", "swing bridge", "lifting bridge", "bascule bridge", _
                             "pontoon bridge", "draw bridge", "transporter bridge", "footbridge", "viaduct", "aqueduct", _
                             "suspension bridge"}

        AtrValue(10) = New String() {"1", "urban area", "settlement", "village", "town", "city", "holiday village"}


        AtrValue(11) = New String() {"1", "power line", vbNullString, "transmission line", "telephone", "telegraph", "mooring cable/chain"}


        AtrValue(12) = New String() {"1", "transportation", "drainage", "irrigation"}

        AtrValue(13) = New String() {"1", "north cardinal mark", "east cardinal mark", "south cardinal mark", "west cardinal mark"}


        AtrValue(14) = New String() {"1", "custom"}

        AtrValue(15) = New String() {"1", "steep coast", "flat coast", "sandy shore", "stony shore", "shingly shore", "glacier (seaward end)", _
                          "mangrove", "marshy shore", "coral reef", "ice coast", "shelly shore"}


        AtrValue(16) = New String() {"1", "triangulation point", "observation spot", "fixed point", "bench-mark", "boundary mark", _
                           "horizontal control, main station", "horizontal control, secondary station"}


        AtrValue(17) = New String() {"1", "aerial cableway (telepheric)", "belt conveyor"}

        AtrValue(18) = New String() {"1", "Coverage available", "No coverage available"}   ' value 1  

        AtrValue(19) = New String() {"1", vbNullString, "container crane/gantry", "sheerlegs", "travelling crane", "A-frame"}

        AtrValue(20) = New String() {"1", "weir", "dam", "flood barrage"}

        AtrValue(21) = New String() {"1", "distance mark not physically install;ed", "visible mark, pole", _
                 "visible mark, board", "visible mark, unknown shape"}


        AtrValue(22) = New String() {"1", "tidal", "non-tidal (wet dock)"}

        AtrValue(23) = New String() {"2", vbNullString, "chemical waste dumping ground", "nuclear waste dumping ground", "explosives dumping ground", _
                          "spoil dumping ground", "vessel dumping ground"}


        AtrValue(24) = New String() {"1", "fence", vbNullString, "hedge", "wall"}


        AtrValue(25) = New String() {"1", "'free moving' ferry", vbNullString, "cable ferry", "ice ferry"}

        AtrValue(26) = New String() {"1", "fishing stake", "fish trap", "fish weir", "tunny net"}


        AtrValue(27) = New String() {"1", "explosive", "diaphone", "siren", "nautophone", "reed", "tyfon", _
                          "bell", "whistle", "gong", "horn"}


        AtrValue(28) = New String() {"1", "castle", "fort", "battery", "Martello tower", "redoubt"}


        AtrValue(29) = New String() {"1", vbNullString, "flood barrage gate", "caisson", "lock gate", "dyke gate", "sluice"}


        AtrValue(30) = New String() {"2", "RoRo-terminal", vbNullString, "ferry terminal", "fishing harbour", "yacht harbour/marina", _
                          "naval base", "tanker terminal", "passenger terminal", "shipyard", "container terminal", "bulk terminal", _
                          "syncrolift", "straddle carrier"}

        AtrValue(31) = New String() {"2", "floating restaurant", "historic ship", "museam", "accomodation", "floating breakwater"}

        AtrValue(32) = New String() {"1", "fast ice", vbNullString, vbNullString, vbNullString, "glacier", vbNullString, vbNullString, "polar ice"}

        AtrValue(33) = New String() {"1", "caternary anchor leg mooring (CALM)", "single buoy mooring (SBM or SPM)"}

        AtrValue(34) = New String() {"2", "fen", "marsh", "moor/bog", "heathland", "mountain range", "lowlands", "canyon lands", _
                          "paddy fields", "agricultural land", "savanna/grassland", "parkland", "swamp", _
                          "landslide", "laval flow", "salt pan", "moraine", "crater", "cave", "rock column or pinnacle", "cay"}

        AtrValue(35) = New String() {"2", "cairn", "cemetery", "chimney", "dish aerial", "flagstaff (flagpole)", _
                          "flare stack", "mast", "windsock", "monument", "column (pillar)", "memorial plaque", "obelisk", _
                          "statue", "cross", "dome", "radar scanner", "tower", "windmill", "wind motor", "spire/minaret", _
                          "large rock or boulder on land"}

        AtrValue(36) = New String() {"1", "port-hand lateral mark", "starboard-hand lateral mark", "preferred channel to starboard lateral mark", _
                     "preferred channel to port lateral mark"}

        AtrValue(37) = New String() {"2", "Directional function", "Rear/upper light", "Front/lower light", "Leading light", "Aero light", _
                           "Air obstruction light", "Fog detector light", "Flood light", "Strip light", "Subsidiary light", "Spotlight", _
                           "Front", "Rear", "Lower", "Upper", "Moiré effect", "Emergency", "Bearing light", _
                           "Horizontally disposed", "Vertically disposed"}


        AtrValue(38) = New String() {"1", "Crustaceans", "Oysters/mussels", "Fish", "Seaweed", "Pearl culture farm"}

        ' The trailing vbNullString makes value 6 a valid index with no label; without it, 6 would
        ' index past the end of the array.
        AtrValue(39) = New String() {"2", vbNullString, "Torpedo exercise area", "Submarine exercise area", "Firing danger area", "Mine-laying practice area", _
                           vbNullString}

        AtrValue(40) = New String() {"1", "Dolphin", "Deviation dolphin", "Bollard", "Tie-up wall", "Post or pile", "Chain/wire/cable", _
                           "Mooring buoy"}

        AtrValue(41) = New String() {"1", "Clearing line", "Transit line", "Leading line bearing a recommended track"}

        AtrValue(42) = New String() {"1", "Snag/stump", "Wellhead", "Diffuser", "Crib", "Fish haven", "Foul area IK", "Foul ground", _
                           "Ice boom", vbNullString, "Boom"}

        AtrValue(43) = New String() {"2", "Oil derrick/rig", "Production platform", "Observation/research platform", _
                           "Articulated loading platform (ALP)", "Single anchor leg mooring (SALM)", "Mooring tower", "Artificial island", _
                           vbNullString, "accommodation platform", "Navigation, communication and control buoy (NCCB)"}

        AtrValue(44) = New String() {"1", "Oil retention (high pressure pipe)", "Ffloating oil barrier"}

        AtrValue(45) = New String() {"1", "Stake", "Snag", "Post", "Tripodal"}

        AtrValue(46) = New String() {"1", "Boarding by pilot-cruising vessel", "Boarding by helicopter", "Pilot comes out from shore"}

        AtrValue(47) = New String() {"2", "Pipeline in general", "Outfall pipe IL", "Intake pipe IL", "Sewer IL", "Bubbler system", _
                          "Supply pipe"}

        AtrValue(48) = New String() {"1", "quarry", "mine", "stockpile", "power station area", "refinery area", "timber yard", _
                           "factory area", "tank farm", "wind farm", "slag heap/spoil heap"}

        AtrValue(49) = New String() {"1", "power transmission pylon/pole", "telephone/telegraph pylon/pole", _
                           "aerial cableway/sky pylon", "bridge pylon/tower", "bridge pier"}

        AtrValue(50) = New String() {"1", "data quality A", "data quality B", "data quality C", "data quality D", "data quality E", _
                           "quality not evaluated"}

        AtrValue(51) = New String() {"1", "data quality A", "data quality B", "data quality C", "data quality D", "data quality E", _
                           "quality not evaluated"}


        AtrValue(52) = New String() {"1", "ramark, radar beacon transmitting continuously IS", "racon, radar transponder beacon IS 3.1-6;", _
                            "leading racon/radar transponder beacon"}

        AtrValue(53) = New String() {"2", "circular (non-directional) marine or aero-marine r", "directional radiobeacon IS", "rotating-pattern radiobeacon IS", _
                          "Consol beacon IS", "radio direction-finding station IS", "coast radio station providing QTG service IS", _
                          "aeronautical radiobeacon IS", "Decca", "Loran C", "Differential GPS", "Toran", "Omega", "Syledis", "Chaika (Chayka)"}

        AtrValue(54) = New String() {"1", "based on a system of fixed marks", "not based on a system of fixed marks"}

        AtrValue(55) = New String() {"2", "rescue station with lifeboat", "rescue station with rocket", vbNullString, "refuge for shipwrecked mariners", _
                          "refuge for intertidal area walkers", "lifeboat lying at a mooring", "aid radio station", "first aid equipment"}


        AtrValue(56) = New String() {"2", "offshore safety zone", vbNullString, vbNullString, "nature reserve", "bird sanctuary", "game reserve", "seal sanctuary", _
                         "degaussing range", "military area", "historic wreck area", vbNullString, "navigational aid safety zone", _
                         vbNullString, "minefield", vbNullString, vbNullString, vbNullString, "swimming area", "waiting area", "research area", _
                         "dredging area", "fish sanctuary", "ecological reserve", "no wake area", "swinging area", "water skiing area"}


        AtrValue(57) = New String() {"1", "motorway", "major road", "minor road", "track/path", "major street", "minor street", "crossing"}

        AtrValue(58) = New String() {"1", "aeroplane runway", "helicopter landing pad"}

        AtrValue(59) = New String() {"1", vbNullString, "gat", "bank", "deep", "bay", "trench", "basin", "mud flats", "reef", "ledge", "canyon", _
                         "narrows", "shoal", "knoll", "ridge", "seamount", "pinnacle", "abyssal plain", "plateau", "spur", "shelf", _
                         "trough", "saddle", "abyssal hills", "apron", "archipelagic apron", "borderland", "continental margin", _
                         "continental rise", "escarpment", "fan", "fracture zone", "gap", "guyot", "hill", "hole", "levee", _
                         "median valley", "moat", "mountains", "peak", "province", "rise", "sea channel", "seamount chain", _
                         "shelf-edge", "sill", "slope", "terrace", "valley", "canal", "lake", "river", "reach"}

        AtrValue(60) = New String() {"1", "breakwater", "groyne (groin)", "mole", "pier (jetty)", "promenade pier", "wharf (quay)", _
                           "training wall", "rip rap", "revetment", "sea wall", "landing steps", "ramp", "slipway", "fender", "solid face wharf", _
                           "open face wharf", "log ramp"}

        AtrValue(61) = New String() {"2", "port control", "port entry and departure", "International Port Traffic", "berthing", "dock", _
                           "lock", "flood barrage", "bridge passage", "dredging", "traffic control light"}

        AtrValue(62) = New String() {"2", "danger", "maritime obstruction", "cable", "military practice", "distress", "weather", "storm", "ice", _
                           "time", "tide", "tidal stream", "tide gauge", "tide scale", "diving", "water level gauge"}

        AtrValue(63) = New String() {"1", "silo in general", "tank in general", "grain elevator", "water tower"}

        AtrValue(64) = New String() {"1", "cutting", "embankment", "dune", "hill", vbNullString, "cliff", "scree"}


        AtrValue(65) = New String() {"2", "visitor's berth", "nautical club", "boat hoist", "sailmaker", "boatyard", "public inn", "restaurant", _
                           "chandler", "provisions", "doctor", "pharmacy", "water tap", "fuel station", "electricity", "bottle gas", _
                           "showers", "launderette", "public toilets", "post box", "public telephone", "refuse bin", "car park", _
                           "parking for boats and trailers", "caravan site", "camping site", "sewerage pump-out station", _
                           "emergency telephone", "landing/launching place for boats", "visitors mooring", "scrubbing berth", _
                           "picnic area", "mechanics workshop", "guard and/or security service"}

        AtrValue(66) = New String() {"2", "firing danger area mark", "target mark", "marker ship mark", _
            "degaussing range mark", "barge mark", "cable mark", "spoil ground mark", "outfall mark", "ODAS (Ocean-Data-Acquisition-System)", _
            "recording mark", "seaplane anchorage mark", "recreation zone mark", vbNullString, "mooring mark;", _
                           "LANBY (Large Automatic Navigational Buoy)", "leading mark", "measured distance mark", "notice mark", _
                           "TSS mark (Traffic Separation Scheme)", "anchoring prohibited mark", "berthing prohibited mark", _
                           "overtaking prohibited mark", "two-way traffic prohibited mark", ">reduced wake= mark", "speed limit mark;", _
                           "stop mark", "general warning mark", ">sound ship=s siren= mark", "restricted vertical clearance mark", _
                           "maximum vessel=s draught mark", "restricted horizontal clearance mark", "strong current warning mark", _
                           "berthing permitted mark", "overhead power cable mark", ">channel edge gradient= mark", "telephone mark", _
                           "ferry crossing mark", "marine traffic lights", "pipeline mark", "anchorage mark", "clearing mark", _
                           "control mark", "diving mark", "refuge beacon", "foul ground mark", "yachting mark", "heliport mark", _
                           "GPS mark", "seaplane landing mark", "entry prohibited mark", "work in progress mark", _
                           "mark with unknown purpose", "wellhead mark", "channel separation mark", "marine farm mark", "artificial reef mark"}

        AtrValue(67) = New String() {"1", "IMO - adopted", "not IMO - adopted"}

        AtrValue(68) = New String() {"2", "grass", vbNullString, "bush", "deciduous wood", "coniferous wood", "wood in general (inc mixed wood)", "mangroves", _
                         "park", "parkland", "mixed crops", "reed", "moss", "tree in general", "evergreen tree", "coniferous tree", _
                         "palm tree", "nipa palm tree", "casuarina tree", "eucalypt tree", "deciduous tree", "mangrove tree", _
                         "filao tree"}


        AtrValue(69) = New String() {"1", "breakers", "eddies", "overfalls", "tide rips", "bombora"}

        AtrValue(70) = New String() {"1", "kelp", "sea weed", "sea grass", "sargasso"}

        AtrValue(71) = New String() {"1", "non-dangerous wreck", "dangerous wreck", "distributed remains of wreck", "wreck showing mast/masts", _
                          "wreck showing any portion of hull or superstructure"}

        AtrValue(72) = New String() {"1", "zone of confidence A1", "zone of confidence A2", "zone of confidence B", "zone of confidence C", _
                           "zone of confidence D", "zone of confidence U (data not assessed)"}

        AtrValue(73) = New String() {"1", "expanded/condensed", "standard"}   ' Value 1 or Value 2


        AtrValue(74) = New String() {"0"}
        ' Code 2 allows a comma list: "1,3" decodes to " white, red". The labels follow
        ' ColourTable's order from index 1.
        AtrValue(75) = New String() {"2", "white", "black", "red", "green", "blue", "yellow", "grey", "brown", "amber", "violet", "orange", "magenta", "pink"}

        AtrValue(76) = New String() {"2", "horizontal stripes", "vertical stripes", "diagonal stripes", "squared", "stripes (direction unknown)", "border stripe"}


        AtrValue(77) = New String() {"0"}
        AtrValue(78) = New String() {"0"}
        ' Bare codes choose decoders that use no labels: 3 is a yyyymmdd date, 0 is free text, and
        ' 7 and 8 are a number with the HUNI or DUNI unit, all handled in GetAtrValue.
        AtrValue(79) = New String() {"3"}
        AtrValue(80) = New String() {"0"}
        AtrValue(81) = New String() {"1", "under construction", "ruined", "under reclamation", "wingless", "planned construction"}


        AtrValue(82) = New String() {"1", "radar conspicuous", "not radar conspicuous", "radar conspicuous (has radar reflector)"}

        AtrValue(83) = New String() {"1", "visually conspicuous", "not visually conspicuous"}


        AtrValue(84) = New String() {"0"}


        AtrValue(85) = New String() {"3"}
        AtrValue(86) = New String() {"3"}

        AtrValue(87) = New String() {"8"}

        AtrValue(88) = New String() {"8"}

        ' GetAtrValue code 8 takes its unit from this array by DUNI: DUNI 1 gives "metres", DUNI 0
        ' gives the code text "1", and DUNI above 4 raises IndexOutOfRangeException.
        AtrValue(89) = New String() {"1", "metres", "fathoms and feet", "feet", "fathoms and fractions"}

        AtrValue(90) = New String() {"7"}
        AtrValue(91) = New String() {"0"}
        AtrValue(92) = New String() {"1", "light shown without change of character", "daytime light", "fog light", "night light"}

        AtrValue(93) = New String() {"1", "within the range of depth of the surruounding area", "shoaler than the range of depth of the surrounding", _
                         "deeper than the range of depth of the surrounding"}

        AtrValue(94) = New String() {"2", vbNullString, "harbour-master's office", "custom office", "health office", "hospital", "post office", _
                             "hotel", "railway station", "police station", "water-police station", "pilot office", "pilot lookout", _
                             "bank office", "headquarters for district control", "transit shed/warehouse", "factory", "power station", "administrative", _
                             "education facility", "church", "chapel", "temple", "pagoda", "shinto shrine", "buddhist temple", "mosque", _
                             "marabout", "lookout", "communication", "television", "radio", "radar", "light support", "microwave", "cooling", _
                             "observation", "timeball", "clock", "control", "airship mooring", "stadium", "bus station"}


        AtrValue(95) = New String() {"7"}
        ' Unit source for code 7, indexed by HUNI: 1 gives "metres", 2 gives "feet", 0 gives the
        ' code text "1", and anything above 2 raises IndexOutOfRangeException.
        AtrValue(96) = New String() {"1", "metres", "feet"}


        AtrValue(97) = New String() {"7"}
        AtrValue(98) = New String() {"7"}
        AtrValue(99) = New String() {"7"}
        AtrValue(100) = New String() {"7"}
        AtrValue(101) = New String() {"7"}
        AtrValue(102) = New String() {"0"}
        AtrValue(103) = New String() {"1", "international", "national", "national sub-division"}


        AtrValue(104) = New String() {"1", "centre justified", "right justified", "left justified"}

        AtrValue(105) = New String() {"1", "bottom justified", "centre justified", "top justified"}

        AtrValue(106) = New String() {"0"}

        AtrValue(107) = New String() {"1", "fixed", "flashing", "long-flashing", "quick-flashing", "very quick-flashing", "ultra quick-flashing", "isophased", _
                            "occulting", "interrupted quick-flashing", "interrupted very quick-flashing", "interrupted ultra quick-flashing", _
                            "morse", "fixed and flashing", "flashing and long flashing", "occulting and flashing", "fixed and long flashing", _
                            "occulting alternating", "long-flash alternating", "flash alternating", vbNullString, vbNullString, vbNullString, vbNullString, vbNullString, _
                            "quick-flash plus long-flash", "very quick-flash plus long-flash", "ultra quick-flash plus long-flash", "alternating (continuous)", "fixed and alternating flashing"}

        AtrValue(108) = New String() {"2", "high intensity", "low intensity", "faint", "intensified", "unintensified", "visibility deliberately restricted", _
                             "obscured", "partially obscured"}

        ' The placeholders keep values 3 to 8 open, so "no system" is value 9 and "other system"
        ' is value 10.
        AtrValue(109) = New String() {"1", "IALA A", "IALA B", vbNullString, vbNullString, vbNullString, vbNullString, vbNullString, vbNullString, "no system", "other system"}

        AtrValue(110) = New String() {"0"}
        AtrValue(111) = New String() {"0"}
        AtrValue(112) = New String() {"2", "masonry", "concreted", "loose boulders", "hard surfaced", "unsurfaced", "wooden", "metal", _
                              "glass reinforced plastic (GRP)", "painted"}

        AtrValue(113) = New String() {"2", "mud", "clay", "silt", "sand", "stone", "gravel", "pebbles", "cobbles", "rock", vbNullString, _
                            "lava", vbNullString, vbNullString, "coral", vbNullString, vbNullString, "shells", "boulder"}

        AtrValue(114) = New String() {"2", "fine", "medium", "coarse", "broken", "sticky", "soft", "stiff", "volcanic", _
                             "calcareous", "hard"}

        AtrValue(115) = New String() {"3"}
        AtrValue(116) = New String() {"0"}
        AtrValue(117) = New String() {"6"}

        AtrValue(118) = New String() {"4"}

        AtrValue(119) = New String() {"4"}

        ' Code 9: the raw text, trimmed of spaces, with no "Unknown" in place of an empty value.
        AtrValue(120) = New String() {"9"}

        AtrValue(121) = New String() {"0"}
        AtrValue(122) = New String() {"0"}

        AtrValue(123) = New String() {"2", "oil", "gas", "water", "stone", "coal", "ore", "chemicals", "drinking water", "milk", _
                             "bauxite", "coke", "iron ingots", "salt", "sand", "timber", "sawdust/wood chips", "scrap metal", "liquified natural gas (LNG)", _
                             "liquified petroleum gas (LPG)", "wine", "cement", "grain"}

        AtrValue(124) = New String() {"0"}
        AtrValue(125) = New String() {"2", "depth known", "depth or least depth unknown", "doubtful sounding", "unreliable sounding", "no bottom found at value shown", _
                             "least depth known", "least depth unknown, safe clearance at value shown", "value reported (not surveyed)", _
                             "value reported (not confirmed)", "maintained depth", "not regularly maintained"}
        AtrValue(126) = New String() {"0"}
        AtrValue(127) = New String() {"7"}
        AtrValue(128) = New String() {"3"}
        AtrValue(129) = New String() {"0"}
        AtrValue(130) = New String() {"0"}
        AtrValue(131) = New String() {"2", "anchoring prohibited", "anchoring restricted", "fishing prohibited", "fishing restricted", "trawling prohibited", _
                            "trawling restricted", "entry prohibited", "entry restricted", "dredging prohibited", "dredging restricted", "diving prohibited", _
                            "diving restricted", "no wake", "area to be avoided", "construction prohibited", "discharging prohibited", _
                            "discharging restricted", "industrial or mineral exploration/development proh", "industrial or mineral exploration/development rest", _
                            "drilling prohibited", "drilling restricted", "removal of historical artifacts prohibited", _
                            "cargo transhipment (lightering) prohibited", "dragging prohibited", "stopping prohibited", "landing prohibited", _
                            "speed restricted"}
        AtrValue(132) = New String() {"0"}
        AtrValue(133) = New String() {"0"}
        AtrValue(134) = New String() {"0"}
        AtrValue(135) = New String() {"0"}
        ' Code 6: the value prints as degrees with three integer places, e.g. "45" as "045°".
        AtrValue(136) = New String() {"6"}
        AtrValue(137) = New String() {"6"}
        AtrValue(138) = New String() {"0"}

        AtrValue(139) = New String() {"0"}
        AtrValue(140) = New String() {"1", "automatically", "by wave action", "by hand", "by wind"}

        AtrValue(141) = New String() {"0"}
        AtrValue(142) = New String() {"0"}

        AtrValue(143) = New String() {"0"}

        AtrValue(144) = New String() {"8"}

        AtrValue(145) = New String() {"7"}
        AtrValue(146) = New String() {"7"}

        AtrValue(147) = New String() {"3"}

        AtrValue(148) = New String() {"0"}

        AtrValue(149) = New String() {"2", "permanent", "occasional", "recommended", "not in use", "periodic/intermittent", "reserved", "temporary", _
                             "private", "mandatory", "destroyed/ruined", "extinguished", "illuminated", "historic", "public", _
                             "synchronized", "watched", "un-watched", "existence doubtful"}

        AtrValue(150) = New String() {"0"}
        AtrValue(151) = New String() {"3"}
        AtrValue(152) = New String() {"3"}


        AtrValue(153) = New String() {"2", "reconnaissance/sketch survey", "controlled survey", vbNullString, "examination survey", "passage survey", "remotely sensed"}


        AtrValue(154) = New String() {"0"}
        AtrValue(155) = New String() {"0"}

        AtrValue(156) = New String() {"2", "found by echo-sounder", "found by side scan sonar", "found by multi-beam", "found by diver", "found by lead-line", _
                             "swept by wire-drag", "found by laser", "swept by vertical acoustic system", "found by electromagnetic sensor", _
                             "photogrammetry", "satellite imagery", "found by levelling", "swept by side-scan sonar", "computer generated"}

        AtrValue(157) = New String() {"0"}
        AtrValue(158) = New String() {"9"}
        AtrValue(159) = New String() {"0"}
        AtrValue(160) = New String() {"0"}
        ' The element count limits the valid values: this array accepts only 1 and 2, and 3 or
        ' more raises IndexOutOfRangeException in GetAtrValue.
        AtrValue(161) = New String() {"1", "better than 0.1 m and 10 minutes", "worse than 0.1 m or 10 minutes"}
        AtrValue(162) = New String() {"0"}
        AtrValue(163) = New String() {"1", "simplified harmonic method of tidal prediction", "full harmonic method of tidal prediction", _
                            "time and height difference non-harmonic method"}
        AtrValue(164) = New String() {"0"}
        AtrValue(165) = New String() {"0"}

        AtrValue(166) = New String() {"0"}
        AtrValue(167) = New String() {"0"}
        ' Code 5: a yyyymmdd date with a time part, of which GetAtrValue shows only the date.
        AtrValue(168) = New String() {"5"}
        AtrValue(169) = New String() {"5"}
        AtrValue(170) = New String() {"1", "darkest blue", "medium blue", "lightest blue"}

        AtrValue(171) = New String() {"1", "cone, point up", "cone, point down", "sphere", "2 spheres", "cylinder (can)", "board", "x-shape (St Andrew's cross)", _
                             "upright cross (St George's cross)", "cube, point up", "2 cones, point to point", "2 cones, base to base", "rhombus (diamond)", _
                             "2 cones (points upward)", "2 cones (points downward)", "besom, point up (broom or perch)", _
                             "besom, point down (broom or perch)", "flag", "sphere over rhombus", "square", "rectangle, horizontal", _
                             "rectangle, vertical", "trapezium, up", "trapezium, down", "triangle, point up", "triangle, point down", _
                             "circle", "two upright crosses (one over the other)", "T-shape", "triangle pointing up over a circle", "upright cross over a circle", _
                             "rhombus over a circle", "circle over a triangle pointing up", "other shape (see INFORM)"}

        AtrValue(172) = New String() {"1", "inbound", "outbound", "one-way", "two-way"}

        AtrValue(173) = New String() {"0"}
        AtrValue(174) = New String() {"8"}
        AtrValue(175) = New String() {"0"}
        AtrValue(176) = New String() {"0"}
        AtrValue(177) = New String() {"0"}
        AtrValue(178) = New String() {"0"}
        AtrValue(179) = New String() {"8"}
        AtrValue(180) = New String() {"7"}
        AtrValue(181) = New String() {"7"}
        AtrValue(182) = New String() {"7"}
        AtrValue(183) = New String() {"7"}

        AtrValue(184) = New String() {"7"}

        AtrValue(185) = New String() {"1", "Mean low water springs", "Mean lower low water springs", "Mean sea level", _
            "Lowest low water", "Mean low water", "Lowest low water springs", "Approximate mean low water springs", _
            "Indian spring low water", "Low water springs", "Approximate lowest astronomical tide", _
            "Nearly lowest low water", "Mean lower low water", "Low water", "Approximate mean low water", _
            "Approximate mean lower low water", "Mean high water", "Mean high water springs", "High water", _
            "Approximate mean sea level", "High water springs", "Mean higher high water", "Equinoctial spring low water", _
            "Lowest astronomical tide", "Local datum", "International Great Lakes Datum 1985", "Mean water level", _
            "Lower low water large tide", "Higher high water large tide", "Nearly highest high water", _
            "Highest astronomical tide (HAT)"}
        AtrValue(186) = New String() {"7"}
        AtrValue(187) = New String() {"1", "partly submerged at high water", "always dry", "always under water/submerged", "covers and uncovers", _
            "awash", "subject to inundation or flooding", "floating"}
        AtrValue(188) = New String() {"1", "flood stream", "ebb stream", "Other tidal flow"}
        AtrValue(189) = New String() {"1", "metres", "degrees of arc", "millimeters", "feet", "cables"}

        ' Value n picks element n, so 1 gives "WGS 72" and 2 gives "WGS 84".
        AtrValue(400) = New String() {"1", "WGS 72", "WGS 84", "European 1950", "Potsdam Datum", "Adindan", "Afgooye", "Ain el Abd 1970", _
                            "Anna 1 Astro 1965", "Antigua Island Astro 1943", "Arc 1950", "Arc 1960", "Ascension Island 1958", "Astro beacon ""E"" 1945", _
                            "Astro DOS 71/4", "Astro Tern Island (FRIG) 1961", "Astronomical Station 1952", "Australian Geodetic 1966", _
                            "Australian Geodetic 1984", "Ayabelle Lighthouse", "Bellevue (IGN)", "Bermuda 1957", "Bissau", "Bogota Observatory", _
                            "Bukit Rimpah", "Camp Area Astro", "Campo Inchauspe 1969", "Canton Astro 1966", "Cape", "Cape Canaveral", "Carthage", _
                            "Chatam Island Astro 1971", "Chua Astro", "Corrego Alegre", "Dabola", "Djakarta (Batavia)", "DOS 1968", _
                            "Easter Island 1967", "European 1979", "Fort Thomas 1955", "Gan 1970", "Geodetic Datum 1949", "Graciosa Base SW 1948", _
                            "Guam 1963", "Gunung Segara", "GUX 1 Astro", "Herat North", "Hjorsey 1955", "Hong Kong 1963", "Hu-Tzu-Shan", "Indian", _
                            "Indian 1954", "Indian 1975", "Ireland 1965", "ISTS 061 Astro 1968", "ISTS 073 Astro 1969", "Johnston Island 1961", _
                            "Kandawala", "Kerguelen Island 1949", "Kertau 1948", "Kusaie Astro 1951", "L. C. 5 Astro 1961", "Leigon", "Liberia 1964", _
                            "Luzon", "Mahe 1971", "Massawa", "Merchich", "Midway Astro 1961", "Minna", "Montserrat Island Astro 1958", "M=Poraloko", _
                            "Nahrwan", "Naparima, BWI", "North American 1927", "North American 1983", "Observatorio Meteorologico 1939", _
                            "Old Egyptian 1907", "Old Hawaiian", "Oman", "Ordnance Survey of Great Britain 1936", "Pico de las Nieves", _
                            "Pitcairn Astro 1967", "Point 58", "Pointe Noire 1948", "Porto Santo 1936", "Provisional South American 1956", _
                            "Provisional South Chilean 1963 (also known as Hito", "Puerto Rico", "Qatar national", "Qornoq", "Reunion", _
                            "Rome 1940", "Santo (DOS) 1965", "Sao Braz", "Sapper Hill 1943", "Schwarzeck", "Selvagem Grande 1938", _
                            "South American 1969", "South Asia", "Tananarive Observatory 1925", "Timbalai 1948", "Tokyo", "Tristan Astro 1968", _
                            "Viti Levu 1916", "Wake-Eniwetok 1960", "Wake Island Astro 1952", "Yacare", "Zanderij", "American Samoa 1962", _
                            "Deception Island", "Indian 1960", "Indonesian 1974", "North Sahara 1959", "Pulkovo 1942", _
                            "S-42 (Pulkovo 1942)", "S-JYSK", "Voirol 1950", "Average Terrestrial System 1977", _
                            "Compensation Geodesique du Quebec 1977", "Finnish (KKJ)", "Ordnance Survey of Ireland", "Revised Kertau", _
                            "Revised Nahrwan", "GGRS 76 (Greece)", "Nouvelle Triangulation de France", "RT 90 (Sweden)", _
                            "Geocentric Datum of Australia (GDA)", _
                            "BJZ54 (A954 Beijing Coordinates)", "Modified BJZ54", "GDZ80", "Local datum"}
        AtrValue(401) = New String() {"0"}
        ' Eleven labels, so values 1 to 11 are valid.
        AtrValue(402) = New String() {"1", "surveyed", "unsurveyed", "inadequately surveyed", "approximate", "position doubtful", "unreliable", _
                            "reported (not surveyed)", "reported (not confirmed)", "estimated", "precisely known", "calculated"}

    End Sub

    ''' <summary>
    ''' Returns the length of one degree of longitude, in metres, at the latitude given in degrees
    ''' as the argument, from a cosine series in φ, 3φ and 5φ. Only cosines of the argument are
    ''' used, so −60 and 60 give the same value.
    ''' </summary>
    Public Function LonLen(ByVal Lon As Double) As Double
        Dim d As Double = Lon * Math.PI / 180
        ' At 0: 111412.84 − 93.5 + 0.118 = 111319.458. At 60: cos 60° = 0.5 and cos 180° = −1, so
        ' the sum is 55706.42 + 93.5 + 0.059 ≈ 55799.98.
        Return 111412.84 * Math.Cos(d) - 93.5 * Math.Cos(3 * d) + 0.118 * Math.Cos(5 * d)
    End Function

    ''' <summary>
    ''' Returns the length of one degree of latitude in metres at latitude Lat in degrees; the
    ''' series is even in Lat, so north and south give the same value.
    ''' </summary>
    Public Function LatLen(ByVal Lat As Double) As Double
        Dim d As Double = Lat * Math.PI / 180
        ' At 0: 111132.92 − 559.82 + 1.175 − 0.0023 ≈ 110574.27. At 90, cos 180° and cos 540° are
        ' −1, giving 111132.92 + 559.82 + 1.175 + 0.0023 ≈ 111693.92, so a degree grows towards
        ' the poles.
        Return 111132.92 - 559.82 * Math.Cos(2 * d) + 1.175 * Math.Cos(4 * d) - 0.0023 * Math.Cos(6 * d)
    End Function

    ''' <summary>
    ''' Writes the initial great-circle bearing from the first point to the second through ByRef az,
    ''' in degrees: 0 points towards increasing latitude and 90 towards increasing longitude at the
    ''' equator. Dist receives the central angle in radians times 3440. Inputs are decimal degrees,
    ''' and both outputs are assigned on every call.
    ''' </summary>
    Public Sub Azimuth(ByRef az As Double, ByRef Dist As Double, ByVal Fr_Lat As Double, ByVal Fr_Lon As Double, ByVal To_Lat As Double, ByVal To_lon As Double)

        'Assumes input has been converted from degree format
        '  to decimal degree format
        Dim acosarg As Double
        Dim cosd As Double
        Dim lat1rad, lat2rad, dlonrad As Double
        Dim cosb As Double
        ' A Single, so the factor keeps only about seven significant digits. The same value
        ' converts the inputs to radians and, at the end, converts az back to degrees.
        Const dpr As Single = CSng(Math.PI / 180)            'Degrees-radians conversion factor
        '
        '***************************************************
        'Calculate distance
        lat1rad = Fr_Lat * dpr
        lat2rad = To_Lat * dpr
        ' Not normalized: only the cosine and sine of this difference are used, so a raw
        ' difference of +350 behaves like −10, a target on the other side.
        dlonrad = (To_lon - Fr_Lon) * dpr
        ' Spherical law of cosines: acosarg is the cosine of the central angle, e.g. cos 1° ≈
        ' 0.99985 for (0,0) to (1,0).
        acosarg = (Math.Cos(lat1rad) * Math.Cos(lat2rad) * Math.Cos(dlonrad) _
                   + Math.Sin(lat1rad) * Math.Sin(lat2rad))
        ' cosd holds the central angle itself, not a cosine. Atan(Sqrt(1 - x²) / x) equals Acos(x)
        ' for x > 0 and Acos(x) - π for x < 0, and the next line corrects the second case. At x =
        ' 0 the division gives +Infinity and Atan returns π/2, so no exception is raised. Rounding
        ' can put x just past 1 (identical points), so the square root is taken of no less than 0.
        cosd = Math.Atan(Math.Sqrt(Math.Max(0, 1 - acosarg * acosarg)) / acosarg)
        If acosarg < 0 Then cosd = Math.PI + cosd
        ' A 1° arc, 0.0174533 rad, gives about 60.04, and antipodal points (acosarg −1, so cosd π)
        ' give about 10807.
        Dist = 3440 * cosd
        '***************************************************
        'Calculate azimuth
        cosb = Math.Sin(lat2rad) - Math.Cos(cosd) * Math.Sin(lat1rad)
        ' For coincident points on the equator, e.g. (0,0) to (0,0), cosd is exactly 0, so this
        ' divides 0 by 0. cosb becomes NaN, every later step keeps it, and az comes back NaN while
        ' Dist is 0.
        cosb = cosb / Math.Sin(cosd) / Math.Cos(lat1rad)

        Try
            ' Same Atan form of Acos as for the distance. cosb = 0 gives +Infinity inside Atan and
            ' so π/2, a due east or west bearing; a due north or south target puts cosb at ±1 or
            ' just past it.
            az = Math.Atan(Math.Sqrt(Math.Max(0, 1 - cosb * cosb)) / cosb)
        Catch ex As Exception
            az = 0
        End Try

        ' Results for cosb < 0, which Atan gives as negative, are moved into 0..π.
        If cosb < 0 Then az = az + Math.PI
        ' The Atan steps give only 0 to π, the half towards increasing longitude; a negative sine
        ' of the longitude difference mirrors the result into the other half. For (0,0) to (0,1):
        ' cosb is 0, az is π/2, the sine is positive, and the result is about 90. For (0,−1): az
        ' is the same π/2, but the sine is negative, so 2π − π/2 gives about 270.
        If (Math.Sin(dlonrad)) < 0 Then az = 2 * Math.PI - az
        ' Due north, (0,0) to (1,0), gives cosb 1 and az 0.
        az = az / dpr
    End Sub

    ''' <summary>
    ''' Turns the raw value ATVL of attribute ATTL into display text according to the format code in
    ''' AtrValue(ATTL)(0). AtrValueInit must have run, and ATTL must be a filled slot (1 to 189 or
    ''' 400 to 402), or reading element 0 raises NullReferenceException; codes 7 and 8 also read the
    ''' module's HUNI and DUNI. IIf evaluates all its arguments, so a lookup inside an IIf runs even
    ''' when ATVL is empty and the result is "Unknown".
    ''' </summary>
    Public Function GetAtrValue(ByVal ATTL As Integer, ByVal ATVL As String) As String

        Dim mon, day As Integer
        Dim t, c As String
        Dim D1, D2 As Date

        ' Every filled slot holds a code from "0" to "9", and each code has its own Case, so no
        ' entry that AtrValueInit writes reaches Case Else.
        Select Case CInt(AtrValue(ATTL)(0))           ' Code Number

            Case 0              ' free format
                ' Because IIf evaluates both branches, CO(ATVL) is evaluated for every code 0
                ' attribute, though its result is used only when ATTL is 0. VB compares Nothing
                ' equal to "", so both empty text and Nothing become "Unknown".
                t = IIf(ATTL = 0, CO(ATVL), ATVL)
                Return IIf(t = "", "Unknown", t)

            Case 1              ' Only value in ATVL
                ' Val reads the leading number, so ATTL 89 with "1" gives "metres". An empty ATVL
                ' still evaluates element Val("") = 0, the code text, before "Unknown" is chosen.
                ' A value past the array's end raises IndexOutOfRangeException, and a placeholder
                ' returns Nothing.
                Return IIf(ATVL = "", "Unknown", AtrValue(ATTL)(Val(ATVL)))

            Case 2 ' multiple codes
                ' An empty ATVL returns here before Split, so the Substring below never sees an
                ' empty ATVL.
                If ATVL = "" Then Return "Unknown"
                t = ""
                ' Split keeps empty pieces, so "1,,3" or a trailing comma yields an empty item,
                ' which is skipped below. Other items go through CInt, which throws on non-numeric
                ' text, and index the label array directly.
                For Each v As String In Split(ATVL, ",")
                    If v = "" Then Continue For
                    t += ", " + AtrValue(ATTL)(CInt(v))
                Next
                ' Each item was added as ", label", so this drops just the first comma: ATTL 75
                ' with "1,3" builds ", white, red" and returns " white, red", which still starts
                ' with a space. If every item was empty, t is "" and Substring(1) raises
                ' ArgumentOutOfRangeException.
                t = t.Substring(1)
                Return t

            Case 3           ' Date mm/dd/yyyy   ??? Country dependant ???
                ' The code reads yyyymmdd: characters 1–4 are the year, 5–6 the month and 7–8 the
                ' day. A month or day of 00 becomes 1, so "20050000" gives 1 January 2005 in the
                ' current culture's short date form. Text shorter than eight characters, or
                ' non-digits, makes CInt throw.
                mon = CInt(Mid(ATVL, 5, 2))
                day = CInt(Mid(ATVL, 7, 2))
                If mon = 0 Then mon = 1
                If day = 0 Then day = 1
                ' New Date also rejects impossible dates, so "20050231" raises
                ' ArgumentOutOfRangeException.
                D1 = New Date(CInt(Mid(ATVL, 1, 4)), mon, day)
                Return D1.ToShortDateString()

            Case 4           ' format [2CD4]  Month Name Year (mmyyyy)
                ' Values longer than six characters are cut to characters 3 to 8, and
                ' four-character values get "00" appended, so "--03" becomes "--0300". The month
                ' is then characters 3–4 and the day 5–6: "--0315" gives the culture's name for
                ' March plus " 15", and "--0300" gives the name alone. Month 00 indexes MonthNames
                ' at −1 and throws.
                If Len(ATVL) > 6 Then ATVL = Mid(ATVL, 3, 6)  ' if [] skip to number
                If Len(ATVL) = 4 Then ATVL += "00"        ' Add following zero's 
                mon = CInt(Mid(ATVL, 3, 2))
                day = 0
                If Len(ATVL) = 6 Then day = CInt(Mid(ATVL, 5, 2))
                ' MonthNames holds 13 entries with the last one empty, so month 13 returns an
                ' empty name and month 14 or more throws.
                c = System.Globalization.DateTimeFormatInfo.CurrentInfo.MonthNames(mon - 1)
                If day > 0 Then c += " " + day.ToString
                Return c

            Case 5           ' DateTime dd/mm/yyyy hh:nn:ss  ( ??? Country dependand ???)
                ' Same yyyymmdd reading as code 3, then hour, minute and second from characters
                ' 10–11, 12–13 and 14–15, skipping character 9: "20050615T143000" builds 15 June
                ' 2005 14:30:00. Only the short date is returned, so the Date constructor checks
                ' the time (an hour of 25 throws) but the time is not shown.
                mon = CInt(Mid(ATVL, 5, 2))
                day = CInt(Mid(ATVL, 7, 2))
                If day = 0 Then day = 1
                If mon = 0 Then mon = 1
                D2 = New Date(CInt(Mid(ATVL, 1, 4)), mon, day, CInt(Mid(ATVL, 10, 2)), CInt(Mid(ATVL, 12, 2)), CInt(Mid(ATVL, 14, 2)))
                Return D2.ToShortDateString

            Case 6           ' Degree (0...360) 
                ' Val, then a format of three integer places, one optional decimal and a literal
                ' degree sign: "7.5" gives "007.5°" and "270" gives "270°". Val returns 0 for text
                ' with no leading number, so "abc" shows "000°".
                Return IIf(ATVL = "", "Unknown", String.Format("{0:000.#\°}", Val(ATVL)))

            Case 7           ' depth in meters
                ' With HUNI 1, "12" gives "12 metres". Because of IIf, the unit lookup runs even
                ' for an empty ATVL, so a HUNI above 2 throws either way.
                Return IIf(ATVL = "", "Unknown", ATVL + " " + AtrValue(96)(HUNI))

            Case 8           ' Depth in meter, feet or faadom
                ' Same with DUNI and AtrValue(89): DUNI 3 turns "40" into "40 feet".
                Return IIf(ATVL = "", "Unknown", ATVL + " " + AtrValue(89)(DUNI))
            Case 9
                ' VB's Trim removes only spaces, and an empty value stays empty instead of
                ' becoming "Unknown".
                Return Trim(ATVL)
            Case Else
                Return IIf(ATVL = "", "Unknown", ATVL)

        End Select
    End Function
End Module
