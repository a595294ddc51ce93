Imports SolidEdgeFramework

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the host's part for a test, as the stand-in console does: the add-in is created by its
''' ProgId and connected; its configuration folder is a new temporary folder, known to the code by
''' its backslash name.
''' </summary>
Public MustInherit Class HostTest
    Implements IDisposable

    Protected ReadOnly App As New Application
    Protected ReadOnly AddIn As New AddIn
    Protected ReadOnly AddInObject As ISolidEdgeAddIn
    ''' <summary>The folder, as Linux names it.</summary>
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "deinse-" & Guid.NewGuid.ToString("N"))

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        DEinSE.DEinSEModul.SetIniOrdner(Win(Folder))
        ' The file of that folder, as the add-in keeps it once read: Mono's registry may hand an
        ' earlier test's folder to a later read.
        DEinSE.DEinSEModul.ConfigFileName = Win(Folder, "DEinSE.xml")
        Watchdog.Start()
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf Caught
        AddInObject = CreateObject("DEinSE")
        AddInObject.OnConnection(App, SeConnectMode.seConnectAtStartup, AddIn)
    End Sub

    ''' <summary>A path inside the folder, as the code names it (with backslashes).</summary>
    Protected Function Win(ParamArray parts As String()) As String
        Return Path.Combine(parts).Replace("/", "\")
    End Function

    Protected Function InFolder(ParamArray parts As String()) As String
        Return Path.Combine({Folder}.Concat(parts).ToArray())
    End Function

    Protected Function Open(doc As SolidEdgeDocument) As SolidEdgeDocument
        App.Documents.Add(doc)
        App.ActiveDocument = doc
        Return doc
    End Function

    Protected Sub Press(button As Integer)
        AddIn.Sink.OnCommand(button)
    End Sub

    ''' <summary>Raises a document event as the host does; the handlers' last call, ReleaseComObject, throws here.</summary>
    Protected Sub Raise(e As Action)
        Try
            e()
        Catch ex As ArgumentException When ex.StackTrace.Contains("ReleaseComObject")
        End Try
    End Sub

    Protected Sub WriteConfig(c As DEinSE.Config)
        Call New DEinSE.ConfigWriter().Write(InFolder("DEinSE.xml"), c)
    End Sub

    Protected Function ReadBack() As DEinSE.Config
        Return New DEinSE.ConfigReader().Read(InFolder("DEinSE.xml"))
    End Function

    ''' <summary>
    ''' A T whose properties all hold values (strings Name &amp; n, True, 70 + n, the enum's fourth
    ''' member, arrays of two); with values False only its objects and arrays, their values left default.
    ''' </summary>
    Protected Shared Function Filled(Of T)(Optional values As Boolean = True) As T
        Return DirectCast(Filled(GetType(T), values), T)
    End Function

    Protected Shared Function Filled(type As Type, Optional values As Boolean = True) As Object
        Return Fill(type, "", values, 1)
    End Function

    Private Shared Function Fill(type As Type, name As String, values As Boolean, n As Integer) As Object
        If type Is GetType(String) Then Return If(values, name & n, Nothing)
        If Not values AndAlso type.IsValueType Then Return Nothing
        If type.IsEnum Then Return [Enum].GetValues(type).GetValue(3)
        If type Is GetType(Boolean) Then Return True
        If type Is GetType(Integer) Then Return 70 + n
        If type.IsArray Then
            Dim a = Array.CreateInstance(type.GetElementType(), 2)
            For i = 0 To 1 : a.SetValue(Fill(type.GetElementType(), name, values, n + i), i) : Next
            Return a
        End If
        Dim o = Activator.CreateInstance(type)
        For Each p In type.GetProperties()
            Dim v = Fill(p.PropertyType, p.Name, values, n)
            If v IsNot Nothing Then p.SetValue(o, v)
        Next
        Return o
    End Function

    ''' <summary>Asserts that two configuration objects hold the same values, property by property.</summary>
    Protected Shared Sub AssertSameValues(expected As Object, actual As Object, Optional where As String = "")
        If expected Is Nothing OrElse actual Is Nothing OrElse TypeOf expected Is String OrElse expected.GetType().IsValueType Then
            Assert.True(Equals(expected, actual), String.Format("{0}: expected {1}, got {2}", where, If(expected, "Nothing"), If(actual, "Nothing")))
        ElseIf TypeOf expected Is Array Then
            Dim e = DirectCast(expected, Array), a = DirectCast(actual, Array)
            Assert.True(e.Length = a.Length, String.Format("{0}: {1} elements, got {2}", where, e.Length, a.Length))
            For i = 0 To e.Length - 1 : AssertSameValues(e.GetValue(i), a.GetValue(i), where & "(" & i & ")") : Next
        Else
            ' By name, so that sections of other types with the same members compare too.
            For Each p In expected.GetType().GetProperties()
                AssertSameValues(p.GetValue(expected), actual.GetType().GetProperty(p.Name).GetValue(actual), where & "." & p.Name)
            Next
        End If
    End Sub

    ''' <summary>Closes a box that stays open a minute, which no answer took: the test then fails instead of hanging.</summary>
    Private WithEvents Watchdog As New Timer With {.Interval = 1000}
    Private ReadOnly OpenSince As New Dictionary(Of Form, DateTime)
    Private Stuck As String

    Private Sub Watchdog_Tick(sender As Object, e As EventArgs) Handles Watchdog.Tick
        For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            If Not OpenSince.ContainsKey(f) Then OpenSince(f) = DateTime.Now
            If DateTime.Now > OpenSince(f).AddMinutes(1) Then
                Stuck = f.Text & ": " & Answers.Message(f)
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>What a form's event threw: Mono hands it to Application.ThreadException and shows the form on.</summary>
    Private ReadOnly Thrown As New List(Of String)

    Private Sub Caught(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Thrown.Add(e.Exception.ToString())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watchdog.Dispose()
        RemoveHandler System.Windows.Forms.Application.ThreadException, AddressOf Caught
        AddInObject.OnDisconnection(SeDisconnectMode.seDisconnectAtShutdown)
        Directory.Delete(Folder, True)
        Assert.True(Stuck Is Nothing, "left open: " & Stuck)
        Assert.Empty(Thrown)
    End Sub
End Class

''' <summary>
''' Answers the modal boxes and dialogs a test meets, as a user would: a Windows Forms timer looks
''' for each new open form and hands it to the next answer, which returns True once it has acted.
''' </summary>
Public Class Answers
    Implements IDisposable

    Private ReadOnly Pending As Queue(Of Func(Of Form, Boolean))
    Private ReadOnly Done As New HashSet(Of Form)
    Private WithEvents Clock As New Timer With {.Interval = 150}
    Private Since As DateTime = DateTime.Now
    ''' <summary>What an answer threw; Dispose throws it again in the test.</summary>
    Private Failure As Exception
    ''' <summary>The captions of the forms answered, in order.</summary>
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ParamArray answers As Func(Of Form, Boolean)())
        Pending = New Queue(Of Func(Of Form, Boolean))(answers)
        ' Forms left open before (by an earlier test) are no part of this.
        Done.UnionWith(System.Windows.Forms.Application.OpenForms.Cast(Of Form))
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        Try
            Answer()
        Catch ex As Exception
            Failure = ex
            Pending.Clear()
        End Try
    End Sub

    Private Sub Answer()
        For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Reverse().ToList()
            If f.Visible AndAlso Not Done.Contains(f) Then
                If Pending.Count = 0 Then
                    ' A box no answer expects is closed, so the test ends and shows it.
                    Done.Add(f)
                    Seen.Add("unexpected " & f.Text & ": " & Message(f))
                    f.Close()
                ElseIf Pending.Peek()(f) Then
                    Done.Add(f)
                    Seen.Add(f.Text & ": " & Message(f))
                    Pending.Dequeue()
                    Since = DateTime.Now
                ElseIf DateTime.Now > Since.AddSeconds(20) Then
                    ' No answer fits: closed after a while, so the test ends and shows it.
                    Done.Add(f)
                    Seen.Add("unanswered " & f.Text & ": " & Message(f))
                    f.Close()
                End If
                Return
            End If
        Next
    End Sub

    ''' <summary>The text of a message box; "" for other forms.</summary>
    Public Shared Function Message(f As Form) As String
        Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(text Is Nothing, "", CStr(text.GetValue(f)))
    End Function

    ''' <summary>True when every answer was used.</summary>
    Public ReadOnly Property AllUsed As Boolean
        Get
            Return Pending.Count = 0
        End Get
    End Property

    ''' <summary>Closes a message box (or any form whose caption contains the text) with its default button.</summary>
    Public Shared Function Box(caption As String) As Func(Of Form, Boolean)
        Return Function(f As Form)
                   If Not f.Text.Contains(caption) Then Return False
                   If f.AcceptButton IsNot Nothing Then f.AcceptButton.PerformClick() Else f.Close()
                   Return True
               End Function
    End Function

    ''' <summary>Acts on a form of type T, then closes it with the given result.</summary>
    Public Shared Function Dialog(Of T As Form)(act As Action(Of T), result As DialogResult) As Func(Of Form, Boolean)
        Return Function(f As Form)
                   If Not TypeOf f Is T Then Return False
                   act(DirectCast(f, T))
                   f.DialogResult = result
                   Return True
               End Function
    End Function

    ''' <summary>Types the text into an input box's visible text box and closes it with the result.</summary>
    Public Shared Function Input(text As String, result As DialogResult) As Func(Of Form, Boolean)
        Return Dialog(Of DEinSE.InputBox)(Sub(f) f.Controls.OfType(Of TextBox).First(Function(t) t.Visible).Text = text, result)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Clock.Dispose()
        If Failure IsNot Nothing Then Throw New Exception("An answer failed", Failure)
    End Sub
End Class
