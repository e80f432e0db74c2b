Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports System.Drawing.Imaging
Partial Public Class frmEncStart

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private DDRLeader() As String
    Private DDRDir As New List(Of Directory)    'Data field tag/length/offset table
    Private DDRTagList() As String
    Private DDRs() As String
    Private DRFmt As New List(Of DR)
    Private fldNames() As String
    Private flds() As String
    Private InitDir As String
    Private curPtr As Integer
    Private Const FT As Char = ChrW(30)     'Field terminator
    Private Const UT As Char = ChrW(31)     'Unit terminator

    Private Sub frmEncStart_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save the window location settings
        My.Settings.Save()
    End Sub
    Private Sub frmEncStart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ENC/S57 Viewer"
        ColourTableInit()
        ObjTableInit()
        ObjListInit()
        ObjIconInit()
        AtrValueInit()
    End Sub
    Private Sub Process(ByVal F As String)
        'If this is an add, we DO not need the catalogue record for THIS file, but we do need
        'it for the first file otherwise we can't display the first file!
        'This count is the up to date, or prior version record count in the main list.
        'When processing a new edition, we initially amalgamate all the records in the new
        'edition before applying these to the previous edition. We first re-load the previous
        'record set to ensure that the data is in the correct state for the amalgamated data
        'to be applied.
        'Process is to ...
        'Open the catalog
        'Identify the LAST license and last edition of that license.
        'Load All records for that last edition.

        'Load all the update records and split them into VRID, FRID, ATTV, ATTF, etc blocks
        'Separate the FRID records into SPAS, LSPAS and ATTF & NATF groups

        'ReLoad the most recent edition - which we have by now deleted or deleted
        'Apply the update records.

        'in a new edition, delete all those that are deleted and re-enter
        'all those that have since been inserted.
        'Update those records where updates are applicable.

        'If we are adding a file, we have to keep the old set.
        If Not Adding Then
            'Only initialize these tables if we are processing a new Dataset.
            'We keep them if we are adding a file.
            ' object initialisations
            CATDs = New cCATD
            DSIDs = New cDSID
            DSPMs = New cDSPM
            FRIDs = New cFRID
            VRIDs = New cVRID
            ht = New Hashtable(1000)
            fht = New Hashtable(1000)
            fpt = New Hashtable(1000)
        End If

        'Load the record file, building up a collection of records of each type.
        'First build up the details of the update to be ignored.  
        lblStatus.Text = "Loading Database Definition ..."
        Application.DoEvents()

        Dim CATD As CATD
        Dim DSPM As DSPM
        Dim FRID As FRID
        Dim FRID2 As FRID
        Dim VRID As VRID
        Dim VRID1 As VRID
        Dim Rcrd As Long
        Dim VR1c As Integer, Fr1c As Integer
        Dim i As Integer, j As Integer
        Dim k As Integer, l As Integer

        'Open the selected binary file.
        Dim fs As IO.Stream = File.Open(F, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Dim br As New IO.BinaryReader(fs, System.Text.Encoding.ASCII)

        With ProgressBar1
            .Minimum = 0
            .Maximum = br.BaseStream.Length + 1
        End With

        'Load the header data file.
        LoadDDR(br, DDRDir)
        Rcrd = DDRLeader(0)   'This field constains the Base Address field of the leader. i.e. recl+DDR size
        ProgressBar1.Value = Rcrd

        Do
            Rcrd += LoadDR(br, Rcrd)            'Add the nrumber of bytes read to the base address and load a data record
            br.BaseStream.Seek(Rcrd, SeekOrigin.Begin)
            ProgressBar1.Value = Rcrd
        Loop While br.PeekChar() <> -1                   'Run until the end of the file
        fs.Close()
        br.Close()

        'Load the catalog file for THIS dataset volume 0 only
        'This should be done after each update, incase there is a more recent update in the same category
        'and if this is not an update
        If Not Adding Then
            lblStatus.Text = "Re-Loading Catalogue data..."
            Application.DoEvents()
            F = txtCatalog.Text
            'Open the selected binary file.
            fs = File.Open(F, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            br = New IO.BinaryReader(fs, System.Text.Encoding.ASCII)

            With ProgressBar1
                .Minimum = 0
                .Maximum = br.BaseStream.Length + 1
            End With

            'Load the header data file.
            LoadDDR(br, DDRDir)
            Rcrd = CInt(DDRLeader(0))   'This field constains the Base Address field of the leader. i.e. recl+DDR size
            ProgressBar1.Value = Rcrd

            Do
                Rcrd += LoadDR(br, Rcrd)            'Add the nrumber of bytes read to the base address and load a data record
                br.BaseStream.Seek(Rcrd, SeekOrigin.Begin)
                ProgressBar1.Value = Rcrd
            Loop While br.PeekChar() <> -1                   'Run until the end of the file
            fs.Close()
            br.Close()
        End If

        Fr1c = FRIDs.Count  'This is a pointer to the first update record.
        VR1c = VRIDs.Count
        lblStatus.Text = "Building internal tables..."
        Application.DoEvents()

        'First do the VRIDS, those not updated
        ht.Clear()
        i = 0
        Do While i < VRIDs.Count
            Try
                ht.Add(VRIDs(i).ID, i)
                i += 1
            Catch
                VRIDs.RemoveAt(i)
            End Try
        Loop

        fpt.Clear() : fht.Clear()
        For i = 0 To FRIDs.Count - 1
            Try
                fht.Add(FRIDs(i).ID, i)
                fpt.Add(FRIDs(i).RCID, i)
            Catch ex As Exception
            End Try
        Next
        Application.DoEvents()
        lblStatus.Text = "Processing update data..."

        Dim Temp As New List(Of String)
        'This sub routine must now read the directory, find those files that match
        'this file number and read them in order. That is, the catalog directory must be ordered.
        '1:    Look for the doc file name and chain to that - we will lose the extension from the 
        'current file name  - the div sep '/' is valid for both linux and windows url's.
        For Each CATD In CATDs
            Dim fi As New FileInfo(txtCatalog.Text)
            F = fi.DirectoryName & IO.Path.DirectorySeparatorChar & CATD.FILE.Substring(0, Len(CATD.FILE) - 4)
            If CATD.IMPL = "BIN" Then
                'We need to find the references to this file in the catalogue and only include those
                'that are logically after the original Dataset.
                If F = txtDATFile.Text.Substring(0, Len(txtDATFile.Text) - 4) Then
                    If Not CATD.FILE.EndsWith(".000") Then
                        'Only update files of teh same type should be included
                        Dim fi2 As New FileInfo(txtCatalog.Text)
                        F = fi2.DirectoryName & IO.Path.DirectorySeparatorChar & CATD.FILE
                        Temp.Add(F)
                    End If
                End If
            End If
        Next
        Temp.Sort()
        For Each F In Temp
            If Not F.EndsWith(".000") Then
                'Open the selected binary file.
                fs = File.Open(F, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                br = New IO.BinaryReader(fs, System.Text.Encoding.ASCII)
                With ProgressBar1
                    .Maximum = br.BaseStream.Length
                End With
                'Load the header data file.
                LoadDDR(br, DDRDir)
                Rcrd = CInt(DDRLeader(0))   'This field constains the Base Address field of the leader. i.e. recl+DDR size
                ProgressBar1.Value = Rcrd
                Do
                    Rcrd += LoadDR(br, Rcrd)            'Add the nrumber of bytes read to the base address and load a data record
                    br.BaseStream.Seek(Rcrd, SeekOrigin.Begin)
                    ProgressBar1.Value = Rcrd
                Loop While br.PeekChar() <> -1                   'Run until the end of the file
                fs.Close()
                br.Close()
            End If
        Next

        'Apply the update records and mark them for removal
        For i = VR1c To VRIDs.Count - 1
            VRID = VRIDs(i)
            If VRID.RUIN = 1 Then 'This is a new record, add it to the hashtable
                If VRID.RVER <> 1 Then Stop    'This is an error, report it.
                ht.Add(VRID.ID, i)
            ElseIf VRID.RUIN = 2 Then  'This needs to access the PK and instruct its deletion
                j = ht(VRID.ID)
                VRID1 = VRIDs(j)
                If VRID.RVER <> VRID1.RVER + 1 Then Stop  'It is not an orderly deletion, report it.
                ht.Remove(VRID.ID)
                VRIDs.RemoveAt(j)
                VRID1.ID = ""
                VRIDs.Insert(j, VRID1)
                VRIDs.RemoveAt(i)
                VRID.ID = ""
                VRIDs.Insert(i, VRID)
            ElseIf VRID.RUIN = 3 Then  'we need to over-write this update - either the orignal ID or the update count has changed
                j = ht(VRID.ID)
                VRID1 = VRIDs(j)
                If VRID.RVER <> VRID1.RVER + 1 Then Stop  'It is not an orderly update, report it.
                VRIDs.RemoveAt(j)
                For Each ATTV As ATTV In VRID.ATTVs
                    'If the ATTL is already in the main list, replace it with this one, otherwise insert it
                    If ATTV.ATVL = Chr(127) Then
                        'delete all the value in the current list with that ATTL
                        For l = VRID1.ATTVs.Count - 1 To 0 Step -1
                            If VRID1.ATTVs(l).ATTL = ATTV.ATTL Then
                                VRID1.ATTVs.RemoveAt(l)
                            End If
                        Next
                    Else
                        k = 0
                        For l = 0 To VRID1.ATTVs.Count - 1
                            If ATTV.ATTL = VRID1.ATTVs(l).ATTL Then
                                k = 1
                                VRID1.ATTVs.RemoveAt(l)
                                VRID1.ATTVs.Insert(l, ATTV)
                            End If
                        Next
                        If k = 0 Then VRID1.ATTVs.Add(ATTV)
                    End If
                Next

                If VRID.VRPCVPUI = 1 Then
                    For l = 0 To VRID.VRPCNVPT - 1
                        VRID1.VRPTs.Insert(VRID.VRPCVPIX + l - 1, VRID.VRPTs(l))
                    Next
                ElseIf VRID.VRPCVPUI = 2 Then   'Delete a range of points
                    For l = VRID.VRPCNVPT - 1 To 0 Step -1
                        VRID1.VRPTs.RemoveAt(VRID.VRPCVPIX + l - 1)
                    Next
                ElseIf VRID.VRPCVPUI = 3 Then   'Replace a range of points
                    For l = 0 To VRID.VRPCNVPT - 1
                        VRID1.VRPTs(VRID.VRPCVPIX + l - 1) = VRID.VRPTs(l)
                    Next
                End If

                If VRID.SG2Ds.Count > 0 Then
                    If VRID.SGCCCCUI = 1 Then           'Insert the specified number of coordiate point to the coordiante list of the main VRID
                        For l = 0 To VRID.SGCCCCNC - 1
                            VRID1.SG2Ds.Insert(VRID.SGCCCCIX + l - 1, VRID.SG2Ds(l))
                        Next
                    ElseIf VRID.SGCCCCUI = 2 Then       'Delete a range of coordinate points specified in the updating VRID
                        For l = VRID.SGCCCCNC - 1 To 0 Step -1
                            VRID1.SG2Ds.RemoveAt(VRID.SGCCCCIX + l - 1)
                        Next
                    ElseIf VRID.SGCCCCUI = 3 Then       'Replace a range of coordinate points specified in the updating VRID
                        For l = 0 To VRID.SGCCCCNC - 1
                            VRID1.SG2Ds(VRID.SGCCCCIX + l - 1) = VRID.SG2Ds(l)
                        Next
                    End If
                End If

                If VRID.SG3Ds.Count > 0 AndAlso VRID.SG3Ds.Count > 0 Then
                    If VRID.SGCCCCUI = 1 Then           'Insert the specified number of coordiate point to the coordiante list of the main VRID
                        For l = 0 To VRID.SGCCCCNC - 1
                            VRID1.SG3Ds.Insert(VRID.SGCCCCIX + l - 1, VRID.SG3Ds(l))
                        Next
                    ElseIf VRID.SGCCCCUI = 2 Then       'Delete a range of coordinate points specified in the updating VRID
                        For l = VRID.SGCCCCNC - 1 To 0 Step -1
                            VRID1.SG3Ds.RemoveAt(VRID.SGCCCCIX + l - 1)
                        Next
                    ElseIf VRID.SGCCCCUI = 3 Then       'Replace a range of coordinate points specified in the updating VRID
                        For l = 0 To VRID.SGCCCCNC - 1
                            VRID1.SG3Ds(VRID.SGCCCCIX + l - 1) = VRID.SG3Ds(l)
                        Next
                    End If
                End If
                VRID1.RVER = VRID.RVER
                VRIDs.Insert(j, VRID1)
                VRIDs.RemoveAt(i)          'Remove the updating record
                VRID.ID = ""         'and put it back marked for deletion
                VRIDs.Insert(i, VRID)
            End If
        Next
        'Delete all of the update records
        For i = VRIDs.Count - 1 To 0 Step -1
            VRID = VRIDs(i)
            If VRID.ID = "" Then VRIDs.RemoveAt(i)
        Next

        'We have loaded the updates and the update data has been removed leaving only those
        'records that were last deleted and have not since been inserted. 

        'There should be no duplicate keys in the PK HASH and if there is then
        'the update has not been applied correctly, or there is a flaw in the
        'update list.

        'Clear the hash for the core data and re-insert all the core keys
        'At this point, all the VRID and FRID have been loaded WITHOUT duplicates
        ht.Clear()

        'Re-load all the VRIDs
        For i = 0 To VRIDs.Count - 1
            Try
                ht.Add(VRIDs(i).ID, i)
            Catch
            End Try
        Next

        'Now handle the FRIDs bearing in mind that the PK for a modification is the Object Feature ID - in a combination of three fields
        'That is, the Agency number, Object Feature ID and the feature ID subdivision.
        'FRID.ID = CSTR(FRID.FOIDAGEN & FRID.FOIDFIDN & FRID.FOIDFIDS)

        For i = Fr1c To FRIDs.Count - 1
            FRID = FRIDs(i)
            If Val(FRID.RUIN) = 1 Then 'This is a new record, add it to the hashtable
                If FRID.RVER <> 1 Then Stop    'This is an error, report it.
                fpt.Add(FRID.RCID, i)
                fht.Add(FRID.ID, i)
            ElseIf Val(FRID.RUIN) = 2 Then  'This needs to access the PK and instruct its deletion
                j = fpt(FRID.RCID)
                FRID2 = FRIDs(j)
                If FRID.RVER <> FRID2.RVER + 1 Then Stop  'It is not an orderly deletion, report it.
                fpt.Remove(FRID2.RCID)
                fht.Remove(FRID2.ID)
                FRIDs.RemoveAt(j)
                FRID2.ID = ""
                FRIDs.Insert(j, FRID2)
                FRIDs.RemoveAt(i)
                FRID.ID = ""
                FRIDs.Insert(i, FRID)
            Else  'we need to over-write this update - either the orignal ID or the update count has changed
                j = fht(FRID.ID)
                FRID2 = FRIDs(j)
                If FRID.ID <> FRID2.ID Then Stop
                If FRID.RVER <> FRID2.RVER + 1 Then Stop  'It is not an orderly update, report it.
                FRIDs.RemoveAt(j)
                For Each ATTF As ATTF In FRID.ATTFs
                    'If the ATTL is already in the main list, replace it with this one, otherwise insert it
                    If ATTF.ATVL = Chr(127) Then
                        'delete all the value in the current list with that ATTL
                        For l = FRID2.ATTFs.Count - 1 To 0 Step -1
                            If FRID2.ATTFs(l).ATTL = ATTF.ATTL Then
                                FRID2.ATTFs.RemoveAt(l)
                            End If
                        Next
                    Else
                        k = 0
                        For l = 0 To FRID2.ATTFs.Count - 1
                            If ATTF.ATTL = FRID2.ATTFs(l).ATTL Then
                                k = 1
                                FRID2.ATTFs.RemoveAt(l)
                                FRID2.ATTFs.Insert(l, ATTF)
                            End If
                        Next
                        If k = 0 Then FRID2.ATTFs.Add(ATTF)
                    End If
                Next

                'Feature to Feature pointer additions, deletions and modifications
                If FRID.FFPCFFUI = 1 Then
                    For l = 0 To FRID.FFPCNFPT - 1
                        FRID2.FFPTs.Insert(FRID.FFPCFFIX + l - 1, FRID.FFPTs(l))
                    Next
                ElseIf FRID.FFPCFFUI = 2 Then   'Delete a range of Feature poionters
                    For l = FRID.FFPCNFPT - 1 To 0 Step -1
                        FRID2.FFPTs.RemoveAt(FRID.FFPCFFIX + l - 1)
                    Next
                ElseIf FRID.FFPCFFUI = 3 Then   'Replace a range of Feature poionters
                    For l = 0 To FRID.FFPCNFPT - 1
                        FRID2.FFPTs(FRID.FFPCFFIX + l - 1) = FRID.FFPTs(l)
                    Next
                End If

                'Feature to Spatialinstertions, deletions and modifications
                If FRID.FSPCFSUI = 1 Then           'Insert the specified number of pointers into the pointer list of the main FRID
                    For l = 0 To FRID.FSPCNSPT - 1
                        FRID2.FSPTs.Insert(FRID.FSPCFSIX + l - 1, FRID.FSPTs(l))
                    Next
                ElseIf FRID.FSPCFSUI = 2 Then       'Delete a range of pointers specified in the updating FRID
                    For l = FRID.FSPCNSPT - 1 To 0 Step -1
                        FRID2.FSPTs.RemoveAt(FRID.FSPCFSIX + l - 1)
                    Next
                ElseIf FRID.FSPCFSUI = 3 Then       'Replace a range of pointers specified in the updating FRID
                    For l = 0 To FRID.FSPCNSPT - 1
                        FRID2.FSPTs(FRID.FSPCFSIX + l - 1) = FRID.FSPTs(l)
                    Next
                End If

                FRID2.RVER = FRID.RVER
                FRIDs.Insert(j, FRID2)
                FRIDs.RemoveAt(i)          'Remove the updating record
                FRID.ID = ""         'and put it back marked for deletion
                FRIDs.Insert(i, FRID)
            End If
        Next
        'Delete all of the update records
        For i = FRIDs.Count - 1 To 0 Step -1
            FRID2 = FRIDs(i)
            If FRID2.ID = "" Then FRIDs.RemoveAt(i)
        Next
        fpt.Clear() : fht.Clear()
        'Re-load the FRIDs HashTable
        For i = 0 To FRIDs.Count - 1
            Try
                fht.Add(FRIDs(i).ID, i)
            Catch
            End Try
        Next

        'Update the display settings from the DSPM collection
        'They should all be the same, but we'll use the first.
        If DSPMs.Count > 0 Then
            DSPM = DSPMs(0)
            COMF = DSPM.COMF : SOMF = DSPM.SOMF : CSCL = DSPM.CSCL : HUNI = DSPM.HUNI : DUNI = DSPM.DUNI
        End If
        lblStatus.Text = "ENC data Loaded."
    End Sub
    Private Sub LoadDDR(ByRef Reader As IO.BinaryReader, ByRef DirList As List(Of Directory))
        'Read the Leader record for the DDR file
        Dim S As String    'Used to find the Ubound value of flds
        Dim I As Integer
        Dim DRU() As String

        Dim ARR() As String
        'Read the File Leader, this field containing the length of the file
        S = New String(Reader.ReadChars(5), 0, 5)
        I = S
        S &= New String(Reader.ReadChars(I - 5), 0, I - 5)

        'Read the header record
        I = S.IndexOf(FT)                           'Find the ID field terminatore in the file leader string
        S = S.Substring(I + 1)

        'Create a leader record array, do it once
        Reader.BaseStream.Position = 0          'Reset the pointer to the begining of the file
        Dim DDRHdr() As Byte = Reader.ReadBytes(I)
        GetDDRFields(DDRHdr, DDRLeader, DirList)
        I = S.IndexOf(UT)
        'Gets the Directory - the data is LAbel / Length / Offset / Label / Length / 'Offset'
        S = S.Substring(I + 1)      'Offset further into the string
        I = S.IndexOf(FT)           'Move past the FT character to the Major DDR
        S = S.Substring(I + 1)

        DRU = Split(S, FT)
        DRFmt.Clear()
        For I = 0 To DRU.Length - 2  'miss the last element - empty string after last FT
            ARR = Split(DRU(I), UT)
            DRFmt.Add(New DR(ARR(0).Substring(0, 9), ARR(0).Substring(9), ARR(1), ARR(2)))
        Next
    End Sub
    Private Sub GetDDRFields(ByRef Byt() As Byte, ByRef X() As String, ByRef Y As List(Of Directory))
        Static FldName() As String = {"RECL", "ICLV", "LEID", "ILEX", "VERN", "APID", "FCLN", "BAFA", "EXCH", "FLFS", "FPFS", "RESV", "FTFS"}
        Static F() As String = {"I5", "I1", "A(1)", "A(1)", "I1", "A(1)", "I2", "I5", "A(3)", "I1", "I1", "I1", "I1"}  'CE in Security record is "a39"
        Dim fld As Integer
        Dim TAGSze As Integer, Fpfs As Integer, Bpfs As Integer
        ReDim X(13)
        Dim Ptr As Integer = 0
        For fld = 0 To UBound(FldName)
            X(fld) = GetField(Byt, Ptr, F(fld))
        Next

        TAGSze = X(12)
        Fpfs = X(9)
        Bpfs = X(10)
        Dim NTags As Integer = ((Byt.Length - Ptr) \ (TAGSze + Fpfs + Bpfs)) - 1
        Y.Clear()
        For fld = 0 To NTags
            Y.Add(New Directory(GetASF(Byt, Ptr, TAGSze), GetAIF(Byt, Ptr, Fpfs), GetAIF(Byt, Ptr, Bpfs)))
        Next
    End Sub
    Private Function LoadDR(ByRef Reader As IO.BinaryReader, ByRef FC As Long) As Long
        'We are passed a pointer to the current data start position in the FC parameter
        Dim S As String    'Used to find the Ubound value of flds
        Dim I As Integer, J As Integer
        Dim K As Integer, L As Integer
        Dim Tx As String
        Dim Hdr() As String = {""}
        Dim SO As String
        Dim TB1(), TB2() As Byte
        Dim A() As String    'Array used in parsing instruction fields from DDF

        Dim DDRFields As New List(Of Directory)
        Dim BinFields As New List(Of DR)
        Dim CurVRID As String = ""
        Dim CurFOID As String = ""
        'Read the File Leader, this field containing the length of the file
        Reader.BaseStream.Seek(FC, SeekOrigin.Begin)    'Move to the start of the next data record
        S = New String(Reader.ReadChars(5), 0, 5)
        I = S
        S &= New String(Reader.ReadChars(I - 5), 0, I - 5)

        'I now have a copy of the entire data record.
        Reader.BaseStream.Seek(FC, SeekOrigin.Begin)    'Move back to the beginning of the data record

        'Read the header record
        I = S.IndexOf(FT)                           'Find the ID field terminatore in the file leader string
        SO = S.Substring(0, I)                      'Return the leader and directory
        Tx = S.Substring(I + 1)                     'Return the variable fields
        Reader.BaseStream.Seek(FC, SeekOrigin.Begin)    'Move back to the beginning of the data record
        TB1 = Reader.ReadBytes(SO.Length)            'Read the overhead (leader, directory) fields
        Reader.BaseStream.Seek(FC + I, SeekOrigin.Begin)    'Move to the start of the variable fields
        TB2 = Reader.ReadBytes(Tx.Length)    'Read the variable fields in this data record
        'Now to pick apart the header record. Note that this method of reading the binary version of the DDR
        'is defined to read the DDR from the DDRFMt database read from the DDR files.
        GetDDRFields(TB1, Hdr, DDRFields)
        For I = 0 To DDRFields.Count - 1
            If DDRFields(I).TAG <> "000" Then   'These functions are module/instance srpecific, not datafile specific.
                If DDRFields(I).TAG <> "0001" Then
                    'Look up the first record in the DDR format array with this tag
                    For J = 0 To DDRDir.Count - 1
                        'the index in DRFmt is 1 functin out from DDRDir, so adding 1 is desireble
                        If DDRDir(J).TAG = DDRFields(I).TAG Then Exit For
                    Next

                    Dim DR As DR = DRFmt(J - 1)
                    Tx = DR.TAG
                    If Tx = "" Then Tx = "[--]"
                    A = Split(Tx, "!")

                    Dim FMT = Split(Exps(DRFmt(J - 1).FMT), ",")
                    'Check for array
                    BinFields.Clear()   'We ALWYAS do this even if there are no repeaters of this DR, so that the record is always clear.
                    L = DDRFields(I).PSN + 1
                    Do While L < DDRFields(I).PSN + DDRFields(I).LNG
                        For K = 0 To A.Length - 1
                            BinFields.Add(New DR("", A(K), GetField(TB2, L, FMT(K)), FMT(K)))
                        Next
                        Select Case DDRFields(I).TAG
                            Case "SG3D" : CreateSG3D(BinFields, CurVRID)
                            Case "SG2D" : CreateSG2D(BinFields, CurVRID)
                            Case "ATTV" : CreateATTV(BinFields, CurVRID)
                            Case "VRPT" : CreateVRPT(BinFields, CurVRID)
                            Case "VRID" : CurVRID = CreateVRID(BinFields)
                            Case "VRPC" : CreateVRPC(BinFields, CurVRID)
                            Case "SGCC" : CreateSGCC(BinFields, CurVRID)

                            'These are Feature record data in a *(*)FRID(*) file
                            Case "ATTF" : CreateATTF(BinFields, CurFOID)
                            Case "NATF" : CreateNATF(BinFields, CurFOID)
                            Case "FFPT" : CreateFFPT(BinFields, CurFOID)
                            Case "FSPT" : CreateFSPT(BinFields, CurFOID)
                            Case "FRID" : CreateFRID(BinFields)
                            Case "FOID" : CurFOID = CreateFOID(BinFields)  'This is a pointer so we can edit the FRID record
                            Case "FFPC" : CreateFFPC(BinFields, CurFOID)
                            Case "FSPC" : CreateFSPC(BinFields, CurFOID)
                            Case "CATD" : CreateCATD(BinFields)

                                'These are general data base definition data
                            Case "DSID" : CurVRID = CreateDSID(BinFields)
                            Case "DSSI" : CreateDSSI(BinFields, CurVRID)
                            Case "DSPM" : CurVRID = CreateDSPM(BinFields)
                            Case "DSPR" : CreateDSPR(BinFields, CurVRID)
                            Case "DSRC" : CreateDSRC(BinFields, CurVRID)
                        End Select
                    Loop
                End If
            End If
        Next
        LoadDR = CLng(S.Substring(0, 5))           'Give the calling sub the length of the record we just read
    End Function
    Private Function CreateDSID(ByVal D As List(Of DR)) As String
        Dim DSID As New DSID
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "RCNM" : DSID.RCNM = D(I).TAG
                Case "RCID" : DSID.RCID = D(I).TAG
                Case "EXPP" : DSID.EXPP = D(I).TAG
                Case "INTU" : DSID.INTU = D(I).TAG
                Case "DSNM" : DSID.DSNM = D(I).TAG
                Case "EDTN" : DSID.EDTN = D(I).TAG
                Case "UPDN" : DSID.UPDN = D(I).TAG
                Case "UADT" : DSID.UADT = D(I).TAG
                Case "ISDT" : DSID.ISDT = D(I).TAG
                Case "STED" : DSID.STED = D(I).TAG
                Case "PRSP" : DSID.PRSP = D(I).TAG
                Case "PSDN" : DSID.PSDN = D(I).TAG
                Case "PRED" : DSID.PRED = D(I).TAG
                Case "PROF" : DSID.PROF = D(I).TAG
                Case "AGEN" : DSID.AGEN = D(I).TAG
                Case "COMT" : DSID.COMT = D(I).TAG
            End Select
        Next
        DSID.ID = CStr(DSID.RCNM) & CStr(DSID.RCID)
        DSIDs.Add(DSID)
        Return DSID.ID
    End Function
    Private Sub CreateDSSI(ByVal D As List(Of DR), ByVal P As String) 'Metadata, apply it to the record pointed to by P
        Dim DSID As DSID
        Dim I As Integer = DSIDs.Count - 1
        DSID = DSIDs(I)
        DSIDs.RemoveAt(I)
        If DSID.ID <> P Then Debugger.Break()
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "DSTR" : DSID.DSSIDSTR = D(I).TAG
                Case "AALL" : DSID.DSSIAALL = D(I).TAG
                Case "NALL" : DSID.DSSINALL = D(I).TAG
                Case "NOMR" : DSID.DSSINOMR = D(I).TAG
                Case "NOCR" : DSID.DSSINOCR = D(I).TAG
                Case "NOGR" : DSID.DSSINOGR = D(I).TAG
                Case "NOLR" : DSID.DSSINOLR = D(I).TAG
                Case "NOIN" : DSID.DSSINOIN = D(I).TAG
                Case "NOCN" : DSID.DSSINOCN = D(I).TAG
                Case "NOED" : DSID.DSSINOED = D(I).TAG
                Case "NOFA" : DSID.DSSINOFA = D(I).TAG
            End Select
        Next
        DSIDs.Add(DSID)
    End Sub
    Private Function CreateDSPM(ByVal D As List(Of DR)) As String
        Dim DSPM As New DSPM(0)
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "RCNM" : DSPM.RCNM = D(I).TAG
                Case "RCID" : DSPM.RCID = D(I).TAG
                Case "HDAT" : DSPM.HDAT = D(I).TAG
                Case "VDAT" : DSPM.VDAT = D(I).TAG
                Case "SDAT" : DSPM.SDAT = D(I).TAG
                Case "CSCL" : DSPM.CSCL = D(I).TAG
                Case "DUNI" : DSPM.DUNI = D(I).TAG
                Case "HUNI" : DSPM.HUNI = D(I).TAG
                Case "PUNI" : DSPM.PUNI = D(I).TAG
                Case "COUN" : DSPM.COUN = D(I).TAG
                Case "COMF" : DSPM.COMF = D(I).TAG
                Case "SOMF" : DSPM.SOMF = D(I).TAG
                Case "COMT" : DSPM.COMT = D(I).TAG
            End Select
        Next
        DSPM.ID = DSPM.RCNM & DSPM.RCID  'This is the DSPM RCNM - RCID code for this DSPM record
        DSPMs.Add(DSPM)
        Return (DSPM.ID)
    End Function
    Private Sub CreateDSPR(ByVal D As List(Of DR), ByVal P As String) 'DSP Corordinate sertem record
        Dim DSPM As DSPM            'Master ENC description record pointer
        Dim I As Integer = DSPMs.Count - 1
        DSPM = DSPMs(I)            'Define the master ENC Record
        DSPMs.RemoveAt(I)           'We'll update it then add it back
        If DSPM.ID <> P Then Debugger.Break() 'It's the last one in the list.
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "PROJ" : DSPM.DSPRPROJ = D(I).TAG
                Case "PRP1" : DSPM.DSPRPRP1 = D(I).TAG
                Case "PRP2" : DSPM.DSPRPRP2 = D(I).TAG
                Case "PRP3" : DSPM.DSPRPRP3 = D(I).TAG
                Case "PRP4" : DSPM.DSPRPRP4 = D(I).TAG
                Case "FEAS" : DSPM.DSPRFEAS = D(I).TAG
                Case "FNOR" : DSPM.DSPRFNOR = D(I).TAG
                Case "FPMF" : DSPM.DSPRFPMF = D(I).TAG
                Case "COMT" : DSPM.DSPRCOMT = D(I).TAG
            End Select
        Next
        DSPMs.Add(DSPM)         'And add it back
    End Sub
    Private Sub CreateDSRC(ByVal D As List(Of DR), ByVal P As String) 'DSRC Coordinate reference system record
        Dim DSRC As New DSRC
        Dim I As Integer
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "RPID" : DSRC.RPID = D(I).TAG
                Case "RYCO" : DSRC.RYCO = D(I).TAG
                Case "RXCO" : DSRC.RXCO = D(I).TAG
                Case "CURP" : DSRC.CURP = D(I).TAG
                Case "FPMF" : DSRC.FPMF = D(I).TAG
                Case "RXVL" : DSRC.RXVL = D(I).TAG
                Case "RYVL" : DSRC.RYVL = D(I).TAG
                Case "COMT" : DSRC.COMT = D(I).TAG
            End Select
        Next
        'Now after all that trouble preparing the record, it can only ever be applied to the last DSPM record in the list.
        I = DSPMs.Count - 1
        If DSPMs(I).ID <> P Then Debugger.Break()
        DSPMs(I).DSRCs.Add(DSRC)
    End Sub
    Private Function CreateVRID(ByVal D As List(Of DR)) As String
        Dim VRID As New VRID(0)
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "RCNM" : VRID.RCNM = D(I).TAG   'This is the first field in a new direcrtory record which resets everything
                Case "RCID" : VRID.RCID = D(I).TAG
                Case "RVER" : VRID.RVER = D(I).TAG
                Case "RUIN" : VRID.RUIN = D(I).TAG
            End Select
        Next
        VRID.ID = CStr(VRID.RCNM) & CStr(VRID.RCID)
        VRIDs.Add(VRID)
        Return VRID.ID
    End Function
    Private Sub CreateATTV(ByVal D As List(Of DR), ByVal P As String)
        Dim ATTV As ATTV
        Dim I As Integer
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "*ATTL" : ATTV.ATTL = D(I).TAG
                Case "ATVL" : ATTV.ATVL = D(I).TAG
            End Select
        Next
        I = VRIDs.Count - 1
        If VRIDs(I).ID <> P Then Debugger.Break()
        VRIDs(I).ATTVs.Add(ATTV)
    End Sub
    Private Sub CreateVRPC(ByVal D As List(Of DR), ByVal P As String)
        Dim VRID As VRID
        Dim I As Integer = VRIDs.Count - 1
        VRID = VRIDs(I)
        VRIDs.RemoveAt(I)
        If VRID.ID <> P Then Debugger.Break()
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "VPUI" : VRID.VRPCVPUI = D(I).TAG
                Case "VPIX" : VRID.VRPCVPIX = D(I).TAG
                Case "NVPT" : VRID.VRPCNVPT = D(I).TAG
            End Select
        Next
        VRIDs.Add(VRID)
    End Sub
    Private Sub CreateVRPT(ByVal D As List(Of DR), ByVal P As String)
        Dim VRPT As New VRPT
        Dim A() As String
        Dim I As Integer
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "*NAME"
                    A = Split(D(I).TAG, ",")
                    VRPT.NAME = A(0) & Trim(Str(((Val(A(4)) * 256 + Val(A(3))) * 256 + Val(A(2))) * 256 + Val(A(1))))
                Case "ORNT" : VRPT.ORNT = D(I).TAG
                Case "USAG" : VRPT.USAG = D(I).TAG
                Case "TOPI" : VRPT.TOPI = D(I).TAG
                Case "MASK" : VRPT.MASK = D(I).TAG
            End Select
        Next
        I = VRIDs.Count - 1     'We expect the most recent addition to be this records container
        If VRIDs(I).ID <> P Then Debugger.Break()
        VRIDs(I).VRPTs.Add(VRPT)
    End Sub
    Private Sub CreateSGCC(ByVal D As List(Of DR), ByVal P As String)
        Dim VRID As VRID
        Dim I As Integer = VRIDs.Count - 1
        VRID = VRIDs(I)
        VRIDs.RemoveAt(I)
        If VRID.ID <> P Then Debugger.Break()
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "CCUI" : VRID.SGCCCCUI = D(I).TAG      'Operation To be applied
                Case "CCIX" : VRID.SGCCCCIX = D(I).TAG  'Pointer to where in the VRID.SG2Ds list to perform the operation
                Case "CCNC" : VRID.SGCCCCNC = D(I).TAG  'Number of coordinates to which the operation applies
            End Select
        Next
        VRIDs.Add(VRID)
    End Sub
    Private Sub CreateSG2D(ByVal D As List(Of DR), ByVal P As String)
        Dim SG2D As New SG2D
        Dim I As Integer
        'The last two records of the field list are YCOO and XCOO
        For I = D.Count - 2 To D.Count - 1
            Select Case D(I).DSC
                Case "*YCOO" : SG2D.YCOO = D(I).TAG
                Case "XCOO" : SG2D.XCOO = D(I).TAG
            End Select
        Next
        I = VRIDs.Count - 1
        If VRIDs(I).ID <> P Then Debugger.Break()
        VRIDs(I).SG2Ds.Add(SG2D)
    End Sub
    Private Sub CreateSG3D(ByVal D As List(Of DR), ByVal P As String)
        Dim SG3D As New SG3D
        Dim I As Integer
        'The last three records of the field list are YCOO, XCOO and VE3D
        For I = D.Count - 3 To D.Count - 1
            Select Case D(I).DSC
                Case "*YCOO" : SG3D.YCOO = D(I).TAG
                Case "XCOO" : SG3D.XCOO = D(I).TAG
                Case "VE3D" : SG3D.VE3D = D(I).TAG
            End Select
        Next
        I = VRIDs.Count - 1
        If VRIDs(I).ID <> P Then Debugger.Break()
        VRIDs(I).SG3Ds.Add(SG3D)
    End Sub
    Private Sub CreateFRID(ByVal D As List(Of DR))
        Dim FRID As New FRID(0)
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "RCNM" : FRID.RCNM = D(I).TAG   'This is the first field in a new direcrtory record which resets everything
                Case "RCID" : FRID.RCID = D(I).TAG
                Case "PRIM" : FRID.PRIM = D(I).TAG
                Case "GRUP" : FRID.GRUP = D(I).TAG
                Case "OBJL" : FRID.OBJL = D(I).TAG
                Case "RVER" : FRID.RVER = D(I).TAG
                Case "RUIN" : FRID.RUIN = D(I).TAG
            End Select
        Next
        FRIDs.Add(FRID)
    End Sub
    Private Function CreateFOID(ByVal D As List(Of DR)) As String
        Dim FRID As FRID
        Dim I As Integer = FRIDs.Count - 1
        FRID = FRIDs(I)
        FRIDs.RemoveAt(I)
        'The ObjectID can only be the new record ID 

        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "AGEN" : FRID.FOIDAGEN = D(I).TAG
                Case "FIDN" : FRID.FOIDFIDN = D(I).TAG
                Case "FIDS" : FRID.FOIDFIDS = D(I).TAG
            End Select
        Next
        FRID.ID = CStr(FRID.FOIDAGEN) & CStr(FRID.FOIDFIDN) & CStr(FRID.FOIDFIDS)
        FRIDs.Add(FRID)
        Return FRID.ID
    End Function
    Private Sub CreateATTF(ByVal D As List(Of DR), ByVal P As String)
        Dim ATTF As ATTF
        Dim I As Integer
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "*ATTL" : ATTF.ATTL = D(I).TAG
                Case "ATVL" : ATTF.ATVL = D(I).TAG
            End Select
        Next
        I = FRIDs.Count - 1         'This is the FRID to add it to
        If FRIDs(I).ID <> P Then Debugger.Break()
        FRIDs(I).ATTFs.Add(ATTF)
    End Sub
    Private Sub CreateNATF(ByVal D As List(Of DR), ByVal P As String)
        Dim NATF As NATF
        Dim I As Integer
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "*ATTL" : NATF.ATTL = D(I).TAG
                Case "ATVL" : NATF.ATVL = D(I).TAG
            End Select
        Next
        I = FRIDs.Count - 1         'This is the FRID to add it to
        If FRIDs(I).ID <> P Then Debugger.Break()
        FRIDs(I).NATFs.Add(NATF)
    End Sub
    Private Sub CreateFFPC(ByVal D As List(Of DR), ByVal P As String)   'The two fields have same name.
        Dim FRID As FRID
        Dim I As Integer = FRIDs.Count - 1
        FRID = FRIDs(I)
        FRIDs.RemoveAt(I)
        If FRID.ID <> P Then Debugger.Break()
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "FFUI" : FRID.FFPCFFUI = D(I).TAG      'Operation To be applied
                Case "FFIX" : FRID.FFPCFFIX = D(I).TAG  'Pointer to where in the FRID.FFPTs list to perform the operation
                Case "NFPT" : FRID.FFPCNFPT = D(I).TAG  'Number of pointers to which the operation applies
            End Select
        Next
        FRIDs.Add(FRID)
    End Sub
    Private Sub CreateFFPT(ByVal D As List(Of DR), ByVal P As String)  'The two fields have same name.
        Dim FFPT As New FFPT
        Dim A() As String
        Dim Tx As String
        Dim I As Integer, J As Integer, K As Integer
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "*LNAM"
                    A = Split(D(I).TAG, ",")
                    Tx = Trim(CType(A(1), Integer) * 256 + CType(A(0), Integer))
                    J = 0
                    For K = 5 To 2 Step -1
                        J = (J << 8) Or CType(A(K), Integer)
                    Next
                    Tx &= Trim(J)
                    Tx &= Trim(CType(A(7), Integer) * 256 + CType(A(6), Integer))
                    FFPT.LNAM = Tx
                Case "RIND" : FFPT.RIND = D(I).TAG       'Metadata
                Case "COMT" : FFPT.COMT = D(I).TAG
            End Select
        Next
        I = FRIDs.Count - 1      'We expect the last record to be the feature record container
        If FRIDs(I).ID <> P Then Debugger.Break()
        FRIDs(I).FFPTs.Add(FFPT)
    End Sub
    Private Sub CreateFSPC(ByVal D As List(Of DR), ByVal P As String)   'The two fields have same name.
        Dim FRID As FRID
        Dim I As Integer = FRIDs.Count - 1
        FRID = FRIDs(I)
        FRIDs.RemoveAt(I)
        If FRID.ID <> P Then Debugger.Break()
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "FSUI" : FRID.FSPCFSUI = D(I).TAG      'Operation To be applied
                Case "FSIX" : FRID.FSPCFSIX = D(I).TAG  'Pointer to where in the FRID.FSPTs list to perform the operation
                Case "NSPT" : FRID.FSPCNSPT = D(I).TAG  'Number of pointers to which the operation applies
            End Select
        Next
        FRIDs.Add(FRID)
    End Sub
    Private Sub CreateFSPT(ByVal D As List(Of DR), ByVal P As String)  'The two fields have same name.
        Dim FSPT As New FSPT
        Dim A() As String
        Dim I As Integer
        'The last four records of the field list hold the pointer
        For I = D.Count - 4 To D.Count - 1
            Select Case D(I).DSC
                Case "*NAME"
                    A = Split(D(I).TAG, ",")
                    FSPT.NAME = A(0) & Trim(Str(((Val(A(4)) * 256 + Val(A(3))) * 256 + Val(A(2))) * 256 + Val(A(1))))
                Case "ORNT" : FSPT.ORNT = D(I).TAG
                Case "USAG" : FSPT.USAG = D(I).TAG
                Case "MASK" : FSPT.MASK = D(I).TAG
            End Select
        Next
        I = FRIDs.Count - 1
        If FRIDs(I).ID <> P Then Debugger.Break()
        FRIDs(I).FSPTs.Add(FSPT)
    End Sub
    Private Function CreateCATD(ByVal D As List(Of DR)) As String
        Dim CATD As New CATD
        For I = 0 To D.Count - 1
            Select Case D(I).DSC
                Case "RCNM" : CATD.RCNM = D(I).TAG        'Don't make the directory dimension dependent on val(TAG)
                Case "RCID" : CATD.RCID = D(I).TAG
                Case "FILE" : CATD.FILE = D(I).TAG
                Case "LFIL" : CATD.LFIL = D(I).TAG
                Case "VOLM" : CATD.VOLM = D(I).TAG
                Case "IMPL" : CATD.IMPL = D(I).TAG
                Case "SLAT" : If D(I).TAG = "" Then CATD.SLAT = 0 Else CATD.SLAT = D(I).TAG 'Catch error format errors
                Case "WLON" : If D(I).TAG = "" Then CATD.WLON = 0 Else CATD.WLON = D(I).TAG 'Catch error format errors
                Case "NLAT" : If D(I).TAG = "" Then CATD.NLAT = 0 Else CATD.NLAT = D(I).TAG 'Catch error format errors
                Case "ELON" : If D(I).TAG = "" Then CATD.ELON = 0 Else CATD.ELON = D(I).TAG 'Catch error format errors
                Case "CRCS" : CATD.CRCS = D(I).TAG
                Case "COMT" : CATD.COMT = D(I).TAG
            End Select
        Next
        CATD.ID = CATD.RCNM & CStr(CATD.RCID)
        CATDs.Add(CATD)
        Return CATD.ID
    End Function

    'The file dialog stuff

    Private Sub cmdCatalog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCatalog.Click
        lblStatus.Text = ""
        'If the path is not yet set, try the application path.
        'Else set it to the last open path.
        If InitDir = "" Then InitDir = Application.StartupPath
        If InitDir = "" Then InitDir = "C:\"
        Dim OpnDlg As New OpenFileDialog
        With OpnDlg
            .Filter = "Catalog Files|*.031"
            .InitialDirectory = InitDir
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then     'Present the file browser
                txtCatalog.Text = .FileName                           'Collect the selected file name
                InitDir = (New FileInfo(.FileName)).DirectoryName
                lblStatus.Text = "Catalogue file opened"
            End If
        End With
        OpnDlg.Dispose()            'Clean up the file dialog
        ExecSelect()
    End Sub
    Private Function Exps(ByVal T As String) As String
        '* Exps (Field Expander)
        '* Purpose   : Expands the contents of a string containing repeated field
        '*           : format specifiers like A,(10)A,(5)I1,(2)B11 to the expanded
        '*           : form A,(9)A,I1,I1,I1,I1,I1,(2)B11.
        Static CHRS() As Char = {"(", ")"}   'Used to trim the ( and ) off the original string
        Dim A() As String
        Dim I As Integer, J As Integer
        Dim Rpts As Integer
        Dim Fld As String
        If T = "" Then Return T
        A = Split(T.Trim(CHRS), ",")
        For I = 0 To A.GetUpperBound(0)
            If Asc(A(I)) >= Asc("0") And Asc(A(I)) <= Asc("9") Then
                Rpts = Val(A(I))        'Val function reads the first digits it finds to the end of the number
                Fld = A(I).Substring(1)
                A(I) = Fld
                For J = 1 To Rpts - 1
                    A(I) &= "," & Fld
                Next
            End If
        Next
        Return Join(A, ",")
    End Function
    Private Function GetField(ByRef Byt() As Byte, ByRef Ptr As Integer, ByRef F As String) As String
        Select Case F.Substring(0, 1)
            Case "A"
                If F.Length = 1 Then
                    Return GetASV(Byt, Ptr)
                Else
                    If F.Substring(1, 1) <> "(" Then
                        Debugger.Break()
                        Return GetASV(Byt, Ptr)
                    Else
                        Return GetASF(Byt, Ptr, CShort(Val(Mid(F, 3))))
                    End If
                End If
            Case "B"
                If F.Substring(1, 1) <> "(" Then
                    Debugger.Break()
                    Return GetBSV(Byt, Ptr)
                Else
                    Return GetBSF(Byt, Ptr, CShort(Val(Mid(F, 3))))
                End If
            Case "I"
                If F.Substring(1, 1) = "(" Then F = F.Remove(1, 1)  'Remove the brackets if they are used to denote a repeat group
                Return GetAIF(Byt, Ptr, CShort(Val(Mid(F, 2))))
            Case "R"
                If F.Length = 1 Then
                    Return GetARV(Byt, Ptr)
                Else
                    If F.Substring(1, 1) <> "(" Then
                        Debugger.Break()
                        Return GetARV(Byt, Ptr)
                    Else
                        Return GetARF(Byt, Ptr, CShort(Val(Mid(F, 3))))
                    End If
                End If
            Case "b"
                Select Case Mid(F, 2, 2)
                    Case "11" : Return GetBI1(Byt, Ptr)
                    Case "12" : Return GetBI2(Byt, Ptr)
                    Case "14" : Return GetBI4(Byt, Ptr)
                    Case "21" : Return GetB21(Byt, Ptr)
                    Case "22" : Return GetB22(Byt, Ptr)
                    Case "24" : Return GetB24(Byt, Ptr)
                    Case Else : Return Nothing
                End Select
            Case Else
                Return Nothing              'This should be a programming error
        End Select
    End Function
    Private Function GetAIF(ByRef B() As Byte, ByRef P As Integer, ByRef L As Integer) As String
        'Used for strings that are a fixed length (length = l)
        Dim SB As New System.Text.StringBuilder(L + 2)
        For P = P To P + L - 1
            SB.Append(Chr(B(P)))
        Next
        Return SB.ToString()
    End Function
    Private Function GetAIV(ByRef B() As Byte, ByRef P As Integer) As String
        'Used for strings that are a variable length
        'Marked as an error
        Stop
        Dim SB As New System.Text.StringBuilder(80)
        While B(P) <> AscW(UT)          'Stop at the unit terminator
            SB.Append(Chr(B(P)))
            P += 1          'increment the cahr count pointer
        End While
        P += 1              'Move past the unit terminator
        Return SB.ToString()
    End Function
    Private Function GetASF(ByRef B() As Byte, ByRef P As Integer, ByRef L As Integer) As String
        'Used for strings that are a fixed length (length = l)
        Dim SB As New System.Text.StringBuilder(L + 2)
        For P = P To P + L - 1
            SB.Append(Chr(B(P)))
        Next
        Return SB.ToString()
    End Function
    Private Function GetASV(ByVal B() As Byte, ByRef P As Integer) As String
        'Used for file names and text strings
        'We are passed a point to the bytes to read in B and a pointer to teh end of the data in P
        Dim SB As New System.Text.StringBuilder(80)
        While B(P) <> AscW(UT)          'Stop at the unit terminator
            SB.Append(Chr(B(P)))
            P += 1          'increment the cahr count pointer
        End While
        P += 1              'Move past the unit terminator
        Return SB.ToString()
    End Function
    Private Function GetBSF(ByRef B() As Byte, ByRef P As Integer, ByRef L As Integer) As String
        'Fields containing fixed length octet strings
        L = L \ 8
        Dim SB As New System.Text.StringBuilder(L * 2 + 2)
        For P = P To P + L - 1
            SB.Append(B(P).ToString)
            SB.Append(",")
        Next
        SB.Remove(SB.Length - 1, 1)
        Return SB.ToString()
    End Function
    Private Function GetBSV(ByRef B() As Byte, ByRef P As Integer) As String
        'Fields containing variable length octet strings
        'Marked as an error
        Stop
        Dim SB As New System.Text.StringBuilder(80)
        While B(P) <> AscW(UT)          'Stop at the unit terminator
            SB.Append(B(P).ToString)
            SB.Append(",")
            P += 1          'increment the cahr count pointer
        End While
        P += 1              'Move past the unit terminator
        SB.Remove(SB.Length - 1, 1)
        Return SB.ToString()
    End Function
    Private Function GetARF(ByRef B() As Byte, ByRef P As Integer, ByRef L As Integer) As String
        'Used for names with fixed length
        Dim SB As New System.Text.StringBuilder(L + 2)
        For P = P To P + L - 1
            SB.Append(Chr(B(P)))
        Next
        Return SB.ToString()
    End Function
    Private Function GetARV(ByRef B() As Byte, ByRef P As Integer) As String
        'Used for variable length reference names - this is the most commonly used one.
        'They always end with the Unit Terminator
        'We are passed a point to the bytes to read in B and a pointer to teh end of the data in P
        Dim SB As New System.Text.StringBuilder(80)
        While B(P) <> AscW(UT)          'Stop at the unit terminator
            SB.Append(Chr(B(P)))
            P += 1          'increment the cahr count pointer
        End While
        P += 1              'Move past the unit terminator
        Return SB.ToString()
    End Function
    Private Function GetBI1(ByRef B() As Byte, ByRef P As Integer) As String
        P += 1
        Return B(P - 1).ToString()
    End Function
    Private Function GetBI2(ByRef B() As Byte, ByRef P As Integer) As String
        P += 2
        Return BitConverter.ToInt16(B, P - 2).ToString()
    End Function
    Private Function GetBI4(ByRef B() As Byte, ByRef P As Integer) As String
        P += 4
        Return BitConverter.ToInt32(B, P - 4).ToString()
    End Function
    Private Function GetB21(ByRef B() As Byte, ByRef P As Integer) As String
        Debugger.Break()
        P += 1
        Dim Mx(1) As Byte
        Mx(0) = B(P - 1)
        Mx(1) = 0
        Return BitConverter.ToInt16(Mx, 0).ToString()
    End Function
    Private Function GetB22(ByRef B() As Byte, ByRef P As Integer) As String
        Debugger.Break()
        P += 2
        Return BitConverter.ToInt16(B, P - 2).ToString()
    End Function
    Private Function GetB24(ByRef B() As Byte, ByRef P As Integer) As String
        P += 4
        Return BitConverter.ToInt32(B, P - 4).ToString()
    End Function
    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        'Reset this so that cancellations are shows as nothing being selected.
        encstart.txtDATFile.Text = ""      'Blanking this MAY invoke a change event. Don't trigger an error when this happens.
        ExecSelect()
    End Sub
    Private Sub ExecSelect()
        'Setselect will open the catalog, read it all in (very quick as the catalog is smal) and select the file from
        'the main catalog.
        CATDs = New cCATD       'Destroy ALL the catalogs - starting again
        FileClose()     'Which clears all open files.
        Dim fNm As String, ctf As frmCatalog

        fNm = txtCatalog.Text
        If Not fNm.EndsWith(".031") Then
            MsgBox("Catalog files must have extension .031. Please select a catalog file to open.")
            Exit Sub
        End If

        If Not File.Exists(fNm) Then
            MsgBox("Catalog File Not Found: " & fNm)
            Exit Sub
        End If
        Dim Rcrd As Long
        lblStatus.Text = "Opening Catalog file..."
        Application.DoEvents()
        'Open the selected binary file.
        Dim fs As IO.Stream = File.Open(fNm, IO.FileMode.Open, IO.FileAccess.Read)
        Dim Reader As New IO.BinaryReader(fs, System.Text.Encoding.ASCII)

        'Only read the catalogue
        'Each file has a DDR component that is at the start
        LoadDDR(Reader, DDRDir) 'Load the catalog DDR record
        Rcrd = DDRLeader(0)

        Do
            'Load the catalogue records.
            Rcrd += LoadDR(Reader, Rcrd)            'Add the nrumber of bytes read to the base address and load a data record
            Reader.BaseStream.Seek(Rcrd, IO.SeekOrigin.Begin)
        Loop While Reader.PeekChar() <> -1                   'Run until the end of the file

        Reader.Close()
        fs.Close()

        lblStatus.Text = "Catalog file selection available."
        ctf = New frmCatalog   'Have a new form
        ctf.ShowDialog()
    End Sub
    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Adding = False
        lblStatus.Text = "Loading chart file..."
        cmdDetail.Enabled = False : cmdShow.Enabled = False : cmdSave.Enabled = False : cmdSummary.Enabled = False
        cmdQSave.Enabled = False : cmdXMLSave.Enabled = False
        cmdLList.Enabled = False
        If txtDATFile.Text = "" Then
            MsgBox("Select a file from the catalog before opening a file.")
            Exit Sub
        Else
            'Check that the file exists in the directory - wrong directory may be shown.
            If Not File.Exists(txtDATFile.Text) Then
                MsgBox("File Not Found: " & txtDATFile.Text)
                Exit Sub
            End If
            My.Settings.PREVDIR = InitDir
            My.Settings.PREVFIL = txtCatalog.Text
            Process(txtDATFile.Text)
            cmdQSave.Enabled = True
            cmdXMLSave.Enabled = True
            cmdDetail.Enabled = True
            cmdShow.Enabled = True
            cmdSummary.Enabled = True
            cmdLList.Enabled = True
            lblStatus.Text = "File loaded and updated."
            ImageFlag = True
            MapShow = New frmShow
            MapShow.Show()
            MapShow.Text = txtDATFile.Text
            lblStatus.Text = "Chart Displayed"
            ProgressBar1.Value = ProgressBar1.Minimum
            ProgressBar1.Maximum = FRIDs.Count * 2
            Exit Sub
        End If
    End Sub
    'This is the submit button used to display the selected ENC. This routine only displays the data as updated from the data set. It does not write anything.
    'The detail buttons do the real work and the quickload or XML save buttons save what is displayed.
    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        lblStatus.Text = "Preparing image...."
        ProgressBar1.Maximum = FRIDs.Count * 2
        ProgressBar1.Value = ProgressBar1.Minimum
        MapShow = New frmShow
        MapShow.Show()
        MapShow.Text = txtDATFile.Text
        lblStatus.Text = ""
    End Sub
    Private Sub cmdQLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQLoad.Click
        lblStatus.Text = "Quickload file ..."
        'Create an instance of BinaryFormatter
        Dim Bx As BinaryFormatter
        Dim Hld As Holdall
        Dim Fil As String
        Fil = txtDATFile.Text
        Dim P As Integer = InStrRev(Fil, ".")
        Fil = Mid(Fil, 1, P - 1) & ".DAT"

        Dim fs As FileStream
        Try
            fs = New FileStream(Fil, FileMode.Open)
        Catch ex As Exception
            MsgBox("File access error : Quickload file not found " & Fil)
            Exit Sub
        End Try

        Bx = New BinaryFormatter

        Me.Cursor = Cursors.WaitCursor

        Try
            Hld = CType(Bx.Deserialize(fs), Holdall)
        Catch ex As Exception
            MsgBox("File load error: " & ex.ToString)
            Me.Cursor = Cursors.Default
            fs.Close()
            Exit Sub
        End Try

        fs.Close()
        CATDs = Hld.CATDS
        DSIDs = Hld.DSIDS
        DSPMs = Hld.DSPMS
        VRIDs = Hld.VRIDS
        FRIDs = Hld.FRIDS

        'Update the COM and SOM factors and the CSCL, DUNI and HUNI settings
        If DSPMs.Count > 0 Then
            Dim DSPM As DSPM = DSPMs(0)
            'Get the multipliers for the COMF and SOMF databases
            COMF = DSPM.COMF : SOMF = DSPM.SOMF : CSCL = DSPM.CSCL : HUNI = DSPM.HUNI : DUNI = DSPM.DUNI
        End If

        'Create the VRID and FRID hashtables.
        ht = New Hashtable(1000)
        For I As Integer = 0 To VRIDs.Count - 1
            ht.Add(VRIDs(I).ID, I)
        Next
        fht = New Hashtable(1000)
        For I As Integer = 0 To FRIDs.Count - 1
            fht.Add(FRIDs(I).ID, I)
        Next
        FileClose()
        Me.Cursor = Cursors.Default
        lblStatus.Text = "Quickload File Loaded"

        MapShow = New frmShow
        MapShow.Show()
        MapShow.Text = txtDATFile.Text
        cmdShow.Enabled = True
        cmdQSave.Enabled = True
        cmdXMLSave.Enabled = True
        cmdLList.Enabled = True
        lblStatus.Text = "Chart Displayed"
        ProgressBar1.Value = ProgressBar1.Minimum
        ProgressBar1.Maximum = FRIDs.Count * 2

    End Sub
    Private Sub cmdQSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQSave.Click
        lblStatus.Text = "Quickload file ..."
        'Create an instance of BinaryFormatter
        Dim Bx As BinaryFormatter
        Dim Hld As New Holdall
        Dim Fil As String
        Me.Cursor = Cursors.WaitCursor
        'Put the databases into the H Holdall which is serializable....
        Hld.CATDS = CATDs
        Hld.DSIDS = DSIDs
        Hld.DSPMS = DSPMs
        Hld.VRIDS = VRIDs
        Hld.FRIDS = FRIDs

        Fil = txtDATFile.Text
        If Fil = "" Then Exit Sub
        Fil = Fil.Remove(Fil.Length - 4, 4) & ".DAT"
        ' Create the file to serialize the DataList to...
        Dim fs As FileStream = New FileStream(Fil, FileMode.Create)

        ' Construct a BinaryFormatter
        Bx = New BinaryFormatter

        ' Instruct the BinaryFormatter to Serialize Hld to the appropriate file.
        Try
            Bx.Serialize(fs, Hld)
            fs.Close()
        Catch ex As Exception
            MsgBox("File save error: " & ex.ToString)
            Me.Cursor = Cursors.Default
            fs.Close()
            Exit Sub
        End Try

        Me.Cursor = Cursors.Default
        cmdQLoad.Enabled = True
        lblStatus.Text = "Quickload File Saved"
    End Sub
    Private Sub cmdXMLLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXMLLoad.Click
        lblStatus.Text = "XML File ..."
        Me.Cursor = Cursors.WaitCursor
        'Create an instance of XmlSerializer
        Dim xs As XmlSerializer
        Dim Hld As Holdall
        Dim FN As String
        FN = txtDATFile.Text
        Dim P As Integer = InStrRev(FN, ".")
        FN = Mid(FN, 1, P - 1) & ".XML"
        ' Create a new instance of  a stream to read from.
        Dim fs As FileStream
        Try
            fs = New FileStream(FN, FileMode.Open)
        Catch ex As Exception
            MsgBox("File access error : XML file not found " & FN)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        ' Construct an XmlSerializer for HoldAll
        xs = New XmlSerializer(GetType(Holdall))

        ' Instruct the XmlSerializer to deserialize fs into Hld.
        Try
            Hld = CType(xs.Deserialize(fs), Holdall)
            fs.Close()
        Catch ex As Exception
            MsgBox("File load error: " & ex.ToString)
            Me.Cursor = Cursors.Default
            fs.Close()
            Exit Sub
        End Try
        CATDs = Hld.CATDS
        DSIDs = Hld.DSIDS
        DSPMs = Hld.DSPMS
        VRIDs = Hld.VRIDS
        FRIDs = Hld.FRIDS
        'Update the COM and SOM factors and the CSCL, DUNI and HUNI settings
        If DSPMs.Count > 0 Then
            Dim DSPM As DSPM = DSPMs(0)
            'Get the multipliers for the COMF and SOMF databases
            COMF = DSPM.COMF : SOMF = DSPM.SOMF : CSCL = DSPM.CSCL : HUNI = DSPM.HUNI : DUNI = DSPM.DUNI
        End If
        'Create the VRID and FRID hashtables.
        ht = New Hashtable(1000) : fht = New Hashtable(1000)
        For I As Integer = 0 To FRIDs.Count - 1
            fht.Add(FRIDs(I).ID, I)
        Next
        ht.Clear()
        For I As Integer = 0 To VRIDs.Count - 1
            ht.Add(VRIDs(I).ID, I)
        Next
        ProgressBar1.Value = ProgressBar1.Minimum
        ProgressBar1.Maximum = FRIDs.Count * 2

        Me.Cursor = Cursors.Default
        lblStatus.Text = "XML File Loaded"

        MapShow = New frmShow
        MapShow.Show()
        MapShow.Text = txtDATFile.Text
        cmdShow.Enabled = True
        cmdXMLSave.Enabled = True
        cmdQSave.Enabled = True
        cmdLList.Enabled = True
    End Sub
    Private Sub cmdXMLSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXMLSave.Click
        lblStatus.Text = "XML file ..."
        Me.Cursor = Cursors.WaitCursor
        Dim xs As XmlSerializer
        Dim Hld As Holdall

        'Put the databases into the H Holdall which is serializable....
        Hld.CATDS = CATDs
        Hld.DSIDS = DSIDs
        Hld.DSPMS = DSPMs
        Hld.VRIDS = VRIDs
        Hld.FRIDS = FRIDs

        Dim FN As String
        FN = txtDATFile.Text
        Dim P As Integer = InStrRev(FN, ".")
        FN = Mid(FN, 1, P - 1) & ".XML"
        ' Create a new instance of  a stream to write to.
        Dim fs As New FileStream(FN, FileMode.Create)

        ' Construct an XmlSerializer for HoldAll
        xs = New XmlSerializer(GetType(Holdall))

        ' Instruct the XmlSerializer to serialize Hld into fs.
        Try
            xs.Serialize(fs, Hld)
            fs.Close()
        Catch ex As Exception
            MsgBox("File save error: " & ex.ToString)
            Me.Cursor = Cursors.Default
            fs.Close()
            Exit Sub
        End Try
        cmdXMLLoad.Enabled = True
        Me.Cursor = Cursors.Default
        lblStatus.Text = "XML file Saved"
    End Sub
    Private Sub cmdAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFile.Click
        Dim P As Integer
        Dim Fil As String
        'Operation - assuming the first file has been opened:
        '  Select the ENC to add by selecting the catalog.
        '  Check that this is not the current ENC (No point in adding the same file to the array again.
        '  Open and process this file into the main records array.
        If CATDs Is Nothing Then
            MsgBox("Use open to display the first ENC before adding a second ENC.")
            Exit Sub
        End If
        Adding = True
        lblStatus.Text = "Adding chart file..."
        'Do this bit because the select command sets the text value to "" which starts a recursive call to tis object.
        'and this kicks off another select after the catalogue has been selected and reset the object pointers.
        ExecSelect()
        P = InStrRev(txtDATFile.Text, ";")      'Parse out the orignaly file name selected from the catalogue
        Fil = Trim(txtDATFile.Text.Substring(P))
        If Fil = "" Then
            MsgBox("Select a file from the catalog before opening a file.")
            Exit Sub
        End If
        'Check that the file exists in the directory - wrong directory may be shown.
        If Not File.Exists(Fil) Then
            MsgBox("File Not Found: " & Fil)
            Exit Sub
        End If
        Process(Fil)
        cmdQSave.Enabled = True
        cmdXMLSave.Enabled = True
        cmdDetail.Enabled = True
        cmdShow.Enabled = True
        cmdSummary.Enabled = True
        cmdLList.Enabled = True
        lblStatus.Text = "File Added."
        ImageFlag = True
        MapShow.Picturebox1.Invalidate()
        MapShow.Text = txtDATFile.Text
        lblStatus.Text = "Multi-file chart displayed"
        ProgressBar1.Value = ProgressBar1.Minimum
        ProgressBar1.Maximum = FRIDs.Count * 2
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        'It seems that any activity on the main window interferes with image writing.
        'Sizing forms to their content interferes, too 
        ImageFlag = False
        MapShow.MakeImage(False)
        MapShow.Picturebox1.Refresh()
        Dim sfFilter As New SaveFileDialog
        With sfFilter
            .Filter = "JPEG|*.jpg|PNG|*.png|TIFF|*.tif|Bitmap|*.bmp|GIF|*.gif"
            .OverwritePrompt = True
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Select Case System.IO.Path.GetExtension(.FileName).ToUpper()
                    Case ".BMP"
                        AreasBuffer.Save(.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                    Case ".GIF"
                        AreasBuffer.Save(.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                    Case ".TIF"
                        Dim myEncoderParams As EncoderParameters = New EncoderParameters(1)
                        Dim myImageCodecInfo As ImageCodecInfo = GetEncoder(ImageFormat.Tiff)

                        'A TIF can also be an image sequence, but we can probably avoid that!
                        'Create a color depth parameter for the encoder object
                        Dim myEncoderParameter As EncoderParameter
                        Dim myEncoder As Encoder
                        Dim C As Integer
                        C = 24
                        myEncoder = Encoder.ColorDepth
                        myEncoderParameter = New EncoderParameter(myEncoder, C)
                        myEncoderParams.Param(0) = myEncoderParameter
                        AreasBuffer.Save(.FileName, myImageCodecInfo, myEncoderParams)
                    Case ".PNG"
                        AreasBuffer.Save(.FileName, System.Drawing.Imaging.ImageFormat.Png)
                    Case ".JPG"
                        Dim myEncoderParams As EncoderParameters = New EncoderParameters(1)
                        Dim myEncoder As Encoder
                        Dim myImageCodecInfo As ImageCodecInfo = GetEncoder(ImageFormat.Jpeg)
                        Dim Quality As Integer = GetFileQuality()
                        'The user selects the quality for the image. The default is 100
                        Dim myEncoderParameter As EncoderParameter
                        myEncoder = Encoder.Quality
                        myEncoderParameter = New EncoderParameter(myEncoder, Quality)
                        myEncoderParams.Param(0) = myEncoderParameter
                        AreasBuffer.Save(.FileName, myImageCodecInfo, myEncoderParams)
                End Select
                lblStatus.Text = "Map image saved to file"
            End If
        End With
        ImageFlag = True

    End Sub
    Private Function GetEncoder(ByVal format As ImageFormat) As ImageCodecInfo
        Dim codecs As ImageCodecInfo() = ImageCodecInfo.GetImageDecoders()
        Dim codec As ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next
        Return Nothing
    End Function
    Private Function GetFileQuality() As Integer
        Dim J As New JPEGQ
        J.ShowDialog()
        If J.DialogResult = Windows.Forms.DialogResult.OK Then
            Return J.DialogValue
        End If
        Return 100
    End Function
    Private Sub cmdSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSummary.Click
        Dim ms As New frmMapInf()
        ms.Show()
        lblStatus.Text = ""

    End Sub
    Private Sub cmdDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDetail.Click
        lblStatus.Text = "Preparing detail information..."
        Nodelist = New List(Of RegionEntry)
        Dim ms As New frmSrcInf()
        ms.Show()

        lblStatus.Text = ""
    End Sub
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub
    Private Sub cmdLList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLList.Click
        frmLList.Show()
        cmdLLExport.Enabled = True
    End Sub
    Private Sub cmdLLExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLLExport.Click
        'Create a csv file of the light list.
        If Not frmLList.Visible Then
            MsgBox("You must display the light list before it can be exported", , "ENC Viewer")
            Exit Sub
        End If
        Dim sfFilter As New SaveFileDialog
        With sfFilter
            .Filter = "Text File|*.txt|CSV File|*.csv|All Files|*.*"
            .OverwritePrompt = True
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    Dim sw As New IO.StreamWriter(.FileName)
                    Dim CSV As String
                    With frmLList.DataGridView1
                        For Each R As DataGridViewRow In .Rows
                            CSV = ""
                            For I As Integer = 0 To R.Cells.Count - 1
                                CSV &= """" & R.Cells(I).Value.ToString & ""","
                            Next
                            sw.WriteLine(CSV.Substring(0, CSV.Length - 1))
                        Next
                    End With
                    sw.Close()
                    sw.Dispose()
                    lblStatus.Text = "Light list has been exported to the nominated file"
                Catch ex As Exception
                    MsgBox("Error in writing to light list file", , "ENC Viewer")
                    Exit Sub
                End Try
            End If
        End With
    End Sub
End Class
