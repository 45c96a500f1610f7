Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: a scratch program folder, the program's own start, its private members, and
''' answering the modal boxes it opens so that no run hangs.
''' </summary>
Friend Module Harness

    Public ReadOnly Sample As String() = {"/sn:1001", "/sc:A-1001", "/na:丸の内ビル", "/a1:東京都千代田区丸の内一丁目", "/a2:9-1", "/un:demo", "/us:1"}
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' A new folder holding what the build puts beside the exe, without database or settings.
    ''' </summary>
    Public Function NewAppFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "altalio-" & Guid.NewGuid().ToString("N"))
        Dim built As String = AppDomain.CurrentDomain.BaseDirectory
        For Each d As String In {"db", "Icon", "system", "Jpeg/9"}
            Directory.CreateDirectory(Path.Combine(folder, d))
        Next
        File.Copy(Path.Combine(built, "db/C1SimDB.sql"), Path.Combine(folder, "db/C1SimDB.sql"))
        For Each f As String In Directory.GetFiles(Path.Combine(built, "Icon"))
            File.Copy(f, Path.Combine(folder, "Icon", Path.GetFileName(f)))
        Next
        SystemProperty.AppPath = folder
        Return folder
    End Function

    ''' <summary>
    ''' Runs the program's Startup handler with this command line.
    ''' </summary>
    Public Sub Startup(ByVal args As String())
        Dim app As Object = Global.C_AltalioSim.My.MyProject.Application
        SetCommandLine(args)
        CallPrivate(app, "MyApplication_Startup", app, New StartupEventArgs(New ReadOnlyCollection(Of String)(args)))
    End Sub

    ''' <summary>
    ''' Makes args the command line that My.Application.CommandLineArgs gives.
    ''' </summary>
    Public Sub SetCommandLine(ByVal args As String())
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", Flags).SetValue(Global.C_AltalioSim.My.MyProject.Application, New ReadOnlyCollection(Of String)(args))
    End Sub

    ''' <summary>
    ''' Starts the program in folder (a new one when Nothing) and shows its main window once the
    ''' start-up address search is done.
    ''' </summary>
    Public Function OpenMain(Optional ByVal folder As String = Nothing, Optional ByVal args As String() = Nothing) As frmAltalio
        If folder Is Nothing Then folder = NewAppFolder() Else SystemProperty.AppPath = folder
        Startup(If(args, Sample))
        Dim form As New frmAltalio
        Cursor.Position = Point.Empty   ' off the map, so that no pointer move rewrites the status bar
        form.Show()
        Pump(Function() form.tsbFindAddress.Enabled)
        Return form
    End Function

    ''' <summary>
    ''' Processes window messages until done holds (10 s at most).
    ''' </summary>
    Public Sub Pump(ByVal done As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(10)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until done() OrElse Now > limit
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs action and answers the first modal box it opens: with handle when given (which must
    ''' close it), else with reply. Returns the message of a MessageBox, or the box's title.
    ''' </summary>
    Public Function Answer(ByVal action As Action, Optional ByVal reply As DialogResult = DialogResult.OK, Optional ByVal handle As Action(Of Form) = Nothing) As String
        Dim message As String = Nothing
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms
                        If f.Modal Then
                            timer.Stop()
                            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", Flags)
                            message = If(text Is Nothing, f.Text, CStr(text.GetValue(f)))
                            If handle Is Nothing Then f.DialogResult = reply Else handle(f)
                            Exit For
                        End If
                    Next
                End Sub
            timer.Start()
            action()
            timer.Stop()
        End Using
        Return message
    End Function

    ''' <summary>
    ''' Asserts that a box on a tool bar can be used: shown, at least width pixels wide and inside
    ''' the top area above the map.
    ''' </summary>
    Public Sub AssertInView(ByVal form As frmAltalio, ByVal box As Control, ByVal width As Integer)
        Dim top As SplitterPanel = form.SplitContainer5.Panel1
        Assert.True(box.Visible)
        Assert.InRange(box.Width, width, Integer.MaxValue)
        Assert.True(top.RectangleToScreen(top.ClientRectangle).Contains(box.RectangleToScreen(box.ClientRectangle)), box.Name & " lies outside the top area")
    End Sub

    Public Function Box(ByVal form As frmAltalio, ByVal name As String) As UtilityTextBox
        Return DirectCast(GetPrivate(form, name), UtilityTextBox)
    End Function

    ''' <summary>
    ''' Selects the area x, y, width, height (pixels) through its boxes and 変更.
    ''' </summary>
    Public Sub SetArea(ByVal form As frmAltalio, ByVal x As String, ByVal y As String, ByVal width As String, ByVal height As String)
        form.tsbSelectArea.PerformClick()
        Box(form, "_utxtX").Text = x
        Box(form, "_utxtY").Text = y
        Box(form, "_utxtWidth").Text = width
        Box(form, "_utxtHeight").Text = height
        form.tsbChangeArea.PerformClick()
    End Sub

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    ''' <summary>
    ''' A private field, or a WithEvents one, which VB keeps behind a property of that name.
    ''' </summary>
    Public Function GetPrivate(ByVal target As Object, ByVal name As String) As Object
        Dim field As FieldInfo = target.GetType().GetField(name, Flags)
        Return If(field IsNot Nothing, field.GetValue(target), target.GetType().GetProperty(name, Flags).GetValue(target))
    End Function


    ''' <summary>
    ''' The map objects of form with this ID.
    ''' </summary>
    Public Function Objects(ByVal form As frmAltalio, ByVal id As String) As List(Of MpgCustom.BaseObject)
        Return DirectCast(GetPrivate(form, "_customList"), ArrayList).Cast(Of MpgCustom.BaseObject)().Where(Function(o) o.ID = id).ToList()
    End Function

    ''' <summary>
    ''' The one text object of form with this ID.
    ''' </summary>
    Public Function TextObjectOf(ByVal form As frmAltalio, ByVal id As String) As MpgCustom.TextObject
        Return DirectCast(Objects(form, id).Single(), MpgCustom.TextObject)
    End Function

    ''' <summary>
    ''' A mouse action on the map at a client pixel, through the map control as Windows Forms raises it.
    ''' </summary>
    Public Sub Mouse(ByVal form As frmAltalio, ByVal what As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left)
        CallPrivate(form.altalioMap, "OnMouse" & what, New MouseEventArgs(button, 1, x, y, If(what = "Wheel", -120, 0)))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A pixel of the map as a point in the map's units.
    ''' </summary>
    Public Function At(ByVal form As frmAltalio, ByVal x As Integer, ByVal y As Integer) As MpgCommon.PointLL
        Return form.altalioMap.Convert(New Point() {New Point(x, y)})(0)
    End Function

    ''' <summary>
    ''' Runs SQL on the program's database file and returns the first column of the first row.
    ''' </summary>
    Public Function Query(ByVal sql As String) As Object
        Using conn As New SqliteConnection("Data Source=" & Path.Combine(SystemProperty.AppPath, "db", "C1SimDB.mdb"))
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

End Module
