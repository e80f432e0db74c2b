Imports System.IO
Imports System.Reflection
Imports System.Threading
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests that share the UI thread; when the last of them is done, its windows are closed and
''' its message loop ends, so that the test host can exit.
''' </summary>
<CollectionDefinition("UI")>
Public Class UiCollection
    Implements ICollectionFixture(Of UiCollection), IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    f.Dispose()
                Next
                Application.ExitThread()
            End Sub)
    End Sub
End Class

''' <summary>
''' Runs the tests' Windows Forms work on one STA thread with its own message loop, as the program
''' runs it, answers the modal dialogs that a click opens, and opens the tests' exchange set as a
''' user does.
''' </summary>
Public Module Ui
    Private Host As Control
    Private ReadOnly HostLock As New Object

    ''' <summary>
    ''' Runs Work on the UI thread and waits for it; what it throws fails the calling test.
    ''' </summary>
    Public Sub Run(ByVal Work As Action)
        SyncLock HostLock
            If Host Is Nothing Then
                Dim ready As New ManualResetEvent(False)
                Dim t As New Thread(Sub()
                                        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
                                        Host = New Control
                                        Host.CreateControl()
                                        Dim handle As IntPtr = Host.Handle
                                        ready.Set()
                                        Application.Run()
                                    End Sub)
                t.SetApartmentState(ApartmentState.STA)
                t.IsBackground = True
                t.Start()
                ready.WaitOne()
            End If
        End SyncLock
        Dim err As Exception = Nothing
        Dim done As IAsyncResult = Host.BeginInvoke(Sub()
                                                        Try
                                                            Work()
                                                        Catch ex As Exception
                                                            err = ex
                                                        End Try
                                                    End Sub)
        If Not done.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("The UI thread is still busy after a minute.")
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>
    ''' Starts a timer that runs inside the modal loop of the dialog that the next click opens: once
    ''' a visible form whose type is named TypeName is open, Act gets it. A dialog that never comes
    ''' leaves the timer to stop itself after ten seconds.
    ''' </summary>
    Public Sub Answer(ByVal TypeName As String, ByVal Act As Action(Of Form))
        Dim tm As New Windows.Forms.Timer With {.Interval = 100}
        Dim ticks As Integer = 0
        AddHandler tm.Tick, Sub()
                                ticks += 1
                                If ticks > 100 Then tm.Stop()
                                For Each f As Form In Application.OpenForms
                                    If f.GetType.Name = TypeName AndAlso f.Visible Then
                                        tm.Stop()
                                        Act(f)
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>
    ''' A private field of an object, looked up through its base types.
    ''' </summary>
    Public Function FieldOf(ByVal Target As Object, ByVal Name As String) As Object
        Dim f As FieldInfo = Nothing
        Dim t As Type = Target.GetType
        Do While f Is Nothing
            f = t.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            t = t.BaseType
        Loop
        Return f.GetValue(Target)
    End Function

    ''' <summary>
    ''' The text of a message box (Mono's MessageBoxForm keeps it in a private field).
    ''' </summary>
    Public Function MessageOf(ByVal Box As Form) As String
        Return CStr(FieldOf(Box, "msgbox_text"))
    End Function

    ''' <summary>
    ''' Makes the file dialog that the next click opens choose FileName, as a user who types it and
    ''' presses Open or Save; Nothing cancels the dialog.
    ''' </summary>
    Public Sub ChooseFile(ByVal FileName As String)
        Answer("DialogForm", Sub(f)
                                 Dim dialog As Object = FieldOf(f, "owner")
                                 If FileName Is Nothing Then
                                     CType(FieldOf(dialog, "cancelButton"), Button).PerformClick()
                                 Else
                                     CType(FieldOf(dialog, "fileNameComboBox"), ComboBox).Text = FileName
                                     CType(FieldOf(dialog, "openSaveButton"), Button).PerformClick()
                                 End If
                             End Sub)
    End Sub

    ''' <summary>
    ''' Points the mouse at a pixel of the chart and clicks there: the read-out follows the pointer
    ''' (the program's Idle handler), then the button goes down and the click lands.
    ''' </summary>
    Public Sub ClickChart(ByVal At As Point)
        Cursor.Position = MapShow.Picturebox1.PointToScreen(At)
        CallPrivate(MapShow, "application_Idle", Nothing, EventArgs.Empty)
        Raise(MapShow.Picturebox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, At.X, At.Y, 0))
        Raise(MapShow.Picturebox1, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The centre of the region drawn for the feature with FOID FIDN Fidn.
    ''' </summary>
    Public Function CentreOf(ByVal Fidn As Integer) As Point
        Dim n As Integer = Feature(Fidn)
        Dim all As New List(Of RegionEntry)(PRGts)
        all.AddRange(LRGts) : all.AddRange(ARGts)
        Using g As Graphics = MapShow.Picturebox1.CreateGraphics
            Dim b As RectangleF = all.Find(Function(r) r.ptr = n).reg.GetBounds(g)
            Return New Point(CInt(b.X + b.Width / 2), CInt(b.Y + b.Height / 2))
        End Using
    End Function

    ''' <summary>
    ''' Clicks Button while a timer waits for the message box that it opens; returns its text.
    ''' </summary>
    Public Function MessageFrom(ByVal Button As Button) As String
        Return MessageFrom(AddressOf Button.PerformClick)
    End Function

    ''' <summary>
    ''' Does Act while a timer waits for the message box that it opens; returns its text.
    ''' </summary>
    Public Function MessageFrom(ByVal Act As Action) As String
        Dim text As String = Nothing
        Answer("MessageBoxForm", Sub(f)
                                     text = MessageOf(f)
                                     f.Close()
                                 End Sub)
        Act()
        Return text
    End Function

    ''' <summary>
    ''' Calls a control's protected On... event raiser, as a user's action would.
    ''' </summary>
    Public Sub Raise(ByVal Target As Control, ByVal Name As String, ByVal e As EventArgs)
        Dim m As MethodInfo = Nothing
        Dim t As Type = Target.GetType
        Do While m Is Nothing
            m = t.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            t = t.BaseType
        Loop
        m.Invoke(Target, {e})
    End Sub

    ''' <summary>
    ''' A private member of the program, called by name.
    ''' </summary>
    Public Function CallPrivate(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return Target.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, Args)
    End Function

    ''' <summary>
    ''' A copy of the tests' exchange set in a new folder of its own; returns the folder.
    ''' </summary>
    Public Function CopySet() As String
        Dim src As String = Path.Combine(Path.GetDirectoryName(GetType(Ui).Assembly.Location), "enc")
        Dim dir As String = Path.Combine(Path.GetTempPath, "enc" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        For Each f As String In IO.Directory.GetFiles(src)
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        Return dir
    End Function

    ''' <summary>
    ''' Closes the windows that an earlier test left open, shows the start window, and chooses the
    ''' catalogue of a fresh copy of the exchange set as a user does: its path typed into the
    ''' catalogue box, Select, and a double-click on TESTCELL.000 in the catalogue window.
    ''' </summary>
    Public Function SelectCell() As String
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f IsNot encstart Then f.Close()
        Next
        encstart.Show()
        Dim dir As String = CopySet()
        encstart.txtCatalog.Text = Path.Combine(dir, "CATALOG.031")
        Answer("frmCatalog", Sub(f)
                                 Dim lv As ListView = CType(f, frmCatalog).ListView1
                                 lv.Items(0).Selected = True
                                 Raise(lv, "OnDoubleClick", EventArgs.Empty)
                             End Sub)
        encstart.cmdSelect.PerformClick()
        Return dir
    End Function

    ''' <summary>
    ''' SelectCell, then Open: the cell and its update are read and the chart window opens.
    ''' </summary>
    Public Function OpenCell() As String
        Dim dir As String = SelectCell()
        encstart.cmdOpen.PerformClick()
        Application.DoEvents()
        Return dir
    End Function

    ''' <summary>
    ''' The index in FRIDs of the feature whose FOID FIDN is Fidn (the set's FRID RCID).
    ''' </summary>
    Public Function Feature(ByVal Fidn As Integer) As Integer
        Return FRIDs.FindIndex(Function(f) f.RCID = Fidn)
    End Function

    ''' <summary>
    ''' The value of attribute ATTL of the feature with FOID FIDN Fidn.
    ''' </summary>
    Public Function AttributeOf(ByVal Fidn As Integer, ByVal ATTL As Integer) As String
        Return FRIDs(Feature(Fidn)).ATTFs.Find(Function(a) a.ATTL = ATTL).ATVL
    End Function
End Module
