''' <summary>
''' Shows a read-only text report of the loaded data set's header records when the form loads, or
''' closes at once if no data set is loaded. The report lists, in order, the open file name, the
''' catalogue directory entry at CATDPtr, every DSID record, the structure counts from the first
''' DSID, and the parameters from the first DSPM. Coded parameter values are turned into text
''' through AtrValue tables, and the other codes through inline IIf chains.
''' </summary>
Public Class frmMapInf

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub FrmMapInf_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Checking DSIDs first and leaving with Exit Sub after Close keeps the rest of the handler
        ' from indexing arrays that are not loaded; Close does not stop the code that follows it.
        If DSIDs Is Nothing Then
            MsgBox("Data Set Not Loaded.")
            Me.Close()
            Exit Sub
        End If

        With TextBox1
            .Text = "File Name: " & encstart.txtDATFile.Text & vbCrLf

            .AppendText(vbCrLf)
            .AppendText("Catalogue Directory -" & vbCrLf)
            ' Only the record name "CD" gets a readable label; any other name is shown alone.
            .AppendText("Record name: " & CATDs(CATDPtr).RCNM & _
                IIf(CATDs(CATDPtr).RCNM = "CD", " Catalogue Directory", "") & vbCrLf)
            .AppendText("Record identification number: " & CATDs(CATDPtr).RCID & vbCrLf)
            .AppendText("File name: " & CATDs(CATDPtr).FILE & vbCrLf)
            .AppendText("File long name: " & CATDs(CATDPtr).LFIL & vbCrLf)
            .AppendText("Volume: " & CATDs(CATDPtr).VOLM & vbCrLf)
            .AppendText("Implementation: " & CATDs(CATDPtr).IMPL & vbCrLf)
            .AppendText("Southernmost latitude: " & CATDs(CATDPtr).SLAT & vbCrLf)
            .AppendText("Westernmost longitude: " & CATDs(CATDPtr).WLON & vbCrLf)
            .AppendText("Northernmost latitude: " & CATDs(CATDPtr).NLAT & vbCrLf)
            .AppendText("Easternmost longitude: " & CATDs(CATDPtr).ELON & vbCrLf)
            .AppendText("CRC: " & CATDs(CATDPtr).CRCS & vbCrLf)
            .AppendText("Comment: " & CATDs(CATDPtr).COMT & vbCrLf)

            .AppendText(vbCrLf)

            Dim thisDSID As DSID
            For Each thisDSID In DSIDs

                ' The header labels each set by its PROF value, which is also printed again below
                ' as the application profile.
                .AppendText("Data Set Identification - Set " & thisDSID.PROF & vbCrLf)
                .AppendText("Echange Purpose : " & thisDSID.EXPP & vbCrLf)
                ' Codes 1 to 5 map to named usages, and every other value, including 0 or 6, falls
                ' through to "Berthing"; for example, INTU = 4 prints "4 (Approach)".
                .AppendText("Intended Usage : " & thisDSID.INTU & " (" & _
                    IIf(thisDSID.INTU = 1, "Overview", _
                        IIf(thisDSID.INTU = 2, "General", _
                                IIf(thisDSID.INTU = 3, "Coastal", _
                                        IIf(thisDSID.INTU = 4, "Approach", _
                                                IIf(thisDSID.INTU = 5, "Harbour", "Berthing"))))) & _
            ")" & vbCrLf)
                .AppendText("Data Set Name : " & thisDSID.DSNM & vbCrLf)
                .AppendText("Edition Number : " & thisDSID.EDTN & vbCrLf)
                .AppendText("Update Number : " & thisDSID.UPDN & vbCrLf)
                .AppendText("Update Application Date : " & thisDSID.UADT & vbCrLf)
                .AppendText("Issue Date : " & thisDSID.ISDT & vbCrLf)
                .AppendText("Edition Number of S-57 : " & thisDSID.STED & vbCrLf)
                .AppendText("Product Specification : " & thisDSID.PRSP & vbCrLf)
                .AppendText("Product Specification Description : " & thisDSID.PSDN & vbCrLf)
                .AppendText("Product Specification Edition Number : " & thisDSID.PRED & vbCrLf)
                .AppendText("Application Profile Identification : " & thisDSID.PROF & vbCrLf)
                .AppendText("Producing Agency : " & thisDSID.AGEN & vbCrLf)
                .AppendText("Comment : " & thisDSID.COMT & vbCrLf)
                .AppendText(vbCrLf)

            Next

            ' Structure counts and lexical levels are read only from the first DSID, even when the
            ' loop above printed several sets.
            .AppendText("Data Set Structure -" & vbCrLf)
            .AppendText("ATTF Lexical Level : " & DSIDs(0).DSSIAALL & vbCrLf)
            .AppendText("NATF Lexical Level : " & DSIDs(0).DSSINALL & vbCrLf)
            .AppendText("Number of Meta Records : " & DSIDs(0).DSSINOMR & vbCrLf)
            .AppendText("Number of Cartographic Records : " & DSIDs(0).DSSINOCR & vbCrLf)
            .AppendText("Number of Geo Records : " & DSIDs(0).DSSINOGR & vbCrLf)
            .AppendText("Number of Collection Records : " & DSIDs(0).DSSINOLR & vbCrLf)
            .AppendText("Number of Isolated Nodes : " & DSIDs(0).DSSINOIN & vbCrLf)
            .AppendText("Number of Connected Nodes : " & DSIDs(0).DSSINOCN & vbCrLf)
            .AppendText("Number of Edge Records : " & DSIDs(0).DSSINOED & vbCrLf)
            .AppendText("Number of Face Records : " & DSIDs(0).DSSINOFA & vbCrLf)

            .AppendText(vbCrLf)
            .AppendText("Data Set Parameters -" & vbCrLf)
            ' Each coded parameter indexes the AtrValue table selected by the first number, so
            ' HDAT picks an entry of AtrValue(400), and both vertical and sounding datums use
            ' AtrValue(185).
            .AppendText("Horizontal geodetic datum : " & AtrValue(400)(DSPMs(0).HDAT) & vbCrLf)
            .AppendText("Vertical datum : " & AtrValue(185)(DSPMs(0).VDAT) & vbCrLf)
            .AppendText("Sounding datum : " & AtrValue(185)(DSPMs(0).SDAT) & vbCrLf)
            ' CSCL is printed as the scale denominator, so a value of 50000 reads "1:50000".
            .AppendText("Compilation scale of data : 1:" & DSPMs(0).CSCL & vbCrLf)
            .AppendText("Units of depth measurement : " & AtrValue(89)(DSPMs(0).DUNI) & vbCrLf)
            .AppendText("Units of height measurement : " & AtrValue(96)(DSPMs(0).HUNI) & vbCrLf)
            .AppendText("Units of positional accuracy : " & AtrValue(189)(DSPMs(0).PUNI) & vbCrLf)
            ' Only 1 and 2 are named; any other code is reported as chart or map units.
            .AppendText("Coordinate units : " & IIf(DSPMs(0).COUN = 1, "Latitude/Longitude", _
                    IIf(DSPMs(0).COUN = 2, "Easting/Northing", "Units on the chart/map")) & vbCrLf)
            .AppendText("Coordinate multiplication factor : " & DSPMs(0).COMF & vbCrLf)
            .AppendText("3d (sounding) multiplication factor : " & DSPMs(0).SOMF & vbCrLf)
            .AppendText("Comment : " & DSPMs(0).COMT & vbCrLf)
            .SelectedText = ""
        End With

    End Sub

End Class
