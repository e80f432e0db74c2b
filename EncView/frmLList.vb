' Builds a grid with one row per spatial pointer of every feature whose OBJL is 75, and lets a row
' open that feature in the object viewer. The load handler walks FRIDs and resolves each pointer
' through ht into VRIDs to get a position. It spreads attribute values by ATTL code into fixed
' columns, then builds an on/off timing string for column 11 from the raw values kept in chrCode,
' grpStr and TMK. Each row's Tag keeps the feature's index in FRIDs, which the row header click
' handler passes to Nodelist before rebuilding the shared ObjShow window.
Imports PatternLine
Public Class frmLList

    Private Sub frmLList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' turns off Lightlist option in menu
        encstart.cmdLLExport.Enabled = False
    End Sub

    ''' <summary>
    ''' Rows.Add is given all 16 values of rowdata, so DataGridView1 needs at least 16 columns, in
    ''' the order rowdata fills them.
    ''' </summary>
    Private Sub frmLList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'loads lightlist data into datagridview
        Dim Tpsn, i As Integer

        Dim vr As VRID

        Dim lat, lon As Single
        Dim DX, DY As Double
        Dim LTmp As Double

        Dim FR As FRID
        Dim FSP As FSPT
        Dim ATT As ATTF
        Dim LTR() As Char = {"("c, ")"c}
        ' Morse gives the element pattern read by the code 12 case below.
        Dim Morse As New cMorse

        ' Slots 0 to 15 map to grid columns. Slots 0 and 1 hold position text, and 2 to 14 each
        ' hold one recognised ATTL code. Slot 15 collects every other attribute, separated by
        ' spaces.
        Dim rowdata(15) As String

        For Tpsn = 0 To FRIDs.Count - 1
            FR = FRIDs.Item(Tpsn)
            ' Features with any other OBJL are skipped, and a listed feature with no FSPTs adds no
            ' row.
            If FR.OBJL = 75 Then
                ' rowdata is cleared once per feature; the comment column, which is appended to, once
                ' per spatial pointer as well.
                For i = 0 To 15
                    rowdata(i) = ""
                Next
                For Each FSP In FR.FSPTs
                    rowdata(15) = ""
                    ' ht maps a pointer NAME to an index in VRIDs. Only the first SG2D coordinate
                    ' of that record is used, and it is scaled down by COMF.
                    vr = VRIDs.Item(CInt(ht.Item(FSP.NAME)))

                    lon = vr.SG2Ds(0).XCOO / COMF
                    lat = vr.SG2Ds(0).YCOO / COMF
                    ' The degree controls on frmShow act as formatters here: Value is set and Text
                    ' read back, so the columns take their format. Those controls are left holding
                    ' the last position listed.
                    frmShow.CtlDegText1.Value = lon
                    frmShow.CtlDegText2.Value = lat
                    rowdata(0) = frmShow.CtlDegText1.Text
                    rowdata(1) = frmShow.CtlDegText2.Text
                    Azimuth(DX, DY, ClkPointLon, ClkPointLat, lon, lat)
                    Dim vDirection = DX.ToString & vbTab
                    vDirection &= DY.ToString & vbTab
                    Dim chrCode As String = ""
                    Dim Angle As String = ""
                    Dim grpStr As String = ""
                    Dim multmp As String = ""
                    Dim TMK As String = ""
                    ' A feature's attributes are re-read for every pointer, so all rows of one
                    ' feature repeat columns 2 to 14. If an ATTL code appears twice, the later
                    ' value wins in its fixed column.
                    For Each ATT In FR.ATTFs
                        Select Case ATT.ATTL
                            Case 75
                                rowdata(2) = GetAtrValue(ATT.ATTL, ATT.ATVL)
                            Case 92
                                rowdata(3) = GetAtrValue(ATT.ATTL, ATT.ATVL)
                            Case 107
                                ' chrCode, grpStr, TMK and multmp keep the raw ATVL text rather
                                ' than the looked-up text, because the timing builder below parses
                                ' them with Val.
                                chrCode = ATT.ATVL
                                rowdata(4) = GetAtrValue(ATT.ATTL, chrCode)
                            Case 110
                                rowdata(5) = GetAtrValue(ATT.ATTL, ATT.ATVL)
                            Case 149
                                rowdata(6) = GetAtrValue(ATT.ATTL, ATT.ATVL)
                            Case 136
                                rowdata(7) = GetAtrValue(ATT.ATTL, ATT.ATVL)
                            Case 137
                                rowdata(8) = GetAtrValue(ATT.ATTL, ATT.ATVL)
                            Case 141
                                grpStr = ATT.ATVL
                                rowdata(9) = GetAtrValue(ATT.ATTL, grpStr)
                            Case 142
                                TMK = ATT.ATVL
                                rowdata(10) = GetAtrValue(ATT.ATTL, TMK)
                            Case 143
                                multmp = ATT.ATVL
                                rowdata(11) = GetAtrValue(ATT.ATTL, multmp)
                            Case 95
                                rowdata(12) = GetAtrValue(ATT.ATTL, ATT.ATVL)
                            Case 178
                                rowdata(13) = GetAtrValue(ATT.ATTL, ATT.ATVL)
                            Case 108
                                Angle = ATT.ATVL
                                rowdata(14) = GetAtrValue(ATT.ATTL, Angle)
                            Case 133
                            ' Codes 133, 147 and 148 are dropped: they get no column and are not
                            ' added to column 15.
                            Case 147
                            Case 148
                            Case Else
                                ' Any other code is appended with a trailing space. When
                                ' GetAtrValue answers "Unknown", the raw ATVL is used instead.
                                Dim s As String = GetAtrValue(ATT.ATTL, ATT.ATVL)
                                If s = "Unknown" Then s = ATT.ATVL
                                rowdata(15) &= s & " "
                        End Select
                    Next
                    ' A timing string is built only when no 143 attribute supplied one. Either
                    ' way, column 11 gets multmp at the end.
                    If multmp = "" Then
                        Dim TMPCnt As Integer
                        ' seq keeps one empty entry when there is no group string, so the later
                        ' seq(0) and seq.Length reads have something to index.
                        Dim seq(0) As String
                        seq(0) = ""
                        If grpStr <> "" Then
                            ' The group string is split on ")(" and the brackets are trimmed, so
                            ' "(2)(1)" gives "2" and "1". The first number is the flash count. An
                            ' empty group, "()", is a single flash.
                            seq = System.Text.RegularExpressions.Regex.Split(grpStr, "\)\(")
                            For i = 0 To seq.Length - 1
                                seq(i) = seq(i).Trim(LTR)
                            Next

                            ' "(3)" gives 3. An empty or non-numeric first entry gives Val 0,
                            ' which Math.Max raises to 1.
                            TMPCnt = Math.Max(1, CInt(Val(seq(0).Trim(LTR))))
                        Else
                            TMPCnt = 1
                        End If
                        ' Val reads the leading number of TMK, so an empty or non-numeric TMK
                        ' gives 0. Each case below treats 0 as no period and replaces it with its
                        ' own default.
                        Dim LTDuty As Double = Val(TMK)
                        Dim LTR1 As Double = 1.5
                        ' CInt(Val(chrCode)) picks the pattern, and a code matching no case leaves
                        ' multmp empty, so column 11 is blank. LTR1 starts at 1.5, and the cases
                        ' that don't reset it (2, 8, 13 and 14) use that phase length.
                        Select Case CInt(Val(chrCode))
                            Case 1
                                'Morse Char (0 to 9)
                                multmp = ""
                            ' No string is made for this code, so column 11 stays empty.
                            Case 2, 19
                                'quick
                                If LTDuty = 0 Then
                                    ' The default period is one pair longer than the n pairs. With
                                    ' n=1 the period is 6 s and the string is "1.50+(4.50)".
                                    LTDuty = LTR1 * (TMPCnt * 2 + 2)
                                End If
                                ' If the n on/off pairs take more than 75% of the period, they
                                ' are shrunk to fill 75% of it. A 2 s period with n=1 gives
                                ' "0.75+(1.25)".
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.75 Then LTR1 = LTDuty * 0.75 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                ' The last dark phase takes whatever is left of the period. With
                                ' n=3 and a 10 s period this gives 1.25+(1.25) twice, then
                                ' "1.25+(3.75)", adding up to 10.
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00") & ")"
                            Case 3, 18
                                LTR1 = 2.5
                                'verqk  -veryquick
                                If LTDuty = 0 Then
                                    LTDuty = LTR1 * (TMPCnt * 2 + 2)
                                End If
                                ' Works like the quick case, but with a 2.5 s phase and an 80%
                                ' limit. With n=1 and no period, the period becomes 10 and the
                                ' string "2.50+(7.50)". With n=2 and a 4 s period, 10 > 3.2
                                ' shrinks LTR1 to 0.8, giving "0.80+(0.80)+0.80+(1.60)".
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.8 Then LTR1 = LTDuty * 0.8 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00") & ")"
                            Case 4
                                'ultraqk - Ultra Quick
                                LTR1 = 0.8
                                If LTDuty = 0 Then
                                    LTDuty = LTR1 * (TMPCnt * 2 + 2)
                                End If
                                ' With n=1 and no period, the period is 0.8*4 = 3.2 and the string
                                ' "0.80+(2.40)".
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.75 Then LTR1 = LTDuty * 0.75 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00") & ")"

                            Case 5
                                ' irrev - Interrupted Rapid Irreg Rev
                                LTR1 = 0.4
                                If LTDuty = 0 Then
                                    LTDuty = LTR1 * (TMPCnt * 2 + 2)
                                End If
                                ' A set period can only shrink LTR1, never stretch it. With n=1
                                ' and no period, the period is 1.6 and the string "0.40+(1.20)".
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.75 Then LTR1 = LTDuty * 0.75 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00") & ")"

                            Case 6
                                'alterntg - alternating
                                LTR1 = 0.2
                                If LTDuty = 0 Then
                                    LTDuty = LTR1 * (TMPCnt * 2 + 2)
                                End If
                                ' With n=2 and no period, the period is 0.2*6 = 1.2, giving
                                ' "0.20+(0.20)+0.20+(0.60)".
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.75 Then LTR1 = LTDuty * 0.75 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00") & ")"

                            Case 7
                                'fixed - no dark component
                                If LTDuty = 0 Then LTDuty = 3
                                ' TMPCnt is ignored here. The default 3 s period gives
                                ' "1.50+(1.50)".
                                LTR1 = LTDuty / 2 ' assume an even duty
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")"

                            Case 8
                                ' occulting
                                If LTDuty = 0 Then
                                    LTDuty = LTR1 * (TMPCnt * 2 + 2)
                                End If
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.75 Then LTR1 = LTDuty * 0.75 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    ' Occulting reverses the order: each pair is written dark
                                    ' first, then light, and the remainder becomes the final light
                                    ' phase. With n=1 and no period, the period is 6 and the text
                                    ' "+(1.50)+4.50", which loses its leading plus at column 11.
                                    multmp = multmp & "+(" & Format$(LTR1, "#0.00") & ")+" & Format$(LTR1, "#0.00")
                                Next
                                multmp = multmp & "+(" & Format$(LTR1, "#0.00") & ")+" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00")

                            Case 9
                                ' flash Flashing
                                LTR1 = 0.8
                                If LTDuty = 0 Then
                                    ' Flashing pads the default period with two extra units,
                                    ' 0.8*(2n+4). With n=2 this is 6.4, giving
                                    ' "0.80+(0.80)+0.80+(4.00)".
                                    LTDuty = LTR1 * (TMPCnt * 2 + 4)
                                End If
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.75 Then LTR1 = LTDuty * 0.75 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00") & ")"

                            Case 10
                                'lfl - longflash
                                LTR1 = 0.4
                                If LTDuty = 0 Then
                                    ' With n=1 and no period, the period is 0.4*6 = 2.4 and the
                                    ' string "0.40+(2.00)".
                                    LTDuty = LTR1 * (TMPCnt * 2 + 4)
                                End If
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.75 Then LTR1 = LTDuty * 0.75 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00") & ")"

                            Case 11
                                'iflash - Isophase can't calculate duty
                                LTR1 = 0.2
                                If LTDuty = 0 Then
                                    ' Uses the same formula with a 0.2 s phase. With n=1 and no
                                    ' period, the period is 1.2 and the string "0.20+(1.00)".
                                    LTDuty = LTR1 * (TMPCnt * 2 + 4)
                                End If
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.75 Then LTR1 = LTDuty * 0.75 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00") & ")"

                            Case 12
                                'gp morse
                                Dim MChar As Char = CChar(seq(0).Trim(LTR))
                                Dim MorseDur As Double = 0
                                LTR1 = 0.8 ' default for dot length of 0.8 sec
                                ' A True element counts as three LTR1 (two on, one off) and a
                                ' False element as two (one on, one off). One extra LTR1 is added
                                ' after the loop.
                                For Cmt = 0 To Morse.Length(MChar) - 1
                                    If Morse(MChar)(Cmt) Then
                                        MorseDur = MorseDur + (LTR1 * 3)
                                    Else
                                        MorseDur = MorseDur + (LTR1 * 2)
                                    End If
                                Next
                                MorseDur += LTR1

                                If LTDuty = 0 Then
                                    'just in case - assume no tmk value
                                    LTDuty = MorseDur + LTR1
                                End If
                                ' If the pattern fits the period, LTR1 stays 0.8. Otherwise LTR1
                                ' is scaled by LTDuty/MorseDur so the pattern exactly fills the
                                ' period.
                                If MorseDur < LTDuty Then
                                    ' if morse list duration is less than tmk. Could check for more than 70 % but not at this stage
                                Else
                                    LTR1 = LTR1 * LTDuty / MorseDur
                                    MorseDur = LTDuty
                                End If
                                For Cmt = 0 To Morse.Length(MChar) - 2
                                    If Morse(MChar)(Cmt) Then
                                        multmp = multmp & Format$(LTR1 * 2, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                    Else
                                        multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                    End If
                                Next
                                ' The last element's off phase takes the rest, LTDuty - MorseDur +
                                ' 2*LTR1. For a True,False pattern with no period, MorseDur =
                                ' 2.4+1.6+0.8 = 4.8 and the period is 5.6. The string is
                                ' "1.60+(0.80)+0.80+(2.40)", adding up to 5.6.
                                If Morse(MChar)(Morse.Length(MChar) - 1) Then
                                    multmp = multmp & Format$(LTR1 * 2, "#0.00") & "+(" & Format$(LTDuty - MorseDur + LTR1 + LTR1, "#0.00") & ")"
                                Else
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - MorseDur + LTR1 + LTR1, "#0.00") & ")"
                                End If

                            Case 13
                                'gp - group occulting
                                If seq.Length > 1 Then TMPCnt = CInt(Val(seq(1)))
                                If LTDuty = 0 Then
                                    LTDuty = LTR1 * (TMPCnt * 2 + 2)
                                End If
                                If LTR1 * 2 * TMPCnt > LTDuty * 0.75 Then LTR1 = LTDuty * 0.75 / (TMPCnt * 2)
                                For D = 1 To TMPCnt - 1
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTDuty - (LTR1 * 2 * TMPCnt) + LTR1, "#0.00") & ")"

                            Case 14
                                'gp group flash
                                LTmp = LTR1 * (2 * TMPCnt)
                                LTmp = LTmp + 5
                                If LTDuty < LTmp Then
                                    LTDuty = LTmp
                                End If
                                For D = 1 To TMPCnt
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                ' The loop runs n times rather than n-1, because the closing pair
                                ' is the fixed 2.5 s one. Any period above LTmp lengthens only
                                ' that last dark phase.
                                multmp = multmp & "2.50+(" & Format$(LTDuty - LTmp + 2.5, "0.00") & ")"
                            Case 25
                                'gp group flash 0.8,4.8,.8,4.8 (0.4/2.4s)
                                LTR1 = 0.8
                                ' With n=2 and a 10 s period, LTmp = 3.2+5 = 8.2, giving
                                ' "0.80+(0.80)+0.80+(0.80)+2.50+(4.30)".
                                LTmp = LTR1 * (2 * TMPCnt)
                                LTmp = LTmp + 5
                                If LTDuty < LTmp Then
                                    LTDuty = LTmp
                                End If
                                For D = 1 To TMPCnt
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & "2.50+(" & Format$(LTDuty - LTmp + 2.5, "0.00") & ")"

                            Case 26
                                'gp group flash  (0.4/2.4s)
                                LTR1 = 0.4
                                ' With n=1 and no period, LTmp = 0.8+5 = 5.8, giving
                                ' "0.40+(0.40)+2.50+(2.50)".
                                LTmp = LTR1 * (2 * TMPCnt)
                                LTmp = LTmp + 5
                                If LTDuty < LTmp Then
                                    LTDuty = LTmp
                                End If
                                For D = 1 To TMPCnt
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & "2.50+(" & Format$(LTDuty - LTmp + 2.5, "0.00") & ")"

                            Case 27
                                'gp group flash (0.2/2.4s)
                                LTR1 = 0.2
                                ' With n=3 and a 6 s period, LTmp = 1.2+5 = 6.2 exceeds it. The
                                ' period grows to 6.2 and the last dark phase is 2.50.
                                LTmp = LTR1 * (2 * TMPCnt)
                                LTmp = LTmp + 5
                                If LTDuty < LTmp Then
                                    LTDuty = LTmp
                                End If
                                For D = 1 To TMPCnt
                                    multmp = multmp & Format$(LTR1, "#0.00") & "+(" & Format$(LTR1, "#0.00") & ")+"
                                Next
                                multmp = multmp & "2.50+(" & Format$(LTDuty - LTmp + 2.5, "0.00") & ")"

                        End Select

                    End If

                    ' Trimming plus signs removes the leading one from the occulting form. This
                    ' overwrites the GetAtrValue text set for code 143, so column 11 holds either
                    ' that attribute's raw ATVL or the generated string.
                    rowdata(11) = multmp.Trim("+"c)

                    DataGridView1.Rows.Add(rowdata)
                    ' The feature's FRIDs index goes on the row just added, so all rows of one
                    ' feature share a Tag. The row header click handler reads it back.
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Tag = Tpsn

                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Wraps the clicked row's feature index in a RegionEntry and appends it to the shared
    ''' Nodelist. ObjShow is created and shown on first use; otherwise its tree is cleared and
    ''' restart is called again.
    ''' </summary>
    Private Sub DataGridView1_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseClick
        ' The row is taken from SelectedRows.Item(0) rather than from e, so this relies on the
        ' header click having selected that row.
        Nodelist.Add(New RegionEntry(CInt(DataGridView1.SelectedRows.Item(0).Tag)))
        If Nodelist.Count <= 0 Then Exit Sub
        If ObjShow Is Nothing Then
            ObjShow = New frmObjShow
            ObjShow.Show()
            ObjShow.restart()
        Else
            ObjShow.TreeView1.Nodes.Clear()
            ObjShow.restart()
        End If
        ' Nodes(0) is read right after restart, so that call must leave at least one node in the
        ' tree.
        ObjShow.TreeView1.SelectedNode = ObjShow.TreeView1.Nodes(0)
        ObjShow.TreeView1.Nodes.Item(0).Expand()
    End Sub

End Class
