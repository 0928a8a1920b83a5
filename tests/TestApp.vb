Imports System.Diagnostics
Imports System.Reflection
Imports System.Threading
Imports System.Xml
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program in-process through ModMK0391_Main.Main with a fresh DB stand-in and a settings file of
''' the test's own; a script drives the main form and queued answers handle the dialogs it opens.
''' </summary>
Public Module TestApp
    Public ReadOnly Root As String = FindRoot()
    Public Work As String
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Dictionary(Of String, Queue(Of Action(Of Form)))
    Private ReadOnly Handled As New HashSet(Of Form)
    Private mException As Exception
    ''' <summary>Forms still open from an earlier run, left out of this one.</summary>
    Private leftOver As New List(Of Form)

    Private Function FindRoot() As String
        Dim strDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(strDir, "stubs", "db", "db.sh"))
            strDir = Path.GetDirectoryName(strDir.TrimEnd("/"c))
        Loop
        Return strDir
    End Function

    Public ReadOnly Property IniDir As String
        Get
            Return Path.Combine(Application.StartupPath, "INI")
        End Get
    End Property

    ''' <summary>Fresh DB, work folder and settings (values of the shipped settings file changed by pairs).</summary>
    Public Sub NewSession(ParamArray settings() As String)
        Dim p As Process = Process.Start(New ProcessStartInfo("bash", """" & Path.Combine(Root, "stubs", "db", "db.sh") & """ start") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Work = Path.Combine(Path.GetTempPath(), "mk0391test_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Work, "DATA"))
        Directory.CreateDirectory(IniDir)
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(Root, "src", "INI", "初期設定.xml"))
        For Each strName As String In {"XmlCSV_READ_PATH", "XmlCSV_READ_PATHLast", "XmlCSV_WRITE_PATH", "XmlCSV_WRITE_PATHLast", "XmlPDF_PATH"}
            doc.DocumentElement(strName).InnerText = Path.Combine(Work, "DATA")
        Next
        doc.DocumentElement("XmlLOG_PATH").InnerText = Path.Combine(Work, "LOG")
        For i As Integer = 0 To settings.Length - 1 Step 2
            doc.DocumentElement(settings(i)).InnerText = settings(i + 1)
        Next
        ' In-process the program's folder is the test host's; the built MK0391.exe beside the tests has its own.
        For Each strIni As String In {IniDir, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "INI")}
            doc.Save(Path.Combine(strIni, "初期設定.xml"))
            File.Delete(Path.Combine(strIni, "MK0391_仕入CSV取込.xml"))
        Next
        Messages.Clear()
        Answers.Clear()
    End Sub

    Public Function DataDir(ByVal strSub As String) As String
        Return Path.Combine(Work, "DATA", strSub)
    End Function

    ''' <summary>Answers the next dialog of the given form type.</summary>
    Public Sub Answer(ByVal strType As String, ByVal action As Action(Of Form))
        If Not Answers.ContainsKey(strType) Then Answers(strType) = New Queue(Of Action(Of Form))
        Answers(strType).Enqueue(action)
    End Sub

    ''' <summary>Starts the program, runs the script on its main form once shown, then closes it.</summary>
    Public Sub Run(ByVal script As Action(Of CsvImportForm))
        mException = Nothing
        Handled.Clear()
        leftOver = Application.OpenForms.Cast(Of Form).ToList
        Dim t As New Thread(
            Sub()
                Dim blnStarted As Boolean = False
                Dim tmr As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler tmr.Tick, AddressOf Dialog_Tick
                AddHandler Application.ThreadException, AddressOf App_ThreadException
                Dim idle As EventHandler =
                    Sub()
                        Dim frm As CsvImportForm = Application.OpenForms.OfType(Of CsvImportForm).FirstOrDefault
                        If blnStarted OrElse frm Is Nothing OrElse Not frm.Visible OrElse Application.OpenForms.Count > 1 + leftOver.Count Then Return
                        ' Not while a dialog's loop or the form's Shown is still running.
                        If New StackTrace().GetFrames().Any(Function(f) f.GetMethod.Name = "ShowDialog" OrElse f.GetMethod.Name = "OnShown") Then Return
                        blnStarted = True
                        tmr.Start()
                        frm.BeginInvoke(New MethodInvoker(
                            Sub()
                                Try
                                    script(frm)
                                Catch ex As Exception
                                    mException = ex
                                End Try
                                If Not frm.IsDisposed Then frm.Close()
                            End Sub))
                    End Sub
                AddHandler Application.Idle, idle
                tmr.Start()
                Try
                    ModMK0391_Main.Main()
                Catch ex As Exception
                    mException = ex
                End Try
                tmr.Dispose()
                RemoveHandler Application.Idle, idle
                RemoveHandler Application.ThreadException, AddressOf App_ThreadException
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(60000) Then
            Dim strOpen As String = String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType.Name))
            ' Closes what is left open so that later tests start clean.
            For Each frm As Form In Application.OpenForms.Cast(Of Form).Reverse.ToList
                frm.BeginInvoke(New MethodInvoker(AddressOf frm.Close))
            Next
            t.Join(10000)
            Throw New TimeoutException("program did not close; open: " & strOpen & "; messages: " & String.Join(",", Messages), mException)
        End If
        If mException IsNot Nothing Then Throw New Exception("program failed", mException)
    End Sub

    Private Sub App_ThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        mException = e.Exception
    End Sub

    Private Sub Dialog_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Handled.RemoveWhere(Function(f) f.IsDisposed OrElse Not f.Visible)
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If TypeOf frm Is CsvImportForm OrElse leftOver.Contains(frm) OrElse Not frm.Visible OrElse Handled.Contains(frm) Then Continue For
            Dim strType As String = frm.GetType.Name
            If strType = "MessageBoxForm" Then
                Handled.Add(frm)
                Messages.Add(CStr(frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
                frm.Close()
            ElseIf Answers.ContainsKey(strType) AndAlso Answers(strType).Count > 0 Then
                Handled.Add(frm)
                Dim answerAction As Action(Of Form) = Answers(strType).Dequeue()
                ' Posted, so that a dialog the answer opens is answered by a later tick.
                frm.BeginInvoke(New MethodInvoker(
                    Sub()
                        Try
                            answerAction(frm)
                        Catch ex As Exception
                            mException = ex
                            frm.Close()
                        End Try
                    End Sub))
            End If
        Next
    End Sub

    ''' <summary>A key pressed on a form (its KeyDown, with KeyPreview as the user's key reaches it).</summary>
    Public Sub Press(ByVal frm As Form, ByVal keyData As Keys)
        frm.GetType.GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {New KeyEventArgs(keyData)})
    End Sub

    Public Sub Release(ByVal frm As Form, ByVal keyData As Keys)
        frm.GetType.GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {New KeyEventArgs(keyData)})
    End Sub

    ''' <summary>Shift held while the F-key is pressed (page 2 of the keys).</summary>
    Public Sub PressShift(ByVal frm As Form, ByVal key As Keys)
        Press(frm, Keys.ShiftKey Or Keys.Shift)
        Press(frm, key Or Keys.Shift)
        Release(frm, Keys.ShiftKey)
    End Sub

    ''' <summary>Answers the next file dialog with strFile.</summary>
    Public Sub FileDialogAnswer(ByVal strFile As String)
        Answer("DialogForm", Sub(frm)
                                 frm.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType Is GetType(ComboBox)).Last.Text = strFile
                                 frm.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                             End Sub)
    End Sub

    Public Function Ctl(Of T As Control)(ByVal frm As Control, ByVal strName As String) As T
        Return CType(frm.Controls.Find(strName, True)(0), T)
    End Function

    Public Function Field(Of T)(ByVal obj As Object, ByVal strName As String) As T
        Return CType(obj.GetType.GetField(strName, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj), T)
    End Function

    ''' <summary>Header panel slot i as shown.</summary>
    Public Function Header(ByVal frm As Form, ByVal i As Integer) As String
        Return Ctl(Of Label)(frm, "lblHP" & i).Text
    End Function

    Public Function Scalar(ByVal strSQL As String) As Object
        Using cnn As New NpgsqlConnection("Host=127.0.0.1;Port=5439;Database=mate;Username=mate;Password=mate")
            cnn.Open()
            Using cmd As New NpgsqlCommand(strSQL, cnn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Writes an import file (UTF-8, as Encoding.Default reads it here).</summary>
    Public Function WriteCsv(ByVal strFile As String, ParamArray lines() As String) As String
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        File.WriteAllLines(strFile, lines)
        Return strFile
    End Function
End Module
