Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Test helpers: every test body runs on one STA thread that owns all forms; modal dialogs opened by
''' the program are answered from a queue; the database and the settings files are reset per test.
''' </summary>
Public Module TestUI

    Private ReadOnly mqueWork As New BlockingCollection(Of Action)
    Private mthdUI As Thread
    Private ReadOnly mqueAnswer As New Queue(Of Action(Of Form))
    Private ReadOnly mlstSeen As New List(Of Form)
    Public ReadOnly Messages As New List(Of String)
    Private mstrUnexpected As String
    Private WithEvents mtmrAnswer As Windows.Forms.Timer

    ''' <summary>Runs body on the UI thread with a fresh database and settings, then closes every form.</summary>
    Public Sub Run(ByVal body As Action)
        If mthdUI Is Nothing Then
            mthdUI = New Thread(Sub()
                                    For Each work As Action In mqueWork.GetConsumingEnumerable()
                                        work()
                                    Next
                                End Sub)
            mthdUI.SetApartmentState(ApartmentState.STA)
            mthdUI.IsBackground = True
            mthdUI.Start()
        End If

        Dim exError As Exception = Nothing
        Using evtDone As New ManualResetEventSlim
            mqueWork.Add(Sub()
                             Try
                                 ResetData()
                                 body()
                                 If mstrUnexpected <> "" Then Throw New Exception("unanswered dialog: " & mstrUnexpected)
                                 If mqueAnswer.Count > 0 Then Throw New Exception(mqueAnswer.Count & " expected dialog(s) did not open")
                             Catch ex As Exception
                                 exError = ex
                             Finally
                                 CloseAll()
                                 evtDone.Set()
                             End Try
                         End Sub)
            evtDone.Wait()
        End Using
        If exError IsNot Nothing Then Throw New Exception(exError.Message & " " & mstrUnexpected, exError)
    End Sub

    Public ReadOnly Property BinPath As String
        Get
            Return IO.Path.GetDirectoryName(GetType(TestUI).Assembly.Location)
        End Get
    End Property

    Public ReadOnly Property RepoPath As String
        Get
            Return IO.Path.GetFullPath(IO.Path.Combine(BinPath, "..", "..", ".."))
        End Get
    End Property

    Private Sub ResetData()
        For Each strFile As String In IO.Directory.GetFiles(IO.Path.Combine(RepoPath, "src", "INI"))
            IO.File.Copy(strFile, IO.Path.Combine(BinPath, "INI", IO.Path.GetFileName(strFile)), True)
        Next
        Exec(IO.File.ReadAllText(IO.Path.Combine(RepoPath, "db", "schema.sql")) & IO.File.ReadAllText(IO.Path.Combine(RepoPath, "stubs", "db", "seed.sql")))

        gobjCommDB = New clsCommDB.mclsCommDB
        mqueAnswer.Clear()
        mlstSeen.Clear()
        Messages.Clear()
        mstrUnexpected = ""
    End Sub

    ''' <summary>Runs SQL on the test database.</summary>
    Public Function Exec(ByVal strSQL As String) As Object
        Using cnn As New Npgsql.NpgsqlConnection("Host=127.0.0.1;Port=5442;Database=mt0525;Username=postgres")
            cnn.Open()
            Using cmd As New Npgsql.NpgsqlCommand(strSQL, cnn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Queues the handler for the next modal dialog that opens.</summary>
    Public Sub Answer(ByVal handler As Action(Of Form))
        mqueAnswer.Enqueue(handler)
        If mtmrAnswer Is Nothing Then
            mtmrAnswer = New Windows.Forms.Timer With {.Interval = 50}
        End If
        mtmrAnswer.Start()
    End Sub

    ''' <summary>Queues a press on the button whose text or name contains one of the words.</summary>
    Public Sub Answer(ByVal ParamArray strButton() As String)
        Answer(Sub(f) Press(f, strButton))
    End Sub

    Private Sub mtmrAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmrAnswer.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If frm.Modal AndAlso frm.Visible AndAlso Not mlstSeen.Contains(frm) Then
                mlstSeen.Add(frm)
                AddHandler frm.VisibleChanged, AddressOf DialogHidden
                Messages.Add(DialogText(frm))
                If mqueAnswer.Count = 0 Then
                    mstrUnexpected &= DialogText(frm) & " "
                    frm.Close()
                    Return
                End If
                Dim handler As Action(Of Form) = mqueAnswer.Dequeue()
                frm.BeginInvoke(New Action(Sub()
                                               Try
                                                   handler(frm)
                                               Catch ex As Exception
                                                   mstrUnexpected &= ex.Message & " "
                                                   frm.Close()
                                               End Try
                                           End Sub))
                Return
            End If
        Next
    End Sub

    ''' <summary>A dialog shown again (the program keeps some) is answered again.</summary>
    Private Sub DialogHidden(ByVal sender As Object, ByVal e As EventArgs)
        If CType(sender, Form).Visible Then Return
        RemoveHandler CType(sender, Form).VisibleChanged, AddressOf DialogHidden
        mlstSeen.Remove(CType(sender, Form))
    End Sub

    ''' <summary>A dialog's caption and message text.</summary>
    Public Function DialogText(ByVal frm As Form) As String
        Dim fld As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fld IsNot Nothing Then Return fld.GetValue(frm).ToString
        Return frm.Text
    End Function

    ''' <summary>Clicks the first button of the form whose text or name contains one of the words.</summary>
    Public Sub Press(ByVal frm As Control, ByVal ParamArray strButton() As String)
        For Each ctl As Control In AllControls(frm)
            If TypeOf ctl Is Button AndAlso strButton.Any(Function(s) ctl.Text.Contains(s) OrElse ctl.Name.Contains(s)) Then
                CType(ctl, Button).PerformClick()
                Return
            End If
        Next
        Throw New Exception("no button " & String.Join("/", strButton) & " on " & frm.Text)
    End Sub

    Public Iterator Function AllControls(ByVal ctl As Control) As IEnumerable(Of Control)
        For Each child As Control In ctl.Controls
            Yield child
            For Each grand As Control In AllControls(child)
                Yield grand
            Next
        Next
    End Function

    ''' <summary>
    ''' A key press: on the grid through its command keys, as a key reaching the focused grid; elsewhere
    ''' as the control's KeyDown.
    ''' </summary>
    Public Sub Key(ByVal ctl As Control, ByVal keyData As Keys)
        If TypeOf ctl Is GrapeCity.Win.ElTabelle.MultiRowSheet Then
            GetType(Control).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl.Controls.OfType(Of DataGridView).First(), {New Message, keyData})
        Else
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New KeyEventArgs(keyData)})
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>A pick from a combo's list with the mouse: the list opens, the pick is committed, the list closes.</summary>
    Public Sub PickFromList(ByVal cbo As ComboBox, ByVal intIndex As Integer)
        Dim flg As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        GetType(ComboBox).GetMethod("OnDropDown", flg).Invoke(cbo, {EventArgs.Empty})
        cbo.SelectedIndex = intIndex
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", flg).Invoke(cbo, {EventArgs.Empty})
        GetType(ComboBox).GetMethod("OnDropDownClosed", flg).Invoke(cbo, {EventArgs.Empty})
    End Sub

    ''' <summary>Types text into a key field and moves on, with the field's checks.</summary>
    Public Sub Enter(ByVal frm As Form, ByVal ctl As Control, ByVal strText As String)
        ctl.Focus()
        ctl.Text = strText
        frm.SelectNextControl(ctl, True, True, True, True)
        Application.DoEvents()
    End Sub

    ''' <summary>Opens the main window as the program starts it and waits until it is ready.</summary>
    Public Function Start() As frmMT0525
        Dim frm As New frmMT0525(gobjCommDB)
        frm.Show()
        Application.DoEvents()
        Application.DoEvents()
        Return frm
    End Function

    Private Sub CloseAll()
        If mtmrAnswer IsNot Nothing Then mtmrAnswer.Stop()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            frm.Dispose()
        Next
        Application.DoEvents()
    End Sub

End Module
