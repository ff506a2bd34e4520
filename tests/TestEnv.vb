Imports System.Threading
Imports Mono.Data.Sqlite

' The program keeps its state in modules and default form instances: run the tests one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Sets a test up as the program sets itself up (GPath, mode, new file), runs it on a UI thread of
''' its own, reads the databases and answers message boxes.
''' </summary>
Friend Module TestEnv

    ''' <summary>The program's folder: EW.exe with its built .ewj files.</summary>
    Friend ReadOnly AppDir As String = Path.GetDirectoryName(GetType(EW.frmMother).Assembly.Location)

    ''' <summary>The fonts run.sh gives the program (fonts.conf), set before System.Drawing first reads them.</summary>
    Sub New()
        Environment.SetEnvironmentVariable("FONTCONFIG_FILE", Path.Combine(AppDir, "fonts.conf"))
    End Sub

    ''' <summary>
    ''' Runs body on a new STA thread (fresh default form instances, as at a program start) and
    ''' rethrows what it threw.
    ''' </summary>
    Friend Sub OnUiThread(ByVal body As Action)
        Dim err As Exception = Nothing
        Dim unexpected As MessageAnswers = Nothing
        ' An exception in an event handler reaches Application.ThreadException, not body: it fails the test too.
        Dim uiError As New Threading.ThreadExceptionEventHandler(Sub(s, e) If err Is Nothing Then err = e.Exception)
        Dim t As New Thread(Sub()
                                Try
                                    AddHandler Application.ThreadException, uiError
                                    unexpected = New MessageAnswers()
                                    body()
                                Catch ex As Exception
                                    If err Is Nothing Then err = ex
                                Finally
                                    RemoveHandler Application.ThreadException, uiError
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        Try
                                            f.Dispose()
                                        Catch
                                        End Try
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(60000) Then Throw New TimeoutException("test thread did not end: " & String.Join(" / ", unexpected.Texts))
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>
    ''' The program's start as far as frmMother_Load (splash, printer, masters): the system
    ''' databases go into the program's GPath first when absent, as the installer puts them.
    ''' </summary>
    Friend Sub StartProgram()
        Dim installed As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "OBVATRA", "The Earth Works 1904")
        Directory.CreateDirectory(installed)
        For Each f As String In {"System.ewj", "SysConf320.ewj"}
            If Not File.Exists(Path.Combine(installed, f)) Then File.Copy(Path.Combine(AppDir, f), Path.Combine(installed, f))
        Next
        Forms.frmMother.Show()
    End Sub

    ''' <summary>
    ''' A fresh GPath holding copies of the system databases, with the module state frmMother_Load
    ''' sets; then the new file of the given mode (0 road, 1 river) as frmSubMain's 実行 makes it.
    ''' </summary>
    Friend Sub NewFile(ByVal mode As Short)
        StartProgram()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ewtests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each f As String In {"System.ewj", "SysConf320.ewj"}
            File.Copy(Path.Combine(AppDir, f), Path.Combine(dir, f))
        Next
        EW.sdmCommon.GPath = dir
        EW.sdmCommon.dataMode = mode
        EW.sdmCommon.openFlag = 0
        EW.sdmCommon2.isAbort = False
        Assert.Equal(0S, EW.sdmCommon2.CreateNewFile())
    End Sub

    ''' <summary>The program's default form instances (frmMainmenu, frmMother …).</summary>
    Friend ReadOnly Property Forms As EW.My.MyProject.MyForms
        Get
            Return EW.My.MyProject.Forms
        End Get
    End Property

    Friend ReadOnly Property GPath As String
        Get
            Return EW.sdmCommon.GPath
        End Get
    End Property

    ''' <summary>Types text into a cell as the user does: edit, then leave the edit (BeforeColUpdate runs).</summary>
    Friend Sub TypeCell(ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        grid.Row = row
        grid.Col = col
        grid.EditActive = True
        DirectCast(grid.Controls(0), DataGridView).EditingControl.Text = text
        grid.EditActive = False
        Application.DoEvents()
    End Sub

    ''' <summary>A screen point just below the top edge of a shown grid cell, in the middle of its width.</summary>
    Friend Function CellTop(ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal row As Integer, ByVal col As Integer) As Drawing.Point
        Application.DoEvents()
        Dim v As DataGridView = DirectCast(grid.Controls(0), DataGridView)
        Dim r As Drawing.Rectangle = v.GetCellDisplayRectangle(col, row, False)
        Return v.PointToScreen(New Drawing.Point(r.X + r.Width \ 2, r.Y + 2))
    End Function

    ''' <summary>The control a click at a screen point on a form reaches: the innermost visible one there.</summary>
    Friend Function ControlAt(ByVal f As Form, ByVal p As Drawing.Point) As Control
        Dim c As Control = f
        Do
            Dim n As Control = c.GetChildAtPoint(c.PointToClient(p), GetChildAtPointSkip.Invisible)
            If n Is Nothing Then Return c
            c = n
        Loop
    End Function

    ''' <summary>
    ''' Runs act once on the first visible form of type T (that match accepts) once it is shown: a modal
    ''' dialog the test drives. Not from a DoEvents inside a Load, where Mono shows the form before its
    ''' Load has finished; and from the message loop, not inside the tick, so modal boxes it opens are answered.
    ''' </summary>
    Friend Function WhenShown(Of T As Form)(ByVal act As Action(Of T), Optional ByVal match As Func(Of T, Boolean) = Nothing) As System.Windows.Forms.Timer
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (match Is Nothing OrElse match(x)))
                                If f Is Nothing OrElse New StackTrace().GetFrames().Any(Function(fr) fr.GetMethod().Name = "OnLoad") Then Return
                                tm.Stop()
                                f.BeginInvoke(New Action(Sub() act(f)))
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>Rows of a query on a database file in GPath (Tmp.ewj unless named).</summary>
    Friend Function Query(ByVal sql As String, Optional ByVal db As String = "Tmp.ewj") As DataTable
        Using cn As New SqliteConnection("Data Source=" & Path.Combine(GPath, db))
            cn.Open()
            Dim dt As New DataTable()
            Using cmd As New SqliteCommand(sql, cn)
                dt.Load(cmd.ExecuteReader())
            End Using
            Return dt
        End Using
    End Function

    Friend Function Scalar(ByVal sql As String, Optional ByVal db As String = "Tmp.ewj") As Object
        Dim dt As DataTable = Query(sql, db)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function

    Friend Sub Exec(ByVal sql As String, Optional ByVal db As String = "Tmp.ewj")
        Using cn As New SqliteConnection("Data Source=" & Path.Combine(GPath, db))
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Module

''' <summary>
''' Answers every message box shown on this thread while it lives: the next reply of the queue
''' (OK when it is empty); keeps each box's text in Texts. Only the newest live instance answers.
''' </summary>
Friend Class MessageAnswers
    Implements IDisposable

    <ThreadStatic> Private Shared newest As MessageAnswers
    Private ReadOnly previous As MessageAnswers
    Private ReadOnly timer As New System.Windows.Forms.Timer With {.Interval = 50}
    Private ReadOnly replies As Queue(Of DialogResult)
    Friend ReadOnly Texts As New List(Of String)

    Friend Sub New(ByVal ParamArray answers() As DialogResult)
        replies = New Queue(Of DialogResult)(answers)
        previous = newest
        newest = Me
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If newest IsNot Me Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(replies.Count > 0, replies.Dequeue(), DialogResult.OK)
            ElseIf TypeOf f Is EW.frmSplash AndAlso f.Visible Then
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
        If newest Is Me Then newest = previous
    End Sub

End Class
