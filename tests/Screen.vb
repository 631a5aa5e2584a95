Imports System.Data.OracleClient
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Xml

''' <summary>
''' Starts the program as My.Application does, on a UI thread of its own, and drives it as a user
''' would: keys go through the controls' own message handling, and every modal dialog or message box
''' is answered from a timer on the UI thread (queued answers first; a message box is otherwise
''' answered Yes, anything else unexpected is cancelled and noted).
''' </summary>
Friend NotInheritable Class Screen
    Implements IDisposable

    Public Form As frmSK0550
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly mAnswers As New Queue(Of Action(Of Form))
    Private ReadOnly mReady As New ManualResetEvent(False)
    Private ReadOnly mSince As New Dictionary(Of Form, Date)
    Private mThread As Thread
    Private mError As Exception

    Private Shared ReadOnly mWndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
    Public Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public Shared ReadOnly SettingsFile As String = Path.Combine(Folder, "INI", "NnsMate.xml")
    Private Shared ReadOnly mSettings As String = File.ReadAllText(Path.Combine(Folder, "NnsMate.orig.xml"))

    ''' <summary>Resets the discounts and the settings ("Xml処理店舗=1" changes one field), then starts the program.</summary>
    Public Shared Function Open(ParamArray settings() As String) As Screen
        Dim s As New Screen(settings)
        s.Start()
        Return s
    End Function

    Public Sub New(ParamArray settings() As String)
        Dim doc As New XmlDocument
        doc.LoadXml(mSettings)
        For Each kv As String In settings
            Dim p() As String = kv.Split("="c)
            doc.GetElementsByTagName(p(0))(0).InnerText = p(1)
        Next
        doc.Save(SettingsFile)
        Exec("delete from HINWARI")
        Exec("delete from HINWANM")
        Exec("update SNAME set VALUE1 = 0 where MAIN = 999 and SUB = 65")
    End Sub

    ''' <summary>Queues the answer to the next modal form that opens.</summary>
    Public Sub Answer(a As Action(Of Form))
        SyncLock mAnswers
            mAnswers.Enqueue(a)
        End SyncLock
    End Sub

    Public Sub Start()
        mThread = New Thread(Sub()
                                 Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler tm.Tick, AddressOf Tick
                                 tm.Start()
                                 Try
                                     Call New Global.SK0550.My.MyApplication().Run(New String() {})
                                 Catch ex As Exception
                                     mError = ex
                                     mReady.Set()
                                 End Try
                             End Sub)
        mThread.SetApartmentState(ApartmentState.STA)
        mThread.IsBackground = True
        mThread.Start()
        Assert.True(mReady.WaitOne(60000), "the screen did not start")
        If mError IsNot Nothing Then Throw mError
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        Dim forms As New List(Of Form)
        For Each f As Form In Application.OpenForms
            forms.Add(f)
        Next
        forms.Reverse()
        For Each f As Form In forms
            If Form Is Nothing AndAlso TypeOf f Is frmSK0550 Then Form = DirectCast(f, frmSK0550)
            If Not (f.Modal AndAlso f.Visible) Then Continue For
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If text IsNot Nothing AndAlso Not mSince.ContainsKey(f) Then Messages.Add(CStr(text.GetValue(f)))
            If Not mSince.ContainsKey(f) Then mSince(f) = Now
            Dim a As Action(Of Form) = Nothing
            SyncLock mAnswers
                If mAnswers.Count > 0 Then a = mAnswers.Dequeue()
            End SyncLock
            If a IsNot Nothing Then
                a(f)
            ElseIf text IsNot Nothing Then
                f.DialogResult = DialogResult.Yes
            ElseIf (Now - mSince(f)).TotalSeconds > 5 Then
                Messages.Add("unexpected " & f.GetType().Name)
                f.DialogResult = DialogResult.Cancel
            End If
            Return
        Next
        If Form IsNot Nothing AndAlso Form.pnlKey.Enabled Then mReady.Set()
    End Sub

    Public Sub Ui(a As Action)
        Form.Invoke(a)
    End Sub

    Public Function Ui(Of T)(f As Func(Of T)) As T
        Return DirectCast(Form.Invoke(f), T)
    End Function

    ''' <summary>The control that has the focus, in the active form (a dialog while one is open).</summary>
    Public Shared Function Focused(c As Control) As Control
        If c.Focused Then Return c
        For Each ch As Control In c.Controls
            Dim r As Control = Focused(ch)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

    ''' <summary>The open modal form, or else the screen.</summary>
    Public Shared Function Top() As Form
        Dim r As Form = Nothing
        For Each f As Form In Application.OpenForms
            If r Is Nothing OrElse (f.Modal AndAlso f.Visible) Then r = f
        Next
        Return r
    End Function

    Private Shared Sub Send(msg As Integer, w As Integer, Optional c As Control = Nothing)
        If c Is Nothing Then c = If(Focused(Top()), Top())
        Dim m As Message = Message.Create(c.Handle, msg, New IntPtr(w), IntPtr.Zero)
        If msg = &H100 AndAlso c.PreProcessControlMessage(m) = PreProcessControlState.MessageProcessed Then Return
        mWndProc.Invoke(c, New Object() {m})
    End Sub

    ''' <summary>Presses and releases a key in the focused control.</summary>
    Public Sub Key(k As Keys, Optional c As Control = Nothing)
        KeyDown(k, c)
        KeyUp(k, c)
    End Sub

    Public Sub KeyDown(k As Keys, Optional c As Control = Nothing)
        Ui(Sub() Send(&H100, k, c))
    End Sub

    Public Sub KeyUp(k As Keys, Optional c As Control = Nothing)
        If Not Form.IsDisposed Then Ui(Sub() Send(&H101, k, c))
    End Sub

    ''' <summary>Types the text, key by key, into the focused control (a key down, its character, the key up).</summary>
    Public Sub Type(text As String, Optional c As Control = Nothing)
        Ui(Sub()
               For Each ch As Char In text
                   Dim k As Integer = If(Char.IsLetterOrDigit(ch) AndAlso AscW(ch) < 128, AscW(Char.ToUpper(ch)), Keys.ProcessKey)
                   Send(&H100, k, c)
                   Send(&H102, AscW(ch), c)
                   Send(&H101, k, c)
               Next
           End Sub)
    End Sub

    ''' <summary>Presses a button or label with the mouse.</summary>
    Public Shared Sub Click(c As Control)
        c.GetType().GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Public Shared Function Exec(sql As String) As Integer
        Dim cnn As New OracleConnection(Setting("Xmlオラクル"))
        cnn.Open()
        Try
            Return New OracleCommand(sql, cnn).ExecuteNonQuery()
        Finally
            cnn.Close()
        End Try
    End Function

    Public Shared Function Query(sql As String) As DataTable
        Dim dt As New DataTable
        Dim cnn As New OracleConnection(Setting("Xmlオラクル"))
        cnn.Open()
        Try
            dt.Load(New OracleCommand(sql, cnn).ExecuteReader())
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function

    Public Shared Function Setting(name As String) As String
        Dim doc As New XmlDocument
        doc.Load(SettingsFile)
        Return doc.GetElementsByTagName(name)(0).InnerText
    End Function

    ''' <summary>Closes the window if it is still open and waits for the program to end.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then
            Try
                Form.BeginInvoke(New Action(AddressOf Form.Close))
            Catch ex As InvalidOperationException
            End Try
        End If
        mThread.Join(20000)
    End Sub
End Class
