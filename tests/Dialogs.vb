Imports System.Threading

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Answers the modal dialogs that the code under test opens (shared/NOTES.md).</summary>
Module Dialogs

    ''' <summary>Runs action; every 200 ms, answer gets the newest open form that is not
    ''' one of those open before, and returns True once it has dealt with it.</summary>
    Public Sub Answering(ByVal action As Action, ByVal answer As Func(Of Form, Boolean))
        Dim before As New List(Of Form)
        For Each f As Form In Application.OpenForms : before.Add(f) : Next
        ' A dialog is answered once it has been up for 400 ms, when Mono has set it up.
        Dim seen As New Dictionary(Of Form, Date)
        Dim t As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                                   Dim f As Form = Application.OpenForms(i)
                                   If before.Contains(f) OrElse Not f.Visible Then Continue For
                                   If Not seen.ContainsKey(f) Then seen(f) = Now
                                   If Now >= seen(f).AddMilliseconds(400) AndAlso answer(f) Then t.Stop() : Return
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

    ''' <summary>Clicks the button with this text on the dialog.</summary>
    Public Function Click(ByVal f As Form, ByVal text As String) As Boolean
        For Each c As Control In All(f)
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then CType(c, Button).PerformClick() : Return True
        Next
        Return False
    End Function

    Public Iterator Function All(ByVal parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each d As Control In All(c) : Yield d : Next
        Next
    End Function

    ''' <summary>The text of a message box (Mono keeps it in a field, not a control).</summary>
    Public Function MessageText(ByVal f As Form) As String
        Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(text Is Nothing, "", CStr(text.GetValue(f)))
    End Function

    ''' <summary>A private field of obj.</summary>
    Public Function Field(ByVal obj As Object, ByVal name As String) As Object
        Return obj.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(obj)
    End Function

    ''' <summary>Answers a file dialog: types the path, picks the filter (1-based), clicks button.</summary>
    Public Function AnswerFileDialog(ByVal f As Form, ByVal path As String, ByVal filterindex As Integer, ByVal button As String) As Boolean
        Dim boxes = All(f).OfType(Of ComboBox)().ToList()
        If boxes.Count < 2 Then Return False
        ' The dialog makes thumbnails of the images it lists on a thread that fails under Mono
        ' if the dialog closes first, so the answer waits after choosing the filter.
        If f.Tag Is Nothing Then
            f.Tag = Now
            boxes(0).SelectedIndex = filterindex - 1
        End If
        If Now < CDate(f.Tag).AddSeconds(1.5) Then Return False
        boxes(1).Text = path
        f.Tag = Nothing
        Return Click(f, button)
    End Function

    ''' <summary>Waits, pumping messages, until done is True or the time is up.</summary>
    Public Function WaitFor(ByVal done As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Now < deadline
            If done() Then Return True
            Application.DoEvents()
            Thread.Sleep(100)
        End While
        Return done()
    End Function

End Module
